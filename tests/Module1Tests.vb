''' <summary>
''' Checks that MakeTrasparent reads the image at FileRemoto and overwrites FileLocale with an image
''' of the same size whose pixels are dark and light in the same places.
''' </summary>
Public Class Module1Tests

    <Fact>
    Sub MakeTrasparent_SostituisceLaCopiaConGliStessiPunti()
        Dim Sorgente As New Bitmap(40, 30)
        Graphics.FromImage(Sorgente).Clear(Color.White)
        Sorgente.SetPixel(5, 7, Color.Black)
        ' A dark pixel in the far corner catches a copy that drops the last row or column.
        Sorgente.SetPixel(39, 29, Color.Black)
        FileRemoto = Path.GetTempFileName() & ".png"
        FileLocale = Path.GetTempFileName()
        Sorgente.Save(FileRemoto)
        File.WriteAllText(FileLocale, "vecchio")

        MakeTrasparent()

        Dim Copia As New Bitmap(FileLocale)
        Assert.Equal(Sorgente.Size, Copia.Size)
        For X As Integer = 0 To 39
            For Y As Integer = 0 To 29
                Assert.Equal(Sorgente.GetPixel(X, Y).GetBrightness() < 0.5, Copia.GetPixel(X, Y).GetBrightness() < 0.5)
            Next
        Next
    End Sub

End Class
