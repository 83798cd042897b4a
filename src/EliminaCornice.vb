''' <summary>
''' Trims a frame off the image on the clipboard and puts the result back there. ChopAppunti takes
''' the four public margins: CorniceX1 and CorniceY1 are left and top, CorniceX2 and CorniceY2 are
''' right and bottom. It adds 10 pixels to each margin. It then copies only the inner rectangle onto
''' a new blank bitmap of the same size, at the same position, so the frame area is left blank. For
''' example, a 1000x800 image with all margins 0 keeps pixels (10,10) to (989,789). An image must be
''' on the clipboard before the call.
''' </summary>
Module EliminaCornice

    Public CorniceX1, CorniceY1, CorniceX2, CorniceY2 As Integer
    Public EstrattoSelezionato As String


    Public Function ChopAppunti() As Boolean
        'Elimino prime Cornici dall'immagine salvata in appunti
        '-------------------------------------------------------------------

        Dim AppuntiBitmap As New Bitmap(Clipboard.GetImage())

        Dim NuovoWidth As Integer = AppuntiBitmap.Width
        Dim NuovoHeight As Integer = AppuntiBitmap.Height


        Dim SpostaX1 As Integer = CorniceX1 + 10
        Dim SpostaY1 As Integer = CorniceY1 + 10
        Dim SpostaX2 As Integer = CorniceX2 + 10
        Dim SpostaY2 As Integer = CorniceY2 + 10

        Dim IngrandimentoFinale As New Bitmap(NuovoWidth, NuovoHeight)
        Dim IngrandimentoFinaleGraphic As Graphics = Graphics.FromImage(IngrandimentoFinale)

        IngrandimentoFinaleGraphic.InterpolationMode =
  System.Drawing.Drawing2D.InterpolationMode.Default



        IngrandimentoFinaleGraphic.DrawImage(AppuntiBitmap, New Rectangle(SpostaX1,
                             SpostaY1,
                             NuovoWidth - (SpostaX1 + SpostaX2),
                             NuovoHeight - (SpostaY1 + SpostaY2)),
                             New Rectangle(SpostaX1,
                              SpostaY1,
                             AppuntiBitmap.Width - (SpostaX1 + SpostaX2),
                             AppuntiBitmap.Height - (SpostaY1 + SpostaY2)),
                             GraphicsUnit.Pixel)

        IngrandimentoFinaleGraphic.Dispose()

        Clipboard.SetImage(IngrandimentoFinale)


        AppuntiBitmap.Dispose()
        IngrandimentoFinale.Dispose()

        Return True
    End Function

End Module
