Module Scala

    ''' <summary>
    ''' The characters of the corner labels, e.g. "N 5012345 E 1712345"; CaricaAlfabeto keeps one
    ''' template per character, in this order.
    ''' </summary>
    Public Const Alfabeto As String = "0123456789NE"
    Public ModelliCaratteri(Alfabeto.Length - 1)(,) As Double
    ' Each glyph is brought to a square grid of LatoGriglia cells.
    Const LatoGriglia As Integer = 12

    ''' <summary>
    ''' Draws Alfabeto in Arial into ImmagineCaratteri and keeps each glyph as its template.
    ''' </summary>
    Public Sub CaricaAlfabeto()
        ImmagineCaratteri = New Bitmap(640, 64)
        Dim Grafica As Graphics = Graphics.FromImage(ImmagineCaratteri)
        Grafica.Clear(Color.White)
        Grafica.DrawString(String.Join(" ", Alfabeto.ToCharArray()), New Font("Arial", 40, GraphicsUnit.Pixel), Brushes.Black, 0, 0)
        Grafica.Dispose()

        Dim Scuro(,) As Boolean = PuntiScuri(ImmagineCaratteri)
        Dim Glifi As List(Of Rectangle) = CercaGlifi(Scuro, New Rectangle(0, 0, ImmagineCaratteri.Width, ImmagineCaratteri.Height))
        For N As Integer = 0 To Alfabeto.Length - 1
            ModelliCaratteri(N) = Griglia(Scuro, Glifi(N))
        Next
    End Sub

    ''' <summary>
    ''' Fills DecoMappa and CorniceX1..CorniceY2 from the sheet: its frame, the labels above the
    ''' top-left and below the bottom-right corner, the scale and the coordinates of the sheet's
    ''' top-left corner. CaricaAlfabeto must have run.
    ''' </summary>
    Public Sub ScalaAutomatica(Immagine As Bitmap)
        Dim Scuro(,) As Boolean = PuntiScuri(Immagine)
        Dim Destra As Integer = LineaCornice(Scuro, True, Immagine.Width - 1, -1)
        Dim Basso As Integer = LineaCornice(Scuro, False, Immagine.Height - 1, -1)

        DecoMappa.Immagine = Immagine
        DecoMappa.CorX1 = LineaCornice(Scuro, True, 0, 1)
        DecoMappa.CorY1 = LineaCornice(Scuro, False, 0, 1)
        DecoMappa.CorX2 = Immagine.Width - 1 - Destra
        DecoMappa.CorY2 = Immagine.Height - 1 - Basso
        CorniceX1 = DecoMappa.CorX1
        CorniceY1 = DecoMappa.CorY1
        CorniceX2 = DecoMappa.CorX2
        CorniceY2 = DecoMappa.CorY2

        Dim ParolaAlto As String = LeggiParola(Scuro, New Rectangle(0, 0, Immagine.Width, DecoMappa.CorY1))
        Dim ParolaBasso As String = LeggiParola(Scuro, New Rectangle(0, Basso + 1, Immagine.Width, DecoMappa.CorY2))
        DecoMappa.ParolaNord = Cifre(ParolaAlto, "N")
        DecoMappa.ParolaEst = Cifre(ParolaAlto, "E")

        DecoMappa.ScalaMappa = (Val(Cifre(ParolaBasso, "E")) - Val(DecoMappa.ParolaEst)) / (Destra - DecoMappa.CorX1)
        DecoMappa.IEST = Val(DecoMappa.ParolaEst) - DecoMappa.CorX1 * DecoMappa.ScalaMappa
        DecoMappa.INORD = Val(DecoMappa.ParolaNord) + DecoMappa.CorY1 * DecoMappa.ScalaMappa
    End Sub

    Function PuntiScuri(Immagine As Bitmap) As Boolean(,)
        Dim Scuro(Immagine.Width - 1, Immagine.Height - 1) As Boolean
        For X As Integer = 0 To Immagine.Width - 1
            For Y As Integer = 0 To Immagine.Height - 1
                Scuro(X, Y) = Immagine.GetPixel(X, Y).GetBrightness() < 0.5
            Next
        Next
        Return Scuro
    End Function

    ''' <summary>
    ''' From Dal, moving by Passo, the first column (Colonne) or row dark along more than half of
    ''' its length.
    ''' </summary>
    Function LineaCornice(Scuro(,) As Boolean, Colonne As Boolean, Dal As Integer, Passo As Integer) As Integer
        Dim Lunghezza As Integer = Scuro.GetLength(If(Colonne, 1, 0))
        Dim Indice As Integer = Dal
        Do
            Dim Conta As Integer = 0
            For N As Integer = 0 To Lunghezza - 1
                If If(Colonne, Scuro(Indice, N), Scuro(N, Indice)) Then Conta += 1
            Next
            If Conta > Lunghezza / 2 Then Return Indice
            Indice += Passo
        Loop
    End Function

    ''' <summary>
    ''' The glyphs of Zona from left to right, split at blank columns, each cut to its dark pixels.
    ''' </summary>
    Function CercaGlifi(Scuro(,) As Boolean, Zona As Rectangle) As List(Of Rectangle)
        Dim Glifi As New List(Of Rectangle)
        Dim Inizio As Integer = -1
        For X As Integer = Zona.Left To Zona.Right
            ' The column after Zona counts as blank, so the last glyph is closed.
            Dim Pieno As Boolean = False
            For Y As Integer = Zona.Top To Zona.Bottom - 1
                If X < Zona.Right AndAlso Scuro(X, Y) Then Pieno = True
            Next
            If Pieno And Inizio < 0 Then Inizio = X
            If Not Pieno And Inizio >= 0 Then
                Dim Alto As Integer = Zona.Bottom
                Dim Basso As Integer = -1
                For Y As Integer = Zona.Top To Zona.Bottom - 1
                    For XX As Integer = Inizio To X - 1
                        If Scuro(XX, Y) Then
                            Alto = Math.Min(Alto, Y)
                            Basso = Y
                        End If
                    Next
                Next
                Glifi.Add(New Rectangle(Inizio, Alto, X - Inizio, Basso - Alto + 1))
                Inizio = -1
            End If
        Next
        Return Glifi
    End Function

    ''' <summary>
    ''' The share of dark pixels in each cell of the glyph brought to the grid: the glyph's height
    ''' fills the grid, its width keeps its proportion, centred.
    ''' </summary>
    Function Griglia(Scuro(,) As Boolean, Glifo As Rectangle) As Double(,)
        Dim Valori(LatoGriglia - 1, LatoGriglia - 1) As Double
        Dim Passo As Double = Glifo.Height / LatoGriglia
        Dim Margine As Double = (LatoGriglia - Glifo.Width / Passo) / 2
        For C As Integer = 0 To LatoGriglia - 1
            For R As Integer = 0 To LatoGriglia - 1
                ' Four by four samples in each cell.
                For A As Integer = 0 To 3
                    For B As Integer = 0 To 3
                        Dim X As Integer = Math.Floor(Glifo.Left + (C - Margine + (A + 0.5) / 4) * Passo)
                        Dim Y As Integer = Math.Floor(Glifo.Top + (R + (B + 0.5) / 4) * Passo)
                        If X >= Glifo.Left AndAlso X < Glifo.Right AndAlso Scuro(X, Y) Then Valori(C, R) += 1 / 16
                    Next
                Next
            Next
        Next
        Return Valori
    End Function

    ''' <summary>
    ''' Reads the line of text in Zona: each glyph gives the closest template's character, a gap
    ''' wider than half the text height a space.
    ''' </summary>
    Function LeggiParola(Scuro(,) As Boolean, Zona As Rectangle) As String
        Dim Glifi As List(Of Rectangle) = CercaGlifi(Scuro, Zona)
        Dim AltezzaTesto As Integer = 0
        For Each Glifo As Rectangle In Glifi
            AltezzaTesto = Math.Max(AltezzaTesto, Glifo.Height)
        Next

        Dim Parola As String = ""
        For N As Integer = 0 To Glifi.Count - 1
            If N > 0 AndAlso Glifi(N).Left - Glifi(N - 1).Right > AltezzaTesto / 2 Then Parola &= " "
            Dim Valori(,) As Double = Griglia(Scuro, Glifi(N))
            Dim Migliore As Integer = 0
            Dim MinimaDistanza As Double = Double.MaxValue
            For M As Integer = 0 To Alfabeto.Length - 1
                Dim Distanza As Double = 0
                For C As Integer = 0 To LatoGriglia - 1
                    For R As Integer = 0 To LatoGriglia - 1
                        Distanza += (Valori(C, R) - ModelliCaratteri(M)(C, R)) ^ 2
                    Next
                Next
                If Distanza < MinimaDistanza Then
                    MinimaDistanza = Distanza
                    Migliore = M
                End If
            Next
            Parola &= Alfabeto(Migliore)
        Next
        Return Parola
    End Function

    ''' <summary>
    ''' The digits after Lettera in a label, e.g. "5012345" for "N" in "N 5012345 E 1712345".
    ''' </summary>
    Function Cifre(Parola As String, Lettera As String) As String
        Return Text.RegularExpressions.Regex.Match(Parola, Lettera & " ?(\d+)").Groups(1).Value
    End Function

End Module
