' Keeps the program-wide folder and file-path variables and creates the OK_Geo folder tree.
' CreaCartellaOK_Geo builds Documents\OK_Geo\RISORSE\CFG and sets CartellaOK_Geo and
' CartellaOK_GeoRISORSE. Directory.CreateDirectory leaves existing folders untouched, so repeated
' runs are harmless.
Imports System.IO

Module OK_Geo

    Public CartellaOK_GeoRISORSE As String
    Public CartellaOK_Geo As String
    ''' <summary>
    ''' The PDF converter's folder: c:\docs on Windows, /docs elsewhere.
    ''' </summary>
    Public CartellaDocs As String = If(Path.DirectorySeparatorChar = "\"c, "c:\docs", "/docs")
    Public FileRemoto, FileLocale As String
    Public InserimentoX, InserimentoY As Double
    Public MappaAltezza, MappaLarghezza As Double

    Sub CreaCartellaOK_Geo()
        Dim Cartella As String
        Cartella = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        CartellaOK_Geo = Path.Combine(Cartella, "OK_Geo")
        CartellaOK_GeoRISORSE = Path.Combine(CartellaOK_Geo, "RISORSE")
        Directory.CreateDirectory(CartellaOK_Geo)
        Directory.CreateDirectory(CartellaOK_GeoRISORSE)
        Directory.CreateDirectory(Path.Combine(CartellaOK_GeoRISORSE, "CFG"))

    End Sub
End Module
