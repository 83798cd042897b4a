''' <summary>
''' Runs the built program end to end on the two-page Mappa.pdf and checks what it writes beside it.
''' For each page it expects two PNG images, each with an .EMP file carrying the corner coordinates
''' and scale. It also expects two .MAP indexes.
''' </summary>
Public Class Form1Tests

    <Fact>
    Sub Tutto_GeoreferenziaOgniFoglioDellaMappaDiEsempio()
        ' A fresh random folder stops files left by earlier runs from satisfying the checks.
        Dim Cartella As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Cartella)
        Dim Mappa As String = Path.Combine(Cartella, "Mappa.pdf")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mappa.pdf"), Mappa)
        Dim Programma As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OKOGM.exe")

        ' xvfb-run -a gives the forms program a virtual X display on a free number.
        Dim Avvio As New ProcessStartInfo("xvfb-run", "-a mono """ & Programma & """ """ & Mappa & """")
        Avvio.UseShellExecute = False
        ' WaitForExit returns False if the program is still running after two minutes.
        Assert.True(Process.Start(Avvio).WaitForExit(120000))

        ' Each page's top-left label (Nord, Est) and metres per pixel; its frame lines are centred
        ' 69.5 px from the left and 127.5 px from the top edge.
        Dim Attesi()() As Double = {New Double() {5012345, 1712345, 0.5}, New Double() {4998000, 1650000, 0.75}}
        For Foglio As Integer = 1 To 2
            Dim Scala As Double = Attesi(Foglio - 1)(2)
            For Each Nome As String In {"Mappa_(0" & Foglio & ")", "Mappa_0" & Foglio}
                Assert.True(File.Exists(Path.Combine(Cartella, Nome & ".PNG")), Nome)
                Dim Valori() As String = Split(File.ReadAllLines(Path.Combine(Cartella, Nome & ".EMP"))(1), "|")
                ' Fields 2 to 4 of the second line hold Nord, Est and scale. On page 1, Nord must
                ' lie between 5012345 + 126.5 × 0.5 and 5012345 + 128.5 × 0.5, which is one pixel
                ' either side of the frame line.
                Assert.InRange(Val(Valori(2)), Attesi(Foglio - 1)(0) + 126.5 * Scala, Attesi(Foglio - 1)(0) + 128.5 * Scala)
                Assert.InRange(Val(Valori(3)), Attesi(Foglio - 1)(1) - 70.5 * Scala, Attesi(Foglio - 1)(1) - 68.5 * Scala)
                Assert.InRange(Val(Valori(4)), Scala * 699 / 700, Scala * 701 / 700)
            Next
        Next

        For Each Indice As String In {"Mappa.MAP", "Mappa_SC.MAP"}
            Dim Righe() As String = File.ReadAllLines(Path.Combine(Cartella, Indice))
            Assert.Equal(2, Righe.Length)
            ' The second and last line names page 2's image.
            Assert.EndsWith(If(Indice = "Mappa.MAP", "Mappa_(02).PNG|", "Mappa_02.PNG|"), Righe(1))
        Next
    End Sub

End Class
