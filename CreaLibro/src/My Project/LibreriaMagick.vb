Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Under Mono, Magick.NET's native library, which carries its own GLib, cairo and fontconfig, is
''' loaded with RTLD_DEEPBIND before Magick.NET asks for it: it then keeps to its own copies, and
''' the system's ones that the drawing library uses stay apart. Windows needs none of this.
''' </summary>
Public Module LibreriaMagick

    Private Const RTLD_NOW As Integer = 2
    Private Const RTLD_DEEPBIND As Integer = 8

    <DllImport("libdl.so.2")>
    Private Function dlopen(ByVal NomeFile As String, ByVal Modo As Integer) As IntPtr
    End Function

    Public Sub Carica()
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Exit Sub
        Dim Architettura As String = If(RuntimeInformation.ProcessArchitecture = Architecture.Arm64, "arm64", "x64")
        Dim Cartella As String = Path.GetDirectoryName(GetType(ImageMagick.MagickNET).Assembly.Location)
        dlopen(Path.Combine(Cartella, "libMagick.Native-Q8-" & Architettura & ".dll.so"), RTLD_NOW Or RTLD_DEEPBIND)
    End Sub

End Module
