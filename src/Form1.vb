' Runs the whole job as the form loads. It converts a PDF's pages to images with the external
' PDFtoIMG.exe, saves each page as a two-colour PNG beside the PDF, then writes georeferencing
' .EMP files for it. Tutto makes two passes over page numbers 1 to 100. It hands paths to other
' modules through the shared FileRemoto and FileLocale variables and reads results from DecoMappa.
' The second pass passes images to ChopAppunti and Trasparenzia through the clipboard, then writes
' two .MAP summaries and exits.
Imports System.IO

Public Class Form1


    ''' <summary>
    ''' Refresh paints the form before Tutto blocks the UI thread. CreaCartellaOK_Geo runs first so
    ''' the OK_Geo folders exist.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Me.Refresh()

        CreaCartellaOK_Geo()

        Tutto()


    End Sub

    Sub Tutto()

        CaricaAlfabeto()
        Label2.Text = "Scansione file PDF..."
        Me.Refresh()

        ' Every file in CartellaDocs is removed so no sheet from an earlier run is picked up by the
        ' scan below.
        Directory.CreateDirectory(CartellaDocs)

        If Dir(Path.Combine(CartellaDocs, "*.*")) <> "" Then
            Kill(Path.Combine(CartellaDocs, "*.*"))
        End If

        ' Command() gives the raw command-line text. Without it a fixed default path is used, and
        ' a missing file stops the program after a message.
        Dim SorgentePDF As String = Command()
        If SorgentePDF = "" Then
            SorgentePDF = "C:\mosaicato\AlbignasegoFG15.Pdf"
        End If

        If Dir(SorgentePDF) = "" Then
            MsgBox("Non trovato il file : " & vbCrLf & vbCrLf & SorgentePDF)
            End
        End If

        File.Copy(SorgentePDF, Path.Combine(CartellaDocs, "OK_pdftopng.PDF"), True)


        Dim CON As Long
        Dim EmpInquadramento, EmpControllo, EmpControlloSC As String

        'Converto PDF in PNG100
        Dim proc As Process = Process.Start(Path.Combine(Application.StartupPath, "PDFtoIMG.exe"))
        ' Waiting is required because the scan below reads the Immagine<N>.PNG files the converter
        ' writes into CartellaDocs.
        proc.WaitForExit()


        Label2.Text = "Genera Mappa Trasparente..."
        Me.Refresh()

        For CON = 1 To 100
            If (Dir(Path.Combine(CartellaDocs, "Immagine" & CON.ToString & ".PNG"))) <> "" Then
                FileRemoto = Path.Combine(CartellaDocs, "Immagine" & CON.ToString & ".PNG")
                ' For example, page 3 of D:\maps\Map.pdf is saved as D:\maps\Map_(03).PNG.
                FileLocale = Path.GetDirectoryName(SorgentePDF) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(SorgentePDF) & "_(" & Format(CON, "00") & ").PNG"
                MakeTrasparent()
            End If
        Next

        Label2.Text = "Georeferenzia Mappa..."
        Me.Refresh()


        Dim EmpGenerale As String
        For CON = 1 To 100

            ' Page numbers with no file are skipped, so gaps in the converter output do not stop
            ' the loop.
            FileRemoto = Path.GetDirectoryName(SorgentePDF) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(SorgentePDF) & "_(" & Format(CON, "00") & ").PNG"

            If (Dir(FileRemoto)) <> "" Then

                EmpInquadramento = Path.ChangeExtension(FileRemoto, ".EMP")

                Dim Immagine0 As Bitmap = CType(Image.FromFile(FileRemoto), Bitmap)
                ScalaAutomatica(Immagine0)

                EmpGenerale = "0|AUTOALLESTITO|0|0|0|0|0|0|0|0|" & vbCrLf
                ' ToString follows the current culture, so a comma decimal separator is turned
                ' into a dot, e.g. 45,25 is written as 45.25.
                EmpGenerale &= "6|INQUADRAMENTO|" &
                                        Replace(DecoMappa.INORD.ToString, ",", ".") & "|" &
                                        Replace(DecoMappa.IEST.ToString, ",", ".") & "|" &
                                        Replace(DecoMappa.ScalaMappa.ToString, ",", ".") & "|" & "0|0|0|" & vbCrLf


                My.Computer.FileSystem.WriteAllText(EmpInquadramento, EmpGenerale, False, System.Text.Encoding.ASCII)
                ' Collects one line per page, ending in its path, for the .MAP file written after
                ' the loop. The string starts as Nothing, which & treats as empty.
                EmpControllo = EmpControllo & "6|INQUADRAMENTO|" &
                                        Replace(DecoMappa.INORD.ToString, ",", ".") & "|" &
                                        Replace(DecoMappa.IEST.ToString, ",", ".") & "|" &
                                        Replace(DecoMappa.ScalaMappa.ToString, ",", ".") & "|" & FileRemoto & "|" & vbCrLf

                ' ChopAppunti and Trasparenzia both read from the clipboard, so the image is
                ' placed there first.
                Clipboard.SetImage(DecoMappa.Immagine)
                Immagine0.Dispose()

                EliminaCornice.ChopAppunti()

                Dim FileNome As String
                FileNome = Path.GetFileName(FileRemoto)
                ' The trimmed copy drops the parentheses: Map_(03).PNG becomes Map_03.PNG, with
                ' its own Map_03.EMP.
                FileNome = Replace(FileNome, "_(", "_")
                FileNome = Replace(FileNome, ").", ".")

                FileRemoto = Path.Combine(Path.GetDirectoryName(FileRemoto), FileNome)
                EmpInquadramento = Path.ChangeExtension(FileRemoto, ".EMP")

                Trasparenzia(FileRemoto)

                EmpGenerale = "0|AUTOALLESTITO|0|0|0|0|0|0|0|0|" & vbCrLf
                EmpGenerale &= "6|INQUADRAMENTO|" &
                                        Replace(DecoMappa.INORD.ToString, ",", ".") & "|" &
                                        Replace(DecoMappa.IEST.ToString, ",", ".") & "|" &
                                        Replace(DecoMappa.ScalaMappa.ToString, ",", ".") & "|0|0|0|" & vbCrLf

                My.Computer.FileSystem.WriteAllText(EmpInquadramento, EmpGenerale, False, System.Text.Encoding.ASCII)

                EmpControlloSC = EmpControlloSC & "6|INQUADRAMENTO|" &
                                         Replace(DecoMappa.INORD.ToString, ",", ".") & "|" &
                                         Replace(DecoMappa.IEST.ToString, ",", ".") & "|" &
                                         Replace(DecoMappa.ScalaMappa.ToString, ",", ".") & "|" & FileRemoto & "|" & vbCrLf

            End If

        Next

        ' Map.MAP lists the untrimmed pages and Map_SC.MAP the trimmed ones. End then closes the
        ' application.
        My.Computer.FileSystem.WriteAllText(Path.ChangeExtension(SorgentePDF, "MAP"), EmpControllo, False, System.Text.Encoding.ASCII)
        My.Computer.FileSystem.WriteAllText(Path.GetDirectoryName(SorgentePDF) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(SorgentePDF) & "_SC.MAP", EmpControlloSC, False, System.Text.Encoding.ASCII)

        End

    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
End Class
