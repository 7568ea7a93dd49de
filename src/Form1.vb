' Browses folders for JPEG, BMP and PNG pictures, shows each one's metadata comment as keywords,
' and lets the user search those keywords, edit JPEG comments, write GPS coordinates and view
' camera details. The drive tree is filled lazily: each folder node carries its full path in Tag
' and a "Loading..." placeholder child that is swapped for real subfolders when the node is
' expanded or selected. Selecting a folder fills the ListView, previews its first picture and
' records the folder in thisNode. Clicking a row records myFile and currentFile, which the
' comment, GPS and info actions all require. Temporary files hold the preview copy and rewritten
' images, and are deleted when the form closes.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Windows.Media.Imaging

Public Class Form1
    ''' <summary>
    ''' Folder currently listed, with the drive label swapped for its letter, e.g. "C:\Photos";
    ''' cleared whenever the drive menu is rebuilt.
    ''' </summary>
    Dim thisNode As String = Nothing
    ''' <summary>
    ''' File name only, without folder, of the clicked row; Nothing until a row is clicked, so save
    ''' actions refuse to run.
    ''' </summary>
    Dim currentFile As String = Nothing
    ''' <summary>
    ''' Root node of the tree that is currently loaded.
    ''' </summary>
    Dim Tnode As TreeNode = Nothing
    Private WithEvents dummyBox As New TextBox
    ''' <summary>
    ''' Maps a drive label such as "(Drive C:)" to its root path "C:\"; DriveMenuItem_Click uses it
    ''' to turn a menu caption back into a path.
    ''' </summary>
    Private driveInfo As New Dictionary(Of String, String)
    ''' <summary>
    ''' Drive letter without backslash, e.g. "C:", used to convert "(Drive C:)" labels in node text
    ''' and paths.
    ''' </summary>
    Private drive As String = "C:"
    Private version As String = My.Application.Info.Version.ToString
    ''' <summary>
    ''' Full path of the clicked file; checked against thisNode so info and map actions only work on
    ''' a file from the folder shown.
    ''' </summary>
    Private myFile As String = Nothing
    ''' <summary>
    ''' True during start-up so that the selections GetNode makes don't each reload the ListView;
    ''' cleared before the final folder is selected.
    ''' </summary>
    Private loading As Boolean = True
    ''' <summary>
    ''' Drives found at start-up; later drive menu rebuilds reuse this array rather than querying
    ''' again.
    ''' </summary>
    Private getInfo() As IO.DriveInfo

    'Used for tagging pictures with coordinates/GPS data:
    Private latCoords As Double = 0.0
    ''' <summary>
    ''' Decimal degrees from the last valid entry in TextBox2; the hemisphere is kept separately in
    ''' nsRef and ewRef.
    ''' </summary>
    Private lonCoords As Double = 0.0
    ''' <summary>
    ''' Stays Nothing until TextBox2 validates once, which gpsButton_Click treats as "no GPS data
    ''' entered".
    ''' </summary>
    Private nsRef As String = Nothing
    Private ewRef As String = Nothing
    ''' <summary>
    ''' Replaced by the 24-byte arrays from writeByteArray before each use.
    ''' </summary>
    Private ByteArray(24) As Byte

    'Used for handling the current preview:
    Private workFile As String = Nothing
    ''' <summary>
    ''' One temp file is reused as the encoder target for every comment write.
    ''' </summary>
    Private tmpUseFile As String = My.Computer.FileSystem.GetTempFileName


    ''' <summary>
    ''' Startup requires .NET 3.5 or later, then fills the drive menu and opens the saved start
    ''' folder, or C:\ when there is none or it no longer exists.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim minVersion As String = "2.0"
        Try
            'Find the installed .Net Framework version:
            Dim win As String = Environment.GetEnvironmentVariable("windir", EnvironmentVariableTarget.Machine)
            ' Each framework folder is named "v" plus a version, e.g. "...\Framework\v4.0.30319";
            ' stripping the prefix and keeping three characters gives "4.0".
            Dim netDir As String() = Directory.GetDirectories(win & "\Microsoft.NET\Framework")
            For Each netFolder As String In netDir
                ' The last matching folder wins; if the lookup throws before any match, minVersion
                ' stays "2.0" and the form closes below.
                If netFolder.Contains("k\v") Then minVersion = Mid(Replace(netFolder, win & "\Microsoft.NET\Framework\v", ""), 1, 3)
            Next
        Catch ex As Exception
        End Try

        'If .NET version is lower than 3.5, shutdown running program:
        Dim dbl As Double

        If Double.TryParse(minVersion, dbl) AndAlso dbl < 3.5 Then
            MessageBox.Show("Net 3.5 not installed. PhotoFinder " & version & " terminating.", "PhotoFinder", MessageBoxButtons.OK)
            ' Lets the message box finish painting before the form closes.
            Application.DoEvents()
            Me.Close()
        Else

            Me.Text = "Photo Finder"
            Me.Icon = My.Resources.camera
            ContextMenuStrip1.BackColor = Color.LightBlue
            ContentsToolStripMenuItem.BackColor = Color.LightBlue
            IndexToolStripMenuItem.BackColor = Color.LightBlue

            'Fill array with available drives:
            getInfo = IO.DriveInfo.GetDrives()
            ' Builds the drive menu and resets thisNode and currentFile.
            Drives(getInfo)

            TreeView1.ContextMenuStrip = ContextMenuStrip1

            'If this program has been run before, and there is a saved, valid application start-up folder, load the Treeview with that folder:
            If Not My.Settings.defaultPath.Equals("Blank") Then
                ' The saved path is a tree FullPath such as "(Drive D:)\Pics\2010"; "(Drive " is
                ' seven characters, so this takes "D:", and the next line turns the path into
                ' "D:\Pics\2010".
                Dim tmpDrive As String = My.Settings.defaultPath.Substring(7, 2)
                Dim tmpFolder As String = My.Settings.defaultPath.Replace("(Drive " & tmpDrive & ")", tmpDrive)
                If IO.Directory.Exists(tmpFolder) Then
                    ' Loads only the drive root; GetNode then walks down to the saved folder,
                    ' expanding each level on the way.
                    LoadTreeview("(Drive " & tmpDrive & ")", tmpDrive & "\", Nothing)
                    TreeView1.SelectedNode = TreeView1.Nodes(0)
                    ' A bare drive path such as "D:" has no folders to walk, so the root selection
                    ' above is enough.
                    If Not tmpFolder.EndsWith(":") Then GetNode(My.Settings.defaultPath)
                Else
                    ' "Blank" is the marker meaning no start folder is saved; resetting it here
                    ' stops the missing folder being tried again next time.
                    My.Settings.defaultPath = "Blank"
                    My.Settings.Save()
                    LoadTreeview("(Drive C:)", "C:\", Nothing)                               'Fall back to "C:\" if missing.
                End If
            Else
                LoadTreeview("(Drive C:)", "C:\", Nothing)
            End If
            TreeView1.Select()
            ' For a saved subfolder GetNode has already cleared this; for other paths it is
            ' cleared only now, so the root selection made above does not fill the list.
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Adds one node per subfolder of FolderPath under TNode. If the path no longer exists, it
    ''' drops the whole tree, removes the drive's menu item and reloads C:\.
    ''' </summary>
    Private Sub AddAllFolders(ByVal TNode As TreeNode, ByVal FolderPath As String, ByVal item As ToolStripMenuItem)
        If IO.Directory.Exists(FolderPath) = False Then
            Label3.Text = "Error 059: Drive [" & FolderPath & "] is not available."
            Try
                System.Media.SystemSounds.Exclamation.Play()
            Catch ex As Exception
                Beep()
            End Try
            ' The tree is cleared anyway; the C:\ reload below then leaves it as the only root.
            TreeView1.Nodes.Remove(TNode)
            TreeView1.Nodes.Clear()
            DriveToolStripMenuItem.DropDownItems.Remove(item)
            Label1.Text = "Drive [C:\] now selected."
            LoadTreeview("(Drive C:)", "C:\", Nothing)                                  'Fall back to "C:\" if missing.
        Else
            Try
                For Each strFolder As String In IO.Directory.GetDirectories(FolderPath)
                    ' Node text is the folder name after the last backslash; Tag keeps the full
                    ' path for later loads.
                    Dim NewTNode As TreeNode = TNode.Nodes.Add(strFolder.Substring(strFolder.LastIndexOf("\"c) + 1))
                    NewTNode.Tag = strFolder
                    ' The placeholder child gives the node an expand glyph and tells BeforeExpand
                    ' and AfterSelect that its folders have not been read yet.
                    NewTNode.Nodes.Add("Loading...")
                Next
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected folder's picture files into the ListView. Columns hold name, last write
    ''' time, metadata comment ("*" when none), and a fourth column the keyword search uses for
    ''' sorting.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If loading = True Then Exit Sub
        Dim keywords, modDate, resultData, type As String : keywords = "" : resultData = "   " : type = "   "
        PictureBox1.BorderStyle = BorderStyle.Fixed3D

        ' Selecting a node with only the placeholder child reads its subfolders, the same as
        ' expanding it.
        If TreeView1.SelectedNode.Nodes.Count = 1 AndAlso TreeView1.SelectedNode.Nodes(0).Text = "Loading..." Then
            TreeView1.SelectedNode.Nodes.Clear()
            AddAllFolders(TreeView1.SelectedNode, TreeView1.SelectedNode.Tag, Nothing)
        End If

        Dim dir As String = Nothing
        Try
            dir = TreeView1.SelectedNode.Tag
        Catch Ex As NullReferenceException
            Label3.Text = "Error 109: Selected directory is no longer available."
            Beep()
            Exit Sub
        Catch ex As Exception
        End Try

        ' The root node has no Tag, so its path comes from its text: "(Drive C:)" becomes "C:\".
        If dir Is Nothing Then dir = TreeView1.SelectedNode.Text.Replace("(Drive " & drive & ")", drive & "\")
        If dir IsNot Nothing AndAlso IO.Directory.Exists(dir) Then
            ListView1.Items.Clear()
            ImageList1.Images.Clear()
            ' FullPath of a node under "(Drive C:)\Photos" becomes "C:\Photos", the form the other
            ' handlers join file names to.
            thisNode = e.Node.FullPath.Replace("(Drive " & drive & ")", drive)
            Label1.Text = "[Folder] " & thisNode
            Label3.Text = "Loading image files - please wait..."
            My.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ListView1.BeginUpdate()                 'Modify the display during loading
            ' Counts only the picture files added, so each row's number matches its icon's
            ' position in ImageList1.
            Dim index As Integer = 0

            Try
                For Each img As String In IO.Directory.GetFiles(dir)
                    Dim ext As String = Path.GetExtension(img)
                    ' Only these four extensions are listed; the test is case-insensitive.
                    If ext.ToUpper.Equals(".JPG") Or ext.ToUpper.Equals(".JPEG") Or ext.ToUpper.Equals(".BMP") Or ext.ToUpper.Equals(".PNG") Then
                        Dim icn As GetFileIcon = New GetFileIcon(img)
                        ImageList1.Images.Add(img, icn.Icon)
                        ListView1.Items.Add(img.Substring(img.LastIndexOf("\"c) + 1), index)

                        Dim fdate As Date = System.IO.File.GetLastWriteTime(img)
                        modDate = fdate.ToString
                        ListView1.Items(index).SubItems.Add(modDate)
                        ListView1.Items(index).SubItems.Add(resultData)
                        ' Reads the comment without writing; a file with no comment, or one the
                        ' JPEG decoder can't read, gives "*".
                        keywords = useFile(img, False)
                        ListView1.Items(index).SubItems(2).Text = keywords.Trim
                        ListView1.Items(index).SubItems.Add(type)
                        index += 1
                    End If
                Next
            Catch ex As Exception
            End Try

            ListView1.EndUpdate()                   'Return display to normal
            Me.Cursor = Cursors.Default
            If ListView1.Items.Count < 1 Then
                TextBox1.Text = ""
                Label1.Text = "Folder contains no files"
                PictureBox1.Image = My.Resources.oranges
            Else
                Try
                    ' The first picture's comment goes into the edit box with the "*" placeholder
                    ' removed.
                    TextBox1.Text = ListView1.Items(0).SubItems(2).Text.Replace("*", "").Trim
                Catch ex As Exception
                End Try
                ' Removes NUL characters that a stored comment can carry, so they don't show in
                ' the box.
                TextBox1.Text = TextBox1.Text.Replace(Chr(0), "")
                TextBox1.Select(0, 0)
                GetImage(thisNode & "\" & ListView1.Items(0).Text)
            End If
            Label3.Text = ""
            ' Nothing is selected for editing until a row is clicked, even though the first
            ' picture is previewed.
            currentFile = Nothing
            ToolTip1.SetToolTip(Me.gpsButton, "Save GPS data")
            ToolTip1.SetToolTip(Me.Button2, "Save comments")
            ToolTip1.SetToolTip(PictureBox1, "")
        End If
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        ' Replaces the placeholder with the real subfolders the first time the node opens; later
        ' expansions find real children and skip this.
        If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).Text = "Loading..." Then
            e.Node.Nodes.Clear()
            AddAllFolders(e.Node, e.Node.Tag, Nothing)
        End If
        ToolTip1.SetToolTip(PictureBox1, "")
    End Sub

    ''' <summary>
    ''' Selects the file under the pointer: previews it, loads its comment into TextBox1 and names
    ''' it in the save tooltips.
    ''' </summary>
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        If ListView1.Items.Count > 0 Then
            ' Once the folder has pictures, GPS entry and saving are enabled.
            TextBox2.Enabled = True
            gpsButton.Enabled = True
        End If
        My.Application.DoEvents()

        Dim item As ListViewItem = ListView1.GetItemAt(e.X, e.Y)
        TextBox1.Text = ""
        Label3.Text = ""
        If item IsNot Nothing Then
            ' myFile holds the full path and currentFile only the name; Button2_Click and
            ' gpsButton_Click both rely on the two.
            myFile = thisNode & "\" & item.SubItems(0).Text
            currentFile = item.SubItems(0).Text.Trim
            Label1.Text = myFile

            GetImage(thisNode & "\" & item.SubItems(0).Text)
            ' Same clean-up as in AfterSelect: drop the "*" placeholder and any NUL characters.
            TextBox1.Text = item.SubItems(2).Text.Replace("*", "").Trim
            TextBox1.Text = TextBox1.Text.Replace(Chr(0), "")
            TextBox1.Select(0, 0)
            ToolTip1.SetToolTip(Me.Button2, "Save comments to picture " & item.SubItems(0).Text)
            ToolTip1.SetToolTip(Me.gpsButton, "Save GPS data to picture " & item.SubItems(0).Text)
        End If
    End Sub

    ''' <summary>
    ''' Marks rows whose comment contains every whitespace-separated word in TextBox1,
    ''' case-insensitively, and sorts those rows to the top. For example "beach sun" matches the
    ''' comment "Sunny Beach day", because both words occur as substrings.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListView1.Items.Count = 0 Then
            Label3.Text = "No pictures available for search."
            Beep()
        Else
            TextBox1.Text = TextBox1.Text.Replace("*", "")
            ' Split with no arguments splits on whitespace, and repeated spaces give empty words,
            ' which Contains counts as found.
            Dim searchString() As String = TextBox1.Text.ToUpper.Split()
            Dim SearchValue As Integer = searchString.Length
            Dim Counter As Integer = 0
            Dim fileCount As Integer = 0
            Label3.Text = ""

            For i As Integer = 0 To ListView1.Items.Count - 1           'First remove any existing match as sort value.
                Try
                    ' Every row first gets "zzz", a value that sorts after "Match" in ascending
                    ' text order, so rows marked below come before unmarked ones.
                    ListView1.Items(i).SubItems(3).Text = "zzz"
                Catch ex As Exception
                End Try
            Next

            Me.Cursor = Cursors.WaitCursor
            ListView1.BeginUpdate() 'Modify the display during loading
            For j As Integer = ListView1.Items.Count - 1 To 0 Step -1       'Then loop thru and assign matches:
                Counter = 0                                                 '(which is reset for each subitem in list).
                Try
                    For i As Integer = 0 To SearchValue - 1
                        If ListView1.Items(j).SubItems(2).Text.ToUpper.Contains(searchString(i)) Then Counter = Counter + 1
                    Next

                    ' A row matches only when all words were found, i.e. when the count equals the
                    ' number of words.
                    If Counter = SearchValue Then
                        Counter = 0
                        ' Empty search text splits into one empty word that every row "contains",
                        ' so this test keeps an empty search from marking everything.
                        If Not TextBox1.Text.Equals("") Then
                            ListView1.Items(j).SubItems(3).Text = "Match"
                            fileCount = fileCount + 1
                            Label3.Text = "A total of " & fileCount & " pictures found with matching keywords."
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            If fileCount > 0 Then                                           'Sort all matching values at the top of the list.
                ' Sorts on the match column when something matched; otherwise back to the name
                ' column.
                Me.ListView1.ListViewItemSorter = New ListViewItemComparer(3)
            Else
                Me.ListView1.ListViewItemSorter = New ListViewItemComparer(0)
                If Not TextBox1.Text.Equals("") Then Label3.Text = "No pictures found with matching keywords"
            End If

            For j As Integer = 0 To ListView1.Items.Count - 1               'Remove temp sort values created earlier.
                Try
                    ' Clears the "zzz" marks after sorting so unmatched rows show a blank match
                    ' column.
                    If ListView1.Items(j).SubItems(3).Text = "zzz" Then ListView1.Items(j).SubItems(3).Text = "   "
                Catch ex As Exception
                End Try
            Next
            ListView1.EndUpdate()                   'Return display to normal
            Me.Cursor = Cursors.Default

            ' After sorting, the top row (the first match, if any) is previewed, and its comment
            ' replaces the search text in TextBox1.
            GetImage(thisNode & "\" & ListView1.Items(0).Text)
            ListView1.TopItem = ListView1.Items(0)
            Label1.Text = thisNode & "\" & ListView1.Items(0).Text
            TextBox1.Text = ListView1.Items(0).SubItems(2).Text.Replace("*", "").Trim
            ' The previewed top row is not selected for editing; a row must be clicked first.
            currentFile = Nothing
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If thisNode IsNot Nothing Then
            Try
                Dim Ps As New ProcessStartInfo("Explorer.exe")
                ' The path is quoted so folder names containing spaces reach the file browser as
                ' one argument.
                Ps.Arguments = """" & thisNode & """"
                Process.Start(Ps)
            Catch ex As Exception
                Label3.Text = "Error 249: Windows Explorer unable to open folder."
                Beep()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shared by both tree context-menu items, told apart by caption. "Set as default" stores the
    ''' selected node's FullPath, which Form1_Load reads at the next start.
    ''' </summary>
    Private Sub ContextMenuStrip1_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles SetAsDefaultToolStripMenuItem.Click, ClearToolStripMenuItem.Click
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim currentFolder As String = TreeView1.SelectedNode.FullPath
        My.Application.DoEvents()

        Select Case item.Text.ToUpper
            Case "SET AS DEFAULT"
                My.Settings.defaultPath = currentFolder
            Case "CLEAR"
                ' "Blank" is the no-default marker Form1_Load checks for.
                My.Settings.defaultPath = "Blank"
            Case Else
        End Select
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Handler for the drive items that Drives creates; finds the drive whose label matches the
    ''' clicked caption and reloads the tree with it.
    ''' </summary>
    Private Sub DriveMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Label3.Text = ""
        Label1.Text = ""
        ' Rebuilding the menu also clears thisNode and currentFile, so no file from the old drive
        ' stays selected.
        Drives(getInfo)
        For Each keyPair As KeyValuePair(Of String, String) In driveInfo
            If item.Text.Equals(keyPair.Key) Then

                'Blank Treeview and Listview.
                'Re-load requested drive in Treeview.
                'Re-set control box & labels.
                TreeView1.Nodes.Clear()
                ListView1.Items.Clear()
                ' The menu item is passed along so AddAllFolders can remove it if the drive has
                ' gone.
                LoadTreeview(keyPair.Key, keyPair.Value, item)
                Label1.Text = "Drive [" & keyPair.Value & "] now selected."
                PictureBox1.BorderStyle = BorderStyle.None
                TextBox1.Text = ""
                Exit For
            End If
        Next
        ToolTip1.SetToolTip(Me.Button2, "Save comments")
        ToolTip1.SetToolTip(Me.gpsButton, "Save GPS data")
    End Sub

    ''' <summary>
    ''' Starts a tree at one drive: value is the node label such as "(Drive C:)", text the root path
    ''' such as "C:\".
    ''' </summary>
    Private Sub LoadTreeview(ByVal value As String, ByVal text As String, ByVal item As ToolStripMenuItem)
        ' "C:\" becomes "C:", the form AfterSelect uses to map the label back to a path.
        drive = text.Replace("\", "")
        Tnode = TreeView1.Nodes.Add(value)
        PictureBox1.Image = My.Resources.oranges
        ' Adds the first level of folders; deeper levels load when expanded.
        AddAllFolders(Tnode, text, item)
        Tnode.Expand() 'Display the dir contents at once
        ListView1.View = View.Details   'Set the View Mode to Detail
        ListView1.FullRowSelect = True  'Set whether the row will be highlighted when the text is selected
    End Sub

    ''' <summary>
    ''' Saves TextBox1 as the JPEG comment of the clicked file and updates its row. Non-JPEG files
    ''' and empty text are refused, and the second case shows no message.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If currentFile Is Nothing Then
            Label3.Text = "No file selected for edit; please click any File Name =>"
            Beep()
        ElseIf Not currentFile.ToUpper.EndsWith(".JPEG") And Not currentFile.ToUpper.EndsWith(".JPG") Then
            Label3.Text = "Only files of type JPEG/JPG can be edited."
            Exit Sub
        ElseIf Not TextBox1.Text = "" Then
            ' Rows are matched by name, since only the file name was kept when the row was
            ' clicked.
            For i As Integer = 0 To ListView1.Items.Count - 1                       'Find the current ListView item
                If ListView1.Items(i).Text.Trim.Equals(currentFile.Trim) Then       'using the tag obtained earlier.
                    ' The row is updated before the write, so it shows the new text even if the
                    ' file write then fails.
                    ListView1.Items(i).SubItems(2).Text = TextBox1.Text.Trim
                    If File.Exists(thisNode & "\" & currentFile) Then
                        useFile(thisNode & "\" & currentFile, True)
                    Else
                        Label3.Text = "File '" & thisNode & "\" & currentFile & "' cannot be found."
                    End If
                    ListView1.Focus()
                    ListView1.Items(i).Selected = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' With write False, returns the first frame's metadata comment or "*". With write True, writes
    ''' TextBox1's text as the comment and returns "*". Success and any failure set Label3 and return
    ''' "*", and a Nothing path returns "*" at once.
    ''' </summary>
    Private Function useFile(ByVal value As String, ByVal write As Boolean) As String
        ' "*" stands for "no comment" throughout the list and is stripped before text is shown for
        ' editing.
        Dim resultData As String = "*"

        If value IsNot Nothing Then
            Try
                ' FileShare.ReadWrite lets the copy over this same file below succeed while this
                ' read stream is still open.
                Using imgSource As New FileStream(value, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    'Force use of ReadWrite to reduce risk of filehandle being lost due to errors.
                    Dim WPFPic As New JpegBitmapDecoder(imgSource, System.Windows.Media.Imaging.BitmapCreateOptions.PreservePixelFormat Or BitmapCreateOptions.IgnoreColorProfile, BitmapCacheOption.None)
                    Dim WPFEnc As New JpegBitmapEncoder()
                    Dim padding As UInt32 = 4096

                    If WPFPic.Frames(0) IsNot Nothing AndAlso WPFPic.Frames(0).Metadata IsNot Nothing Then           'Use a WPF decoder to check metadata
                        ' Frame metadata from a decoder is frozen; the clone is a writable copy
                        ' that the new frame can use.
                        Dim metadata As BitmapMetadata = DirectCast(WPFPic.Frames(0).Metadata.Clone(), BitmapMetadata)  'to see if there are any keywords.

                        If write Then                                   'If keywords need to be written
                            ' Reserves 4096 bytes of padding in the app1, EXIF and XMP metadata
                            ' blocks of the file written.
                            metadata.SetQuery("/app1/ifd/PaddingSchema:Padding", padding)
                            metadata.SetQuery("/app1/ifd/exif/PaddingSchema:Padding", padding)
                            metadata.SetQuery("/xmp/PaddingSchema:Padding", padding)
                            ' Every comment save also sets the rating to 5.
                            metadata.Rating = 5
                            metadata.Comment = TextBox1.Text.Trim
                            ' The new frame keeps the decoded image, thumbnail and colour
                            ' contexts, and only the metadata is changed.
                            WPFEnc.Frames.Add(BitmapFrame.Create(WPFPic.Frames(0), WPFPic.Frames(0).Thumbnail, metadata, WPFPic.Frames(0).ColorContexts))
                            'Write out a b/g temp working file (image, thumbnail, metadata, colour context)

                            Using tmpFileStream As FileStream = File.Open(tmpUseFile, FileMode.Create, FileAccess.ReadWrite)
                                WPFEnc.Save(tmpFileStream)
                                'Save changes to disk.
                            End Using
                            resultData = "*"
                            Try                                                                 'Save the b/g temp working file over original,
                                ' The encoded copy replaces the original in one overwrite, so a
                                ' failed save leaves the original file as it was.
                                File.Copy(tmpUseFile, value, True)                              'then remove the temp working file.
                                Label3.Text = "File keywords successfully updated."
                                imgSource.Close()
                            Catch Ex As UnauthorizedAccessException
                                Label3.Text = "Error 366: Selected file is Read Only."
                                Beep()
                            Catch Exception As Exception
                                Label3.Text = "Error 369: Unable to access file."
                                Beep()
                            End Try
                        Else
                            ' Reading mode: a missing comment comes back as Nothing and is turned
                            ' into the "*" placeholder.
                            resultData = metadata.Comment                           'Return any keywords to calling function
                            If resultData Is Nothing Then resultData = "*"
                        End If
                        imgSource.Close()
                        ' Returning here leaves the Using block, which closes the source stream.
                        Return resultData
                    End If
                End Using
                ' Reached only when the first frame has no metadata.
                DelFile(tmpUseFile)                 'Need to establish as temp file here and remove in any calling functions.
            Catch ex As Exception
                Label3.Text = "Error 368: Unable to access file."
            End Try
        End If
        Return resultData
    End Function

    ''' <summary>
    ''' Builds the picture-information menu from the clicked file's EXIF data each time it opens;
    ''' Closed empties it again.
    ''' </summary>
    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        ' Runs only for a clicked file from the folder shown; a file kept from a previous folder
        ' gets a prompt instead.
        If myFile Is Nothing OrElse (thisNode IsNot Nothing AndAlso Not myFile.StartsWith(thisNode.Trim)) Then
            If ListView1.Items.Count > 0 Then
                Label3.Text = "Please select a new file from the current directory =>"
                Beep()
            End If
        Else
            If currentFile Is Nothing Or ListView1.Items.Count = 0 Then Exit Sub
            Try
                If Not File.Exists(thisNode & "\" & currentFile) Then Exit Sub
            Catch ex As Exception
            End Try

            Dim sourceControl As System.Windows.Forms.Control = ContextMenuStrip2.SourceControl
            ' The info menu opens only over the list or the preview picture.
            If ListView1.Items.Count > 0 AndAlso (sourceControl.Name.Equals("ListView1") Or sourceControl.Name.Equals("PictureBox1")) Then
                Dim exif As ExifWorks = Nothing
                Try
                    Dim resultcam As Bitmap = My.Resources.camera.ToBitmap
                    Dim resultpen As Bitmap = My.Resources.tips.ToBitmap
                    Dim resultzoom As Bitmap = My.Resources.zoom.ToBitmap
                    Dim resultInfo As Bitmap = My.Resources.Info32.ToBitmap
                    Dim resultDate As Bitmap = My.Resources.date_and_time.ToBitmap
                    Dim model, software, flash, aperture, orientation, maker, dimensions, resolution As String

                    exif = New ExifWorks(myFile)

                    maker = exif.EquipmentMaker
                    ' Blank maker, model and software strings are shown as "N/A".
                    If maker.Equals("") Then maker = "N/A"

                    model = exif.EquipmentModel
                    If model.Equals("") Then model = "N/A"

                    ' CheckData replaces placeholder values such as "NotFired", "F0.00" or "0.00
                    ' m" with readable text; see CheckData for each case.
                    flash = CheckData("flash", System.Enum.GetName(GetType(ExifWorks.FlashModes), exif.FlashMode))

                    dimensions = exif.Width & " x " & exif.Height & " px"

                    software = exif.Software
                    If software.Equals("") Then software = "N/A"

                    aperture = CheckData("appt", "F" & exif.Aperture.ToString("N2"))

                    resolution = exif.ResolutionX & " x " & exif.ResolutionY & " dpi"

                    orientation = System.Enum.GetName(GetType(ExifWorks.Orientations), exif.Orientation)
                    Dim exposureProgram = System.Enum.GetName(GetType(ExifWorks.ExposurePrograms), exif.ExposureProgram)
                    Dim meteringMode = System.Enum.GetName(GetType(ExifWorks.ExposureMeteringModes), exif.ExposureMeteringMode)
                    Dim exposureTime As String = exif.ExposureTime.ToString("N4") & " s"
                    Dim iso As String = exif.ISO
                    Dim distance As String = CheckData("dist", exif.SubjectDistance.ToString("N2") & " m")
                    Dim focalLength As String = exif.FocalLength
                    Dim lightSource As String = CheckData("light", System.Enum.GetName(GetType(ExifWorks.LightSources), exif.LightSource))

                    Dim modified As String = CheckData("date", exif.DateTimeLastModified.ToString)
                    Dim original As String = CheckData("date", exif.DateTimeOriginal.ToString)
                    Dim latitude As String = CheckData("gps", exif.Latitude.ToString)
                    Dim longitude As String = CheckData("gps", exif.Longitude.ToString)

                    Dim exposureBias As String = exif.ExposureBias.ToString & " Step"

                    Dim altitude As String = CheckData("alt", exif.Altitude.ToString)

                    ' Items from a previous opening are removed before the new ones are added.
                    ContextMenuStrip2.Items.Clear()
                    ContextMenuStrip2.BackColor = Color.LightBlue

                    ' picInfo, metaInfo and imageInfo are matched by position, so they must be
                    ' the same length.
                    Dim picInfo() As String = {"Picture:", "Camera Make:", "Camera Model:", "Software:", "Flash:",
                        "Aperture:", "Resolution:", "Orientation:", "Exposure(Prog):", "Exposure(Mode):",
                        "Exposure(Time):", "Exposure(Bias):", "ISO Sensitivity:", "Dimensions:",
                        "Subject Distance:", "Focal Length:", "Light Source (WB):", "Date/Time:", "Original:", "Latitude:",
                        "Longitude:", "Altitude:"}
                    Dim metaInfo() As String = {currentFile, maker, model, software, flash, aperture,
                        resolution, orientation, exposureProgram, meteringMode, exposureTime, exposureBias,
                        iso, dimensions, distance, focalLength, lightSource, modified, original, latitude, longitude, altitude}
                    Dim imageInfo() As Image = {resultInfo, resultcam, Nothing, Nothing, resultpen, Nothing, Nothing, Nothing, Nothing,
                        Nothing, Nothing, Nothing, Nothing, Nothing, resultzoom, Nothing, Nothing, resultDate, Nothing, Nothing, Nothing, Nothing}

                    ' Each entry shows its label and icon on the left and its value in the
                    ' shortcut-key column on the right.
                    For i As Integer = 0 To picInfo.Length - 1
                        Dim y As New ToolStripMenuItem(picInfo(i), imageInfo(i))
                        y.ShortcutKeyDisplayString = metaInfo(i)
                        ContextMenuStrip2.Items.Add(y)
                        ' A separator follows the file-name row, setting it apart from the camera
                        ' data.
                        If i = 0 Then ContextMenuStrip2.Items.Add("-")
                    Next
                    exif.Dispose()
                Catch ex As Exception
                    ' If reading EXIF data fails, the menu keeps whatever items were added before
                    ' the error.
                    If exif IsNot Nothing Then exif.Dispose()
                End Try
            End If
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Turns a raw EXIF value into display text, returning noData when the value has the type's
    ''' "empty" form. Examples: ("alt", "12.5") gives "12.5m", ("alt", "NaN") gives "No data", and
    ''' an unknown type always gives "N/A".
    ''' </summary>
    Public Function CheckData(ByVal type As String, ByVal value As String) As String        'Used to format picture information.
        Dim noData As String = "N/A"
        ' The type is compared in upper case, so callers can pass "gps" or "GPS".
        Select Case type.ToUpper
            Case "GPS"
                noData = "(No GPS Data)"
                If Not value.EndsWith("NaN") Then Return value
            Case "ALT"
                noData = "No data"
                If Not value.EndsWith("NaN") Then Return value & "m"
            Case "DATE"
                If Not value.EndsWith("00:00:00") Then Return value
            Case "FLASH"
                noData = "Not Fired"
                ' Any flash name that doesn't start with "NotFired" is cut to its first five
                ' characters.
                If Not value.StartsWith("NotFired") Then Return value.Substring(0, 5)
            Case "DIST"
                If Not value.EndsWith("0.00 m") Then Return value
            Case "LIGHT"
                If Not value.EndsWith("Unknown") Then Return value
            Case "APPT"
                If Not value.EndsWith("F0.00") Then Return value
            Case Else
        End Select
        Return noData
    End Function

    Private Sub PictureBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseHover
        Try
            ' The tooltip appears only once a file has been clicked.
            If currentFile IsNot Nothing Then ToolTip1.SetToolTip(PictureBox1, "Right-click for picture information" & vbCrLf & "or Double-click for Google Maps.")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Walks down from the selected node along a path such as "(Drive C:)\Photos\2020", selecting
    ''' and expanding each matching child. Part 0, the drive label, is skipped because the root is
    ''' already selected.
    ''' </summary>
    Private Sub GetNode(ByVal text As String)       'Rel path must exist before calling.
        Dim relPath() As String = text.ToUpper.Split("\"c)
        Dim relCount As Integer = relPath.Count - 1

        ' A part with no matching child leaves the selection where it is, and the next part is
        ' looked for under that same node.
        For i As Integer = 1 To relCount
            For Each tNode As TreeNode In TreeView1.SelectedNode.Nodes
                If tNode.Text.ToUpper.Equals(relPath(i)) Then
                    ' Cleared just before the final folder is selected, so only that selection
                    ' fills the ListView.
                    If i = relCount Then loading = False
                    TreeView1.SelectedNode = tNode
                    ' While loading is True, AfterSelect returns at once, so this expansion is
                    ' what reads the next level's folders through BeforeExpand.
                    If Not tNode.IsExpanded Then tNode.Expand()
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Shows a picture in the preview box by loading it from a fresh temporary copy, so the
    ''' original file is not the one opened for display.
    ''' </summary>
    Private Sub GetImage(ByVal value As String)
        'Get thumbnail image and ensure filehandle is released:
        Dim FS As FileStream = Nothing
        ' Deletes the previous preview copy before making the new one, so only one preview temp
        ' file exists at a time.
        DelFile(workFile)
        workFile = My.Computer.FileSystem.GetTempFileName
        Try
            System.IO.File.Copy(value, workFile, True)                  'Overwrite any existing value.
            FS = New FileStream(workFile, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
            PictureBox1.Image = Image.FromStream(FS)
            FS.Close()
        Catch ex As IO.DirectoryNotFoundException
            Beep()
            Label3.Text = "Error 551: Directory not found."
        Catch ex As AccessViolationException
            Label3.Text = "Error 573: Selected file is Read Only."
            Beep()
        Catch ex As Exception
            Label3.Text = "Error 540: Unable to access file."
            Beep()
        End Try

        ListView1.Focus()
        ' Focus returns to the list with its first row selected, whichever file was shown.
        ListView1.Items(0).Selected = True
        If FS IsNot Nothing Then FS.Close()
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        My.Application.DoEvents()
        ' The help file is expected next to the program; if it's missing, both help items do
        ' nothing.
        HelpProvider1.HelpNamespace = My.Application.Info.DirectoryPath & "\PhotoFinder.chm"
        If System.IO.File.Exists(HelpProvider1.HelpNamespace) Then Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        My.Application.DoEvents()
        HelpProvider1.HelpNamespace = My.Application.Info.DirectoryPath & "\PhotoFinder.chm"
        If System.IO.File.Exists(HelpProvider1.HelpNamespace) Then Help.ShowHelpIndex(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Rebuilds the drive menu from the given drives. CD-ROM drives and drives that are not ready
    ''' are left out; each other drive gets an item labelled e.g. "(Drive C:)" that shows its volume
    ''' label.
    ''' </summary>
    Private Sub Drives(ByVal value() As IO.DriveInfo)
        My.Application.DoEvents()
        DrivesToolStripMenuItem.DropDownItems.Clear()
        ' Any previous folder and file selection is dropped along with the old menu.
        thisNode = Nothing
        currentFile = Nothing
        Me.ToolTip1.SetToolTip(Me.gpsButton, "Save GPS data")
        Me.ToolTip1.SetToolTip(Me.Button2, "Save comments")
        driveInfo.Clear()
        For Each drive As IO.DriveInfo In value
            If drive.DriveType = DriveType.CDRom Then
            ElseIf drive.IsReady Then
                ' "C:\" becomes "(Drive C:)", the same label LoadTreeview gives the root node.
                Dim toolStripItemToAdd As String = "(Drive " & drive.Name.Replace("\", ")")
                driveInfo.Add(toolStripItemToAdd, drive.Name)                            'Key=description; value=drive letter.
                Dim y As New ToolStripMenuItem(toolStripItemToAdd, Nothing, AddressOf Me.DriveMenuItem_Click)
                DrivesToolStripMenuItem.DropDownItems.Add(y)
                y.ShortcutKeyDisplayString = drive.VolumeLabel
                y.BackColor = Color.LightBlue
            End If
        Next
    End Sub

    ''' <summary>
    ''' Accepts coordinates as decimal degrees with hemisphere letters, e.g. "51.507N 0.127W", and
    ''' stores them for gpsButton_Click.
    ''' </summary>
    Private Sub TextBox2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating

        If TextBox2.Text = "" Then                                          'Clear error if textbox is empty
            ErrorProvider1.Clear()
        Else
            Me.ErrorProvider1.SetIconAlignment(TextBox2, ErrorIconAlignment.BottomLeft)

            ' Latitude takes 1-2 whole digits and longitude 1-3, each with 1-3 decimals, followed
            ' by N/S and E/W; the space between the two parts is optional and letters may be lower
            ' case.
            Dim coordsRegex As New Regex("^(?<Lat>\d{1,2}\.\d{1,3})(?<SN>[SN])\s*(?<Lon>\d{1,3}\.\d{1,3})(?<EW>[EW])$", RegexOptions.IgnoreCase)
            Dim coords As Match = coordsRegex.Match(TextBox2.Text)

            If coords.Success Then                                                                          'Check if input values valid
                ErrorProvider1.Clear()
                ' Values above the caps are clamped, not rejected: "95.5N" stores 90.0. Empty text
                ' stores nothing, so the previous coordinates stay in effect.
                latCoords = Math.Min(Val(coords.Groups("Lat").Value), 90.0)
                lonCoords = Math.Min(Val(coords.Groups("Lon").Value), 180.0)
                nsRef = coords.Groups("SN").Value.ToUpper()
                ewRef = coords.Groups("EW").Value.ToUpper()
            Else
                ' Cancelling keeps focus in the box until the entry is corrected or emptied.
                e.Cancel = True                                                                             'If not, then set error provider.
                ErrorProvider1.SetError(TextBox2, "Invalid values - resubmit.")
                Beep()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the validated coordinates into the clicked JPEG's EXIF data and copies the result
    ''' over the file.
    ''' </summary>
    Private Sub gpsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gpsButton.Click
        If currentFile IsNot Nothing Then
            If Not myFile.ToUpper.EndsWith(".JPEG") And Not myFile.ToUpper.EndsWith(".JPG") Then
                Label3.Text = "Only files of type JPEG/JPG can be edited."
                Beep()
                Exit Sub
            ElseIf Not File.Exists(thisNode & "\" & currentFile) Then
                Label3.Text = "Error 635: file '" & currentFile & "' cannot be found."
                Beep()
                Exit Sub
            ElseIf nsRef Is Nothing Then
                Label3.Text = "No GPS data entered; please enter e.g. 51.507N 0.127W."
                Beep()
                Exit Sub
            End If

            Dim newFile As String = My.Computer.FileSystem.GetTempFileName
            Try
                ' The GPS data is added to the picture as myFile holds it now, so keywords saved
                ' since it was previewed are kept, and the result is then copied over myFile.
                Dim exif As ExifWorks = New ExifWorks(myFile)                                       'Add GPS data to target file:
                Dim imageDotNet As Image = exif._Image
                ' Properties 1 and 3 take the hemisphere letters, 2 and 4 the matching
                ' degree/minute/second arrays.
                exif.SetPropertyString(1, nsRef)
                exif.SetPropertyString(3, ewRef)

                ByteArray = writeByteArray(latCoords)
                exif.SetProperty(2, ByteArray, ExifWorks.ExifDataTypes.UnsignedRational)
                ByteArray = writeByteArray(lonCoords)
                exif.SetProperty(4, ByteArray, ExifWorks.ExifDataTypes.UnsignedRational)

                ' GetTempFileName has already created the file, so opening it with FileMode.Open
                ' succeeds.
                Using imgFile As New FileStream(newFile, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
                    imageDotNet.Save(imgFile, System.Drawing.Imaging.ImageFormat.Jpeg)
                End Using

                ' The ExifWorks object is disposed before the temp file is copied over the file it
                ' was made from.
                exif.Dispose()
                System.IO.File.Copy(newFile, myFile, True)                                          'Overwrite original with new file
                Label3.Text = "Location data successfully updated."
            Catch ex As Exception
                ' Any failure, including the overwrite, leaves the original picture unchanged and
                ' shows this one message.
                Label3.Text = "Current session data cannot be overwritten."
                Beep()
            End Try
            ' The temp file is removed whether or not the save worked.
            DelFile(newFile)                                                                        'Make sure filehandle released before deleting
        Else
            Label3.Text = "No file selected for GPS data. Click to select."
        End If
    End Sub

    ''' <summary>
    ''' Deletes a file if it exists, clearing the read-only flag first because File.Delete refuses
    ''' read-only files. Failures are ignored, and a Nothing path does nothing.
    ''' </summary>
    Private Sub DelFile(ByVal value As String)
        If value IsNot Nothing AndAlso File.Exists(value) Then
            Try
                File.SetAttributes(value, File.GetAttributes(value) And Not FileAttributes.ReadOnly)
                File.Delete(value)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Four bytes in the machine's byte order.
    ''' </summary>
    Private Function intToByteArray(ByVal int As Integer) As Byte()
        Return BitConverter.GetBytes(int)
    End Function

    ''' <summary>
    ''' Encodes one coordinate as three unsigned rationals (degrees, minutes, seconds), each a
    ''' 4-byte numerator followed by a 4-byte denominator of 1. For example 51.507 gives 51, then
    ''' 0.507 x 60 = 30.42 gives 30, then 0.42 x 60 = 25.2 gives 25, so the seconds fraction is
    ''' dropped.
    ''' </summary>
    Private Function writeByteArray(ByVal doubleVal As Double) As Byte()     'Used to tag pictures with coordinates.
        Dim deg, min, sec As Double
        ' The sign is dropped; the hemisphere is carried by nsRef and ewRef.
        Dim temp As Double = Math.Abs(doubleVal)
        Dim ByteArray(23) As Byte

        deg = Math.Truncate(temp)
        temp = (temp - deg) * 60
        min = Math.Truncate(temp)
        temp = (temp - min) * 60
        sec = Math.Truncate(temp)

        Try
            ' The truncated Double is converted to Integer on the call; being whole already, it
            ' converts exactly.
            Array.Copy(intToByteArray(deg), 0, ByteArray, 0, 4)
            Array.Copy(intToByteArray(1), 0, ByteArray, 4, 4)

            Array.Copy(intToByteArray(min), 0, ByteArray, 8, 4)
            Array.Copy(intToByteArray(1), 0, ByteArray, 12, 4)

            Array.Copy(intToByteArray(sec), 0, ByteArray, 16, 4)
            Array.Copy(intToByteArray(1), 0, ByteArray, 20, 4)
        Catch ex As Exception
            Label3.Text = "Error 666 creating storage array."
        End Try

        Return ByteArray
    End Function

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' ErrorProvider1 is cleared first so an invalid GPS entry doesn't hold up closing.
        Me.ErrorProvider1.Clear()                                           'Remove any error listings before closing.
        ' Also lets the form close while TextBox2 holds an invalid entry.
        e.Cancel = False
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Removes the last preview copy and the comment-writing temp file.
        DelFile(workFile)                                                   'Remove any temp thumbnail files before closing.
        DelFile(tmpUseFile)
    End Sub

    ''' <summary>
    ''' Opens a map search for the picture's GPS position after first checking that a host name can
    ''' be resolved.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(sender As Object, e As System.EventArgs) Handles PictureBox1.DoubleClick
        If myFile Is Nothing OrElse thisNode Is Nothing OrElse Not myFile.StartsWith(thisNode.Trim) Then
            Label3.Text = "No file selected; please click a file from this directory =>"
            Beep()
        Else
            Dim exif As ExifWorks = New ExifWorks(myFile)
            ' InvariantCulture keeps "." as the decimal point, so the numbers can go straight into
            ' the URL.
            Dim latitude As String = CheckData("gps", exif.Latitude.ToString(Globalization.CultureInfo.InvariantCulture))
            Dim longitude As String = CheckData("gps", exif.Longitude.ToString(Globalization.CultureInfo.InvariantCulture))
            exif.Dispose()

            If latitude.Equals("(No GPS Data)") Or longitude.Equals("(No GPS Data)") Then
                Label3.Text = "Selected picture contains no GPS data."
            Else
                Me.Cursor = Cursors.WaitCursor
                Label3.Text = "Checking Internet connection, please wait..."
                My.Application.DoEvents()

                Try
                    ' Resolving a fixed host name is the connection test; if it fails, the browser
                    ' is never started.
                    System.Net.Dns.GetHostEntry("www.yahoo.com")
                    Label3.Text = "Internet connection established; starting browser..."
                Catch Ex As Exception
                    Label3.Text = "No Internet connection detected."
                    Exit Sub
                Finally
                    Me.Cursor = Cursors.Default
                End Try

                Try
                    Dim newTarget As System.Text.StringBuilder = New System.Text.StringBuilder
                    newTarget.Append("http://maps.google.com/maps?q=")
                    ' "%2C" is the URL-encoded comma, giving a query such as "q=12.34%2C56.78".
                    newTarget.Append(latitude & "%2C")
                    newTarget.Append(longitude)
                    browser.Navigate(newTarget.ToString, True)
                Catch Ex As Exception
                    Label3.Text = "Error 779: Unable to load web page."
                End Try
            End If
        End If
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        ' Clears any status message when the pointer leaves the preview.
        Label3.Text = ""
    End Sub

    Private Sub ContextMenuStrip2_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles ContextMenuStrip2.Closed
        ' The info items are rebuilt on each opening, so they are dropped when the menu closes.
        ContextMenuStrip2.Items.Clear()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        My.Application.DoEvents()
        ' Shown modeless, so the main form stays usable while it is open.
        AboutBox1.Show()
    End Sub
End Class
