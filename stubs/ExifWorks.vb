' Stand-in for the outside ExifWorks class, which no package registry serves. This is its own
' small replacement, written from Form1's calls and the EXIF standard's tag numbers and value codes:
' it reads and sets the EXIF property items of a picture through System.Drawing, with only the
' members that Form1 calls.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Public Class ExifWorks
    Implements IDisposable

    ''' <summary>EXIF value types, as PropertyItem.Type holds them.</summary>
    Public Enum ExifDataTypes As Short
        UnsignedByte = 1
        AsciiString = 2
        UnsignedShort = 3
        UnsignedLong = 4
        UnsignedRational = 5
        SignedByte = 6
        Undefined = 7
        SignedShort = 8
        SignedLong = 9
        SignedRational = 10
        SingleFloat = 11
        DoubleFloat = 12
    End Enum

    ''' <summary>Flash (tag 0x9209): every code of the standard.</summary>
    Public Enum FlashModes
        NotFired = &H0
        Fired = &H1
        FiredReturnNotDetected = &H5
        FiredReturnDetected = &H7
        FiredCompulsory = &H9
        FiredCompulsoryReturnNotDetected = &HD
        FiredCompulsoryReturnDetected = &HF
        NotFiredCompulsory = &H10
        NotFiredAuto = &H18
        FiredAuto = &H19
        FiredAutoReturnNotDetected = &H1D
        FiredAutoReturnDetected = &H1F
        NotFiredNoFlashFunction = &H20
        FiredRedEye = &H41
        FiredRedEyeReturnNotDetected = &H45
        FiredRedEyeReturnDetected = &H47
        FiredCompulsoryRedEye = &H49
        FiredCompulsoryRedEyeReturnNotDetected = &H4D
        FiredCompulsoryRedEyeReturnDetected = &H4F
        FiredAutoRedEye = &H59
        FiredAutoRedEyeReturnNotDetected = &H5D
        FiredAutoRedEyeReturnDetected = &H5F
    End Enum

    ''' <summary>Orientation (tag 0x0112): where row 0 and column 0 of the stored picture lie.</summary>
    Public Enum Orientations
        TopLeft = 1
        TopRight = 2
        BottomRight = 3
        BottomLeft = 4
        LeftTop = 5
        RightTop = 6
        RightBottom = 7
        LeftBottom = 8
    End Enum

    ''' <summary>ExposureProgram (tag 0x8822).</summary>
    Public Enum ExposurePrograms
        NotDefined = 0
        Manual = 1
        Normal = 2
        AperturePriority = 3
        ShutterPriority = 4
        Creative = 5
        Action = 6
        Portrait = 7
        Landscape = 8
    End Enum

    ''' <summary>MeteringMode (tag 0x9207).</summary>
    Public Enum ExposureMeteringModes
        Unknown = 0
        Average = 1
        CenterWeightedAverage = 2
        Spot = 3
        MultiSpot = 4
        MultiSegment = 5
        PartialArea = 6
        Other = 255
    End Enum

    ''' <summary>LightSource (tag 0x9208).</summary>
    Public Enum LightSources
        Unknown = 0
        Daylight = 1
        Fluorescent = 2
        Tungsten = 3
        Flash = 4
        FineWeather = 9
        CloudyWeather = 10
        Shade = 11
        DaylightFluorescent = 12
        DayWhiteFluorescent = 13
        CoolWhiteFluorescent = 14
        WhiteFluorescent = 15
        StandardLightA = 17
        StandardLightB = 18
        StandardLightC = 19
        D55 = 20
        D65 = 21
        D75 = 22
        D50 = 23
        ISOStudioTungsten = 24
        Other = 255
    End Enum

    Private picture As Image

    ''' <summary>
    ''' Reads the picture from a copy of the file's bytes, so the file is neither kept open nor
    ''' locked. libgdiplus reads property items only from a file, so they are taken from a temp copy
    ''' that is released and deleted at once.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        Dim data() As Byte = File.ReadAllBytes(fileName)
        picture = Image.FromStream(New MemoryStream(data))
        Dim copy As String = Path.GetTempFileName
        File.WriteAllBytes(copy, data)
        Using fromFile As Image = Image.FromFile(copy)
            For Each item As PropertyItem In fromFile.PropertyItems
                picture.SetPropertyItem(item)
            Next
        End Using
        File.Delete(copy)
    End Sub

    Public ReadOnly Property _Image() As Image
        Get
            Return picture
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        picture.Dispose()
    End Sub

    ''' <summary>Sets a property item of the picture, replacing one with the same id.</summary>
    Public Sub SetProperty(ByVal id As Integer, ByVal data() As Byte, ByVal type As ExifDataTypes)
        Dim item As PropertyItem = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(PropertyItem)), PropertyItem)
        item.Id = id
        item.Type = type
        item.Value = data
        item.Len = data.Length
        picture.SetPropertyItem(item)
    End Sub

    ''' <summary>Sets an ASCII property item, ended by NUL as EXIF strings are.</summary>
    Public Sub SetPropertyString(ByVal id As Integer, ByVal value As String)
        SetProperty(id, Encoding.ASCII.GetBytes(value & Chr(0)), ExifDataTypes.AsciiString)
    End Sub

    ''' <summary>The property item, or Nothing when the picture has none.</summary>
    Private Function GetItem(ByVal id As Integer) As PropertyItem
        If Array.IndexOf(picture.PropertyIdList, id) < 0 Then Return Nothing
        Return picture.GetPropertyItem(id)
    End Function

    Private Function GetString(ByVal id As Integer) As String
        Dim item As PropertyItem = GetItem(id)
        If item Is Nothing Then Return ""
        Return Encoding.ASCII.GetString(item.Value).TrimEnd(Chr(0)).Trim
    End Function

    ''' <summary>A SHORT value, or the default when the picture has none.</summary>
    Private Function GetShort(ByVal id As Integer, ByVal defaultValue As Integer) As Integer
        Dim item As PropertyItem = GetItem(id)
        If item Is Nothing OrElse item.Value.Length < 2 Then Return defaultValue
        Return BitConverter.ToUInt16(item.Value, 0)
    End Function

    ''' <summary>Rational number index of the value, signed or not; 0 when absent.</summary>
    Private Function GetRational(ByVal id As Integer, Optional ByVal index As Integer = 0) As Double
        Dim item As PropertyItem = GetItem(id)
        If item Is Nothing OrElse item.Value.Length < index * 8 + 8 Then Return 0
        Dim numerator As Double = BitConverter.ToUInt32(item.Value, index * 8)
        Dim denominator As Double = BitConverter.ToUInt32(item.Value, index * 8 + 4)
        If item.Type = ExifDataTypes.SignedRational Then
            numerator = BitConverter.ToInt32(item.Value, index * 8)
            denominator = BitConverter.ToInt32(item.Value, index * 8 + 4)
        End If
        If denominator = 0 Then Return 0
        Return numerator / denominator
    End Function

    ''' <summary>An EXIF date "yyyy:MM:dd HH:mm:ss"; absent or unreadable gives Date.MinValue.</summary>
    Private Function GetDate(ByVal id As Integer) As DateTime
        Dim result As DateTime = DateTime.MinValue
        DateTime.TryParseExact(GetString(id), "yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, result)
        Return result
    End Function

    ''' <summary>
    ''' A GPS position in decimal degrees from its degrees/minutes/seconds tag, negative when its
    ''' reference tag names the given hemisphere; NaN when absent.
    ''' </summary>
    Private Function GetCoordinate(ByVal refId As Integer, ByVal id As Integer, ByVal negativeRef As String) As Double
        If GetItem(id) Is Nothing Then Return Double.NaN
        Dim degrees As Double = GetRational(id, 0) + GetRational(id, 1) / 60 + GetRational(id, 2) / 3600
        If GetString(refId).ToUpper.Equals(negativeRef) Then Return -degrees
        Return degrees
    End Function

    Public ReadOnly Property EquipmentMaker() As String
        Get
            Return GetString(&H10F)
        End Get
    End Property

    Public ReadOnly Property EquipmentModel() As String
        Get
            Return GetString(&H110)
        End Get
    End Property

    Public ReadOnly Property Software() As String
        Get
            Return GetString(&H131)
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Return picture.Width
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return picture.Height
        End Get
    End Property

    Public ReadOnly Property ResolutionX() As Double
        Get
            Return GetRational(&H11A)
        End Get
    End Property

    Public ReadOnly Property ResolutionY() As Double
        Get
            Return GetRational(&H11B)
        End Get
    End Property

    Public ReadOnly Property Orientation() As Orientations
        Get
            Return GetShort(&H112, Orientations.TopLeft)
        End Get
    End Property

    Public ReadOnly Property FlashMode() As FlashModes
        Get
            Return GetShort(&H9209, FlashModes.NotFired)
        End Get
    End Property

    Public ReadOnly Property ExposureProgram() As ExposurePrograms
        Get
            Return GetShort(&H8822, ExposurePrograms.NotDefined)
        End Get
    End Property

    Public ReadOnly Property ExposureMeteringMode() As ExposureMeteringModes
        Get
            Return GetShort(&H9207, ExposureMeteringModes.Unknown)
        End Get
    End Property

    Public ReadOnly Property LightSource() As LightSources
        Get
            Return GetShort(&H9208, LightSources.Unknown)
        End Get
    End Property

    ''' <summary>The f-number.</summary>
    Public ReadOnly Property Aperture() As Double
        Get
            Return GetRational(&H829D)
        End Get
    End Property

    ''' <summary>Seconds.</summary>
    Public ReadOnly Property ExposureTime() As Double
        Get
            Return GetRational(&H829A)
        End Get
    End Property

    ''' <summary>Metres.</summary>
    Public ReadOnly Property SubjectDistance() As Double
        Get
            Return GetRational(&H9206)
        End Get
    End Property

    ''' <summary>Millimetres.</summary>
    Public ReadOnly Property FocalLength() As Double
        Get
            Return GetRational(&H920A)
        End Get
    End Property

    ''' <summary>EV.</summary>
    Public ReadOnly Property ExposureBias() As Double
        Get
            Return GetRational(&H9204)
        End Get
    End Property

    Public ReadOnly Property ISO() As Integer
        Get
            Return GetShort(&H8827, 0)
        End Get
    End Property

    Public ReadOnly Property DateTimeLastModified() As DateTime
        Get
            Return GetDate(&H132)
        End Get
    End Property

    Public ReadOnly Property DateTimeOriginal() As DateTime
        Get
            Return GetDate(&H9003)
        End Get
    End Property

    ''' <summary>Decimal degrees, negative in the south; NaN when absent.</summary>
    Public ReadOnly Property Latitude() As Double
        Get
            Return GetCoordinate(1, 2, "S")
        End Get
    End Property

    ''' <summary>Decimal degrees, negative in the west; NaN when absent.</summary>
    Public ReadOnly Property Longitude() As Double
        Get
            Return GetCoordinate(3, 4, "W")
        End Get
    End Property

    ''' <summary>Metres, negative below sea level (reference tag 5 is 1); NaN when absent.</summary>
    Public ReadOnly Property Altitude() As Double
        Get
            If GetItem(6) Is Nothing Then Return Double.NaN
            Dim below As PropertyItem = GetItem(5)
            If below IsNot Nothing AndAlso below.Value(0) = 1 Then Return -GetRational(6)
            Return GetRational(6)
        End Get
    End Property
End Class
