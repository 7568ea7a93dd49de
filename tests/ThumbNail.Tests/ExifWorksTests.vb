''' <summary>
''' Reads two test pictures through ExifWorks: one with maker, model and a southern, western GPS
''' position, and one with no GPS tags, whose coordinates both come back NaN.
''' </summary>
Public Class ExifWorksTests

    <Fact>
    Public Sub ReadsMakerModelAndGpsPosition()
        Dim exif As New ExifWorks("Data/gps.jpg")
        Assert.Equal("TestMaker", exif.EquipmentMaker)
        Assert.Equal("TestModel", exif.EquipmentModel)
        Assert.Equal(-33.5, exif.Latitude, 6)
        Assert.Equal(-70.25, exif.Longitude, 6)
        exif.Dispose()

        exif = New ExifWorks("Data/plain.jpg")
        Assert.True(Double.IsNaN(exif.Latitude))
        Assert.True(Double.IsNaN(exif.Longitude))
        exif.Dispose()
    End Sub
End Class
