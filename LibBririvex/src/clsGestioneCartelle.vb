Imports System.IO

''' <summary>
''' The folders the library writes to and reads from. Each folder name ends with a separator, so
''' callers append a file name to it directly.
''' </summary>
Public Class clsGestioneCartelle

    ''' <summary>
    ''' The root of the capture file names (Rad001.png ...), set by CatturaImmagine and read by
    ''' the image reports.
    ''' </summary>
    Public Shared RadicePerReport As String = ""

    ''' <summary>
    ''' Where the captures are saved and read back; created when it does not exist.
    ''' </summary>
    Public Shared ReadOnly Property NomeCartellaFileTemporanei() As String
        Get
            Dim Cartella As String = Path.Combine(Path.GetTempPath(), "LibBririvex") & Path.DirectorySeparatorChar
            Directory.CreateDirectory(Cartella)
            Return Cartella
        End Get
    End Property

    ''' <summary>
    ''' The folder of the program that uses the library, where the reports are saved.
    ''' </summary>
    Public Shared ReadOnly Property NomeCartellaProgramma() As String
        Get
            Return My.Application.Info.DirectoryPath & Path.DirectorySeparatorChar
        End Get
    End Property

End Class
