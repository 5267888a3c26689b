' Stand-in for MP4Player.exe, the video player that CreaLibro's Indicazioni d'uso menu starts
' (a renderer, not rebuilt here). It says which video it was asked to play and ends with exit
' code 0 when that file exists, 1 when it does not.
Imports System.IO

Module MP4Player

    Function Main(ByVal Argomenti As String()) As Integer
        Dim Video As String = String.Join(" ", Argomenti).Trim(""""c)
        If File.Exists(Video) Then
            Console.WriteLine("MP4Player: riproduco " & Video)
            Return 0
        End If
        Console.WriteLine("MP4Player: non trovo " & Video)
        Return 1
    End Function

End Module
