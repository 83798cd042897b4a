''' <summary>
''' Checks that ChopAppunti, given frame offsets in CorniceX1..CorniceY2, blanks the margins of the
''' clipboard image to transparent while keeping the image's size and every pixel inside.
''' </summary>
Public Class EliminaCorniceTests

    <Fact>
    Sub ChopAppunti_SvuotaIMarginiEConservaLInterno()
        Dim Foglio As New Bitmap(200, 100)
        Dim Grafica As Graphics = Graphics.FromImage(Foglio)
        Grafica.Clear(Color.White)
        Grafica.DrawRectangle(Pens.Black, 20, 10, 160, 80)
        Grafica.FillRectangle(Brushes.Black, 60, 40, 50, 20)
        Grafica.Dispose()
        ' ChopAppunti takes its input from the clipboard and leaves its result there.
        Clipboard.SetImage(Foglio)
        ' Each expected margin is its Cornice value plus 10. For example, 20 + 10 gives 30 columns
        ' on the left.
        CorniceX1 = 20
        CorniceY1 = 10
        CorniceX2 = 19
        CorniceY2 = 9

        ChopAppunti()

        ' Margins of 30, 20, 29 and 19 px: columns 30 to 170 and rows 20 to 80 are kept.
        Dim Ritaglio As New Bitmap(Clipboard.GetImage())
        Assert.Equal(Foglio.Size, Ritaglio.Size)
        For X As Integer = 0 To 199
            For Y As Integer = 0 To 99
                Dim Dentro As Boolean = X >= 30 And X <= 170 And Y >= 20 And Y <= 80
                ' ARGB 0 is fully transparent, so cleared margin pixels must hold no colour at
                ' all.
                Assert.Equal(If(Dentro, Foglio.GetPixel(X, Y).ToArgb(), 0), Ritaglio.GetPixel(X, Y).ToArgb())
            Next
        Next
    End Sub

End Class
