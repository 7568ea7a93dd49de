''' <summary>
''' The icon that the system associates with a file, shown beside each picture in the folder list.
''' </summary>
Public Class GetFileIcon
    Private fileIcon As Icon = Nothing

    Public Sub New(ByVal path As String)
        fileIcon = Icon.ExtractAssociatedIcon(path)
    End Sub

    Public ReadOnly Property Icon() As Icon
        Get
            Return fileIcon
        End Get
    End Property
End Class
