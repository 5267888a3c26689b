Imports System.IO
Imports ImageMagick
Imports CreaLibro

''' <summary>
''' NUnit runs this fixture's one-time setup once, before the test fixtures under it, so every
''' FormFlipBook below is built after that start-up step.
''' </summary>
<SetUpFixture>
Public Class AvvioProgramma
    ''' <summary>
    ''' What CreaLibro's start does before its window opens (My Project/Application.Designer.vb).
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Avvia()
        LibreriaMagick.Carica()
    End Sub
End Class

''' <summary>
''' WinForms common dialogs and message boxes need a single-threaded apartment, so every test here
''' runs on an STA thread.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class CreaLibroTest

    ''' <summary>
    ''' A new window and a new output folder are made for each test, so books numbered by earlier
    ''' tests never leak into the next one.
    ''' </summary>
    Private Finestra As FormFlipBook
    Private Destinazione As String

    <SetUp>
    Public Sub Apri()
        Finestra = New FormFlipBook()
        ' Showing the form gives it a live handle, so the click handlers and the modal dialogs
        ' they open run as they would for a user.
        Finestra.Show()
        ' Format "N" gives 32 hex digits with no dashes, so each run gets a folder of its own
        ' under the temp path.
        Destinazione = Path.Combine(Path.GetTempPath(), "CreaLibroTest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Destinazione)
    End Sub

    <TearDown>
    Public Sub Chiudi()
        ' The window is closed before the recursive delete, which removes every book a test wrote
        ' into the folder.
        Finestra.Close()
        Directory.Delete(Destinazione, True)
    End Sub

    Private Function Testo(ByVal Nome As String) As String
        ' Membro walks up the base types, so the control is found by its field or property name
        ' even though the form keeps it private.
        Return DirectCast(Membro(Finestra, Nome), Control).Text
    End Function

    Private Sub Clic(ByVal Nome As String, Optional ByVal Risposta As Action(Of Object) = Nothing)
        ' The timer must be armed before the handler runs, because the handler blocks inside the
        ' modal dialog; the tick fires from that dialog's message loop and answers it.
        If Risposta IsNot Nothing Then Rispondi(Risposta)
        ' The handler is called by name with the form as sender, as a designer-wired click would
        ' be: "ButtonAvvia" becomes ButtonAvvia_Click.
        Chiama(Finestra, Nome & "_Click", Finestra, EventArgs.Empty)
    End Sub

    Private Function CreaPdf(ByVal Pagine As Integer) As String
        Dim NomeFile As String = Path.Combine(Destinazione, Pagine & "pagine.pdf")
        Using Immagini As New MagickImageCollection()
            For n As Integer = 1 To Pagine
                ' Each page is a 200x280 image whose red channel is 60 times its number (page 3
                ' gives 180), so pages differ; from page 5 on, 300 no longer fits CByte and the
                ' conversion throws.
                Immagini.Add(New MagickImage(New MagickColor(CByte(60 * n), 100, 200), 200, 280))
            Next
            ' Writing the collection as PDF puts all the images into one file, one page each,
            ' named like "3pagine.pdf".
            Immagini.Write(NomeFile, MagickFormat.Pdf)
        End Using
        Return NomeFile
    End Function

    Private Sub ScegliPdfECartella(ByVal Pagine As Integer)
        Dim Pdf As String = CreaPdf(Pagine)
        ' The PDF is chosen before the destination; d is late-bound, so FileName and SelectedPath
        ' are set on whatever dialog object Rispondi hands over.
        Clic("ButtonIndirizzoSorgente", Sub(d) d.FileName = Pdf)
        Clic("ButtonIndirizzoDestinazione", Sub(d) d.SelectedPath = Destinazione)
    End Sub

    <Test>
    Public Sub AvvioPreparaCartelleEFinestra()
        Dim Cartella As String = My.Application.Info.DirectoryPath
        Assert.That(Directory.Exists(Path.Combine(Cartella, "temp")) AndAlso Directory.Exists(Path.Combine(Cartella, "pag")))
        Assert.That(Finestra.Text, [Is].EqualTo("Realizza FlipBook in HTML5"))
        ' The window state is read from a fresh instance that has never been shown.
        Assert.That(New FormFlipBook().WindowState, [Is].EqualTo(FormWindowState.Maximized))
        Assert.That(Finestra.MainMenuStrip.Items(0).Text, [Is].EqualTo("Informazioni"))
    End Sub

    <Test>
    Public Sub AboutMostraNomeEVersione()
        Chiama(Finestra, "AboutToolStripMenuItem_Click", Finestra, EventArgs.Empty)
        ' The handler returns with the box still open, so it is taken as the newest entry in
        ' OpenForms and closed by hand.
        Dim Informazioni As Form = Application.OpenForms.Cast(Of Form)().Last()
        Assert.That(TestiDi(Informazioni), Does.Contain("CreaLibro").And.Contain("versione 2.5"))
        Informazioni.Close()
    End Sub

    <Test>
    Public Sub RealizzaIlLibro()
        ScegliPdfECartella(3)
        Assert.That(Testo("LabelInformazioni"), [Is].EqualTo("Il giornalino avrà 3 pagine."))
        ' Choosing the PDF already writes its pages as images into the program's "pag" folder; the
        ' third page shows all three were made.
        Assert.That(File.Exists(Path.Combine(My.Application.Info.DirectoryPath, "pag", "pag3.jpg")))
        ' The channels 0x12, 0x34 and 0x56 are expected back as "#123456" in the book's
        ' stylesheet.
        Clic("ButtonColore", Sub(d) d.Color = Color.FromArgb(&H12, &H34, &H56))
        Assert.That(DirectCast(Membro(Finestra, "ButtonAvvia"), Button).Enabled)

        Clic("ButtonAvvia")

        ' Books go into numbered subfolders of the destination; the first one made there is
        ' "libro1".
        Assert.That(Testo("LabelStoRealizzando"), [Is].EqualTo("Libro terminato"))
        Dim Libro As String = Path.Combine(Destinazione, "libro1")
        For n As Integer = 1 To 3
            ' Every page gets a small 460x650 image and a large 1025x1450 one, named by page
            ' number.
            Using Piccola As Image = Image.FromFile(Path.Combine(Libro, "pagine", n & ".jpg")), Grande As Image = Image.FromFile(Path.Combine(Libro, "pagine", n & "-large.jpg"))
                Assert.That(Piccola.Size, [Is].EqualTo(New Size(460, 650)))
                Assert.That(Grande.Size, [Is].EqualTo(New Size(1025, 1450)))
            End Using
        Next
        Assert.That(File.Exists(Path.Combine(Libro, "pagine", "preview.jpg")))
        Dim Html As String() = File.ReadAllLines(Path.Combine(Libro, "libro.html"))
        Assert.That(Html, Has.Member("pages: 3,"))
        Assert.That(Html, Has.Member(""), "senza musica la riga del segnaposto resta vuota")
        Assert.That(File.ReadAllLines(Path.Combine(Libro, "css", "libro.css")), Has.Member("background-color:#123456;"))
        Assert.That(File.Exists(Path.Combine(Libro, "js", "libro.js")) AndAlso File.Exists(Path.Combine(Libro, "img", "loader.gif")) AndAlso File.Exists(Path.Combine(Libro, "css", "jquery.ui.css")))
        ' With no song chosen, no music folder is made.
        Assert.That(Directory.Exists(Path.Combine(Libro, "musica")), [Is].False)
    End Sub

    <Test>
    Public Sub PdfCortoODannegiatoNonAbilitaIlLibro()
        ScegliPdfECartella(1)
        Assert.That(Testo("LabelInformazioni"), [Is].EqualTo("Il giornalino avrà 1 pagine."))
        ' A one-page PDF is still counted but does not enable the start button.
        Assert.That(DirectCast(Membro(Finestra, "ButtonAvvia"), Button).Enabled, [Is].False)

        Dim Rotto As String = Path.Combine(Destinazione, "rotto.pdf")
        File.WriteAllText(Rotto, "non sono un PDF")
        ' A text file with a .pdf name must be refused with a message, leaving the start button
        ' disabled.
        Clic("ButtonIndirizzoSorgente", Sub(d) d.FileName = Rotto)
        Assert.That(Testo("LabelInformazioni"), [Is].EqualTo("Non riesco a leggere il PDF - operazione interrotta"))
        Assert.That(DirectCast(Membro(Finestra, "ButtonAvvia"), Button).Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub SecondoLibroConMusica()
        ScegliPdfECartella(2)
        ' This first book takes "libro1", so the one made with music is the second, "libro2".
        Clic("ButtonAvvia")
        Dim Mp3 As String = Path.Combine(Destinazione, "canzone.mp3")
        ' Three bytes are enough here, since the test only checks that the file is copied and
        ' referenced from the page.
        File.WriteAllBytes(Mp3, New Byte() {1, 2, 3})
        Clic("ButtonMusica", Sub(d) d.FileName = Mp3)
        Clic("ButtonAvvia")

        Dim Libro2 As String = Path.Combine(Destinazione, "libro2")
        Assert.That(Testo("LabelStoRealizzando"), [Is].EqualTo("Libro terminato"))
        Assert.That(File.Exists(Path.Combine(Libro2, "musica", "canzone.mp3")))
        Assert.That(File.ReadAllText(Path.Combine(Libro2, "libro.html")), Does.Contain("<audio autoplay controls src=""musica/canzone.mp3"" >"))

        ' After the song is removed, the third book, "libro3", must come out without a music
        ' folder.
        Clic("ButtonEliminaMusica")
        Clic("ButtonAvvia")
        Assert.That(Directory.Exists(Path.Combine(Destinazione, "libro3", "musica")), [Is].False)
    End Sub

    <Test>
    Public Sub IndicazioniAvvianoIlLettoreVideo()
        Clic("CaratteristicheDelPDFToolStripMenuItem")
        Dim Lettore As Process = DirectCast(Membro(Finestra, "MioProcesso"), Process)
        Assert.That(Lettore.StartInfo.Arguments, Does.EndWith("02.mp4"""))
        ' ExitCode can be read only once the process has ended, so the handler is expected to wait
        ' for the player before returning.
        Assert.That(Lettore.ExitCode, [Is].EqualTo(0))
        Assert.That(Finestra.Visible)
    End Sub

    <Test>
    Public Sub LettoreMancanteMostraIlMessaggio()
        ' Closing the box answers it; the returned function then gives the title and texts the box
        ' showed.
        Dim Mostrato As Func(Of String) = Rispondi(Sub(d) d.Close())
        ' No player exists in the fresh temp folder, so the method has to report the missing file.
        Finestra.CaricaFileConParametriERimaniInAttesa(Destinazione & "/", "MP4Player.exe", "01.mp4")
        Assert.That(Mostrato(), Does.Contain("Non trovo il file " & Destinazione & "/MP4Player.exe"))
    End Sub

End Class
