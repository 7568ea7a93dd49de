Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Form1's jobs, driven through its controls and events. Form1 is created but not shown: its start
''' check refuses under Mono.
''' </summary>
Public Class Form1Tests

    ''' <summary>Raises a control's event as a user's click does (a hidden form's button ignores PerformClick).</summary>
    Private Shared Sub Raise(ByVal control As Control, ByVal handler As String, ByVal e As EventArgs)
        ' Finds Control's non-public instance method by name, such as OnClick, and invokes it with
        ' the given arguments, so the control's event handlers run on a form that is never shown.
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {e})
    End Sub

    ''' <summary>A list row as TreeView1_AfterSelect lays it: name, date, keywords, "   ".</summary>
    Private Shared Sub AddRow(ByVal form As Form1, ByVal name As String, ByVal keywords As String)
        Dim item As ListViewItem = form.ListView1.Items.Add(name)
        item.SubItems.Add(Now.ToString)
        item.SubItems.Add(keywords)
        ' The last column starts as three spaces, and the search test expects that text to remain
        ' on rows that do not match.
        item.SubItems.Add("   ")
    End Sub

    <Fact>
    Public Sub SearchSortsMatchingPicturesFirst()
        Using form As New Form1
            ' With no rows in the list, a search only reports that there is nothing to search.
            Raise(form.Button1, "OnClick", EventArgs.Empty)
            Assert.Equal("No pictures available for search.", form.Label3.Text)

            form.ListView1.View = View.Details
            ' Reading Handle creates the list's window before the rows are added.
            Dim handle As IntPtr = form.ListView1.Handle
            AddRow(form, "a.jpg", "*")
            AddRow(form, "b.jpg", "Beach sun")
            AddRow(form, "c.jpg", "sun")
            AddRow(form, "d.jpg", "sunset beach")
            ' With this text the asserts below expect b.jpg ("Beach sun") and d.jpg ("sunset
            ' beach") to match, but not c.jpg ("sun") or a.jpg ("*"): case is ignored, "sun" is
            ' found inside "sunset", and one of the two words alone does not match.
            form.TextBox1.Text = "sun beach"
            Raise(form.Button1, "OnClick", EventArgs.Empty)

            Dim rows As New List(Of String)
            For Each item As ListViewItem In form.ListView1.Items
                rows.Add(item.Text & "=" & item.SubItems(3).Text)
            Next
            ' Each group is sorted by name before the check, so only the grouping is tested:
            ' matches first, then the rest, whatever order the sort leaves among rows with equal
            ' text.
            Assert.Equal({"b.jpg=Match", "d.jpg=Match"}, rows.Take(2).OrderBy(Function(row) row))
            Assert.Equal({"a.jpg=   ", "c.jpg=   "}, rows.Skip(2).OrderBy(Function(row) row))
        End Using
    End Sub

    <Fact>
    Public Sub SetAsDefaultAndClearStoreTheStartFolder()
        Using form As New Form1
            ' The expected setting below is the two node texts joined by a backslash.
            form.TreeView1.SelectedNode = form.TreeView1.Nodes.Add("(Drive C:)").Nodes.Add("Photos")
            form.SetAsDefaultToolStripMenuItem.PerformClick()
            ' This is the shared user settings object, so tests that touch it must not run at the
            ' same time.
            Assert.Equal("(Drive C:)\Photos", Global.ThumbNail.My.MySettings.Default.defaultPath)
            form.ClearToolStripMenuItem.PerformClick()
            ' Clearing stores the word "Blank", not an empty string.
            Assert.Equal("Blank", Global.ThumbNail.My.MySettings.Default.defaultPath)
        End Using
    End Sub

    <Fact>
    Public Sub GpsEntryIsChecked()
        Using form As New Form1
            AddRow(form, "a.jpg", "*")
            ' A left mouse-down on a list that has a row enables the GPS entry box.
            Raise(form.ListView1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.True(form.TextBox2.Enabled)

            form.TextBox2.Text = "51.507N 0.127W"
            Assert.True(form.ValidateChildren())
            ' Validation passes and the error text stays empty when both values carry a hemisphere
            ' letter.
            Assert.Equal("", form.ErrorProvider1.GetError(form.TextBox2))

            form.TextBox2.Text = "51.507X"
            ' An unknown hemisphere letter makes ValidateChildren return False and sets the error
            ' message.
            Assert.False(form.ValidateChildren())
            Assert.Equal("Invalid values - resubmit.", form.ErrorProvider1.GetError(form.TextBox2))
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensTheAboutBox()
        Using form As New Form1
            form.AboutToolStripMenuItem.PerformClick()
            ' Single throws unless exactly one about box is open.
            Dim box As AboutBox1 = Application.OpenForms.OfType(Of AboutBox1).Single()
            Assert.Equal("About Photo Finder", box.Text)
            ' Closed here so the box does not stay in Application.OpenForms.
            box.Close()
        End Using
    End Sub

    <Fact>
    Public Sub HelpContentsFindsTheHelpFileBesideTheProgram()
        ' Without a help viewer, Mono's Help.ShowHelp waits on a message box: "true" stands in as the viewer.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", "true")
        Using form As New Form1
            form.ContentsToolStripMenuItem.PerformClick()
            Dim beside As String = IO.Path.GetDirectoryName(GetType(Form1).Assembly.Location)
            ' The help file path is expected to be the test assembly's folder joined to the file
            ' name with a backslash.
            Assert.Equal(beside & "\PhotoFinder.chm", form.HelpProvider1.HelpNamespace)
            Assert.True(IO.File.Exists(form.HelpProvider1.HelpNamespace))
        End Using
    End Sub

    <Fact>
    Public Sub CheckDataShowsAPlaceholderForMissingValues()
        Using form As New Form1
            Assert.Equal("(No GPS Data)", form.CheckData("gps", Double.NaN.ToString))
            Assert.Equal("-33.5", form.CheckData("gps", "-33.5"))
            Assert.Equal("No data", form.CheckData("alt", Double.NaN.ToString))
            Assert.Equal("12m", form.CheckData("alt", "12"))
            ' This is the text of Date.MinValue, which ExifWorks returns when a date is absent or
            ' unreadable.
            Assert.Equal("N/A", form.CheckData("date", "01/01/0001 00:00:00"))
            Assert.Equal("05/06/2010 14:30:00", form.CheckData("date", "05/06/2010 14:30:00"))
            ' The flash mode's enum name is reduced to "Not Fired" or "Fired".
            Assert.Equal("Not Fired", form.CheckData("flash", "NotFiredAuto"))
            Assert.Equal("Fired", form.CheckData("flash", "FiredAutoRedEye"))
            Assert.Equal("N/A", form.CheckData("dist", "0.00 m"))
            Assert.Equal("2.50 m", form.CheckData("dist", "2.50 m"))
            Assert.Equal("N/A", form.CheckData("light", "Unknown"))
            Assert.Equal("Daylight", form.CheckData("light", "Daylight"))
            Assert.Equal("N/A", form.CheckData("appt", "F0.00"))
            Assert.Equal("F2.80", form.CheckData("appt", "F2.80"))
            ' A kind that CheckData does not know gives "N/A", whatever the value.
            Assert.Equal("N/A", form.CheckData("other", "value"))
        End Using
    End Sub
End Class
