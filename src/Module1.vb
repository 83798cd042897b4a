' Holds the shared map record DecoMappa and the image conversions used by the page loop.
' MakeTrasparent reads the page named by FileRemoto and writes a 1-bit indexed copy to FileLocale,
' so both module variables must be set before it is called. Trasparenzia does the same from the
' clipboard image to a given path, and runs after ChopAppunti has put the trimmed image there.
' ScattaUnaFoto captures the active window to the clipboard.
Imports System.Drawing.Imaging
Imports System.Math

Module Module1

    Structure DecoMappa1
        Dim XXX, X1, X2, X3, X4, X5, X6 As Integer
        Dim YYY, Y1, Y2, Y3, Y4, Y5, Y6 As Integer
        Dim ScalaMappa As Double
        Dim NuparX As Integer
        Dim NuparY As Integer
        Dim CorX1, CorX2, CorY1, CorY2 As Integer
        Dim Immagine As Bitmap
        Dim ParametroEst As Integer
        Dim ParametroNord As Integer
        Dim ImmagineEst As Bitmap
        Dim ImmagineNord As Bitmap
        Dim ParolaEst As String
        Dim ParolaNord As String
        Dim IEST As Double
        Dim INORD As Double
        Dim ImmagineComune As Bitmap
        Dim ImmagineFOGLIO As Bitmap
        Dim ParolaComune As String
        Dim ParolaFoglio As String
        Dim ParolaData As String
        Dim ImmagineData As Bitmap
    End Structure

    Public DecoMappa As DecoMappa1
    Public ImmagineTot As Bitmap
    Public ImmagineCaratteri As Bitmap
    Public ImmagineEst As Bitmap
    Public ImmagineNord As Bitmap
    Public ContinuaSiNo As Integer

    Public Sub MakeTrasparent()

        Dim oldBitmap As New Bitmap(FileRemoto)
        Dim cloneRect As New Rectangle(0, 0, oldBitmap.Width, oldBitmap.Height)

        ' An existing output file is deleted first. Cloning to Format1bppIndexed reduces each
        ' pixel to one of two palette colours.
        If Dir(FileLocale) <> "" Then Kill(FileLocale)

        Dim cloneBitmap As Bitmap = oldBitmap.Clone(cloneRect, System.Drawing.Imaging.PixelFormat.Format1bppIndexed)

        oldBitmap.Dispose()

        cloneBitmap.Save(FileLocale)

        cloneBitmap.Dispose()

    End Sub

    Public Sub ScattaUnaFoto()
        Clipboard.Clear()
        ' %{PRTSC} is Alt+Print Screen, which copies the active window. The clipboard is cleared
        ' first so no older image remains there.
        SendKeys.Send("%{PRTSC}")

        If Dir(IO.Path.Combine(Application.StartupPath, "OK_SalvaIstantanea.EXE")) <> "" Then
            Process.Start(IO.Path.Combine(Application.StartupPath, "OK_SalvaIstantanea.EXE"))
        Else
            MsgBox("Immagine copiata negli Appunti.")
        End If


    End Sub

    Public Sub Trasparenzia(Trasparente As String)
        Dim oldBitmap As New Bitmap(Clipboard.GetImage())
        Dim cloneRect As New Rectangle(0, 0, oldBitmap.Width, oldBitmap.Height)

        Dim cloneBitmap As Bitmap = oldBitmap.Clone(cloneRect, System.Drawing.Imaging.PixelFormat.Format1bppIndexed)

        oldBitmap.Dispose()

        cloneBitmap.Save(Trasparente)

        cloneBitmap.Dispose()

    End Sub

End Module
