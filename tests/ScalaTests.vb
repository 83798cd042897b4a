''' <summary>
''' Draws a framed sheet labelled in Arial, the font of CaricaAlfabeto's templates. Checks the
''' frame, scale and top-left coordinates that ScalaAutomatica derives.
''' </summary>
Public Class ScalaTests

    <Fact>
    Sub ScalaAutomatica_LeggeCorniceEtichetteEScala()
        ' 900 x 1200, frame at columns 80 and 830 and rows 150 and 1100; 1500 m over 750 px.
        Dim Foglio As New Bitmap(900, 1200)
        Dim Grafica As Graphics = Graphics.FromImage(Foglio)
        Grafica.Clear(Color.White)
        Grafica.DrawRectangle(Pens.Black, 80, 150, 750, 950)
        Dim Carattere As New Font("Arial", 19, GraphicsUnit.Pixel)
        Grafica.DrawString("N 4987650 E 2301200", Carattere, Brushes.Black, 80, 110)
        Grafica.DrawString("N 4985750 E 2302700", Carattere, Brushes.Black, 600, 1110)
        Grafica.Dispose()

        CaricaAlfabeto()
        ScalaAutomatica(Foglio)

        ' X2 and Y2 count from the right and bottom edges: 900 - 1 - 830 = 69 and 1200 - 1 - 1100
        ' = 99.
        Assert.Equal({80, 150, 69, 99}, {CorniceX1, CorniceY1, CorniceX2, CorniceY2})
        Assert.Equal(2.0, DecoMappa.ScalaMappa)
        ' 2301200 - 80 × 2, and below, 4987650 + 150 × 2.
        Assert.Equal(2301040.0, DecoMappa.IEST)
        Assert.Equal(4987950.0, DecoMappa.INORD)
    End Sub

End Class
