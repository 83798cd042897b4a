' Stand-in for the clipboard's image, compiled only when not building on Windows: under Mono,
' Clipboard.SetImage then Clipboard.GetImage in one program gives Nothing. It keeps the image
' within the program, in the root namespace so Form1, EliminaCornice and Module1 reach it unchanged.
Public Class Clipboard

    Private Shared Immagine As Image

    ''' <summary>Keeps a copy of Nuova.</summary>
    Public Shared Sub SetImage(Nuova As Image)
        Immagine = New Bitmap(Nuova)
    End Sub

    ''' <summary>A copy of the image kept, or Nothing.</summary>
    Public Shared Function GetImage() As Image
        Return If(Immagine Is Nothing, Nothing, New Bitmap(Immagine))
    End Function

    Public Shared Sub Clear()
        Immagine = Nothing
    End Sub

End Class
