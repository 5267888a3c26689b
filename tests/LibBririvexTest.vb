Imports System.IO
Imports LibBririvex

''' <summary>
''' Hosted controls open no dialogs, but the thread stays STA like the other WinForms fixtures.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class LibBririvexTest

    Private Ospite As Form

    <SetUp>
    Public Sub Apri()
        ' A control's Visible reads false while its parent is hidden, so the host must be shown
        ' for the visibility checks below to mean anything.
        Ospite = New Form() With {.Width = 900, .Height = 700}
        Ospite.Show()
    End Sub

    <TearDown>
    Public Sub Chiudi()
        Ospite.Close()
    End Sub

    Private Function Ospita(Of T As {Control, New})() As T
        ' The New constraint lets any control with a parameterless constructor be created and
        ' placed on the shown host.
        Dim Controllo As New T()
        Ospite.Controls.Add(Controllo)
        Return Controllo
    End Function

    Private Shared Function Parte(Of T)(ByVal Controllo As Control, ByVal Nome As String) As T
        ' A name that exists but holds another type fails here with an invalid cast rather than
        ' later in the assertion.
        Return DirectCast(Membro(Controllo, Nome), T)
    End Function

    Private Shared Function CreaWav(ByVal Millisecondi As Integer) As String
        Dim NomeFile As String = Path.Combine(Path.GetTempPath(), "suono" & Millisecondi & ".wav")
        ' At 8000 one-byte samples per second, 200 ms gives 1600 data bytes and 400 ms gives 3200.
        Dim Campioni As Integer = 8000 * Millisecondi \ 1000
        Using w As New BinaryWriter(File.Create(NomeFile))
            ' The RIFF size counts the 36 header bytes after it plus the data; chars are written
            ' as single bytes, ints as four little-endian bytes.
            w.Write("RIFF".ToCharArray()) : w.Write(36 + Campioni) : w.Write("WAVEfmt ".ToCharArray())
            ' The format chunk: 16 bytes long, PCM (1), mono, 8000 Hz, 8000 bytes per second, one
            ' byte per block, 8 bits per sample.
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            ' The data is all zero bytes; only the length matters to the tests.
            w.Write("data".ToCharArray()) : w.Write(Campioni) : w.Write(New Byte(Campioni - 1) {})
        End Using
        Return NomeFile
    End Function

    <Test>
    Public Sub ContatoreOrizzontaleContaEAzzera()
        Dim c = Ospita(Of ctrlEsattiErratiOrizzontale)()
        c.Esatto() : c.Esatto() : c.Errato()
        Assert.That(Parte(Of Label)(c, "EtichettaEsatti").Text, [Is].EqualTo("Esatti 2"))
        Assert.That(Parte(Of Label)(c, "EtichettaErrati").Text, [Is].EqualTo("Errati 1"))
        ' Only the image for the latest answer is shown: after a wrong one, the "no" image.
        Assert.That(Parte(Of PictureBox)(c, "ImgNo").Visible And Not Parte(Of PictureBox)(c, "ImgSi").Visible)
        c.Esatto()
        Assert.That(Parte(Of PictureBox)(c, "ImgSi").Visible And Not Parte(Of PictureBox)(c, "ImgNo").Visible)
        c.StringaEsatti = "Giusti"
        ' The new prefix appears only once Azzera rewrites the label, which also zeroes both
        ' counts and hides both images.
        c.Azzera()
        Assert.That(Parte(Of Label)(c, "EtichettaEsatti").Text, [Is].EqualTo("Giusti 0"))
        Assert.That(c.QuantiErrati, [Is].EqualTo(0))
        Assert.That(Parte(Of PictureBox)(c, "ImgSi").Visible Or Parte(Of PictureBox)(c, "ImgNo").Visible, [Is].False)
    End Sub

    <Test>
    Public Sub ContatoreOrizzontaleImmaginiEtichette()
        Dim c = Ospita(Of ctrlEsattiErratiOrizzontale)()
        Dim Immagine As String = Path.Combine(Path.GetTempPath(), "faccia.png")
        Using b As New Bitmap(7, 9)
            b.Save(Immagine)
        End Using
        Dim PrimaNo As Image = Parte(Of PictureBox)(c, "ImgNo").Image
        ' The second path does not exist; the expected result is that the "no" image keeps the one
        ' it had.
        c.ImpostaImmagini(Immagine, "non-esiste.png")
        Assert.That(Parte(Of PictureBox)(c, "ImgSi").Image.Size, [Is].EqualTo(New Size(7, 9)))
        Assert.That(Parte(Of PictureBox)(c, "ImgNo").Image, [Is].SameAs(PrimaNo))
        c.ColoreEtichette = Color.Red
        c.DimensioneFont = 14
        Assert.That(Parte(Of Label)(c, "EtichettaErrati").ForeColor, [Is].EqualTo(Color.Red))
        Assert.That(Parte(Of Label)(c, "EtichettaEsatti").Font.Size, [Is].EqualTo(14))
    End Sub

    <Test>
    Public Sub ContatoreVerticaleImmaginiIncorporate()
        Dim c = Ospita(Of ctrlEsattiErratiVerticale)()
        Dim Prima As Image = Parte(Of PictureBox)(c, "ImgSi").Image
        ' Setting the type to 1 swaps in another built-in pair, so "ImgSi" gets a different image
        ' object.
        c.TipoImmagini = 1
        Assert.That(Parte(Of PictureBox)(c, "ImgSi").Image, [Is].Not.Null.And.Not.SameAs(Prima))
        Assert.That(Parte(Of PictureBox)(c, "ImgNo").Image, [Is].Not.Null)
        c.Errato()
        Assert.That(Parte(Of Label)(c, "EtichettaErrati").Text, [Is].EqualTo("Errati 1"))
    End Sub

    <Test>
    Public Sub RinforzoSuonoScelto()
        Dim c = Ospita(Of ctrlImpostaRinforzo)()
        Dim Wav As String = CreaWav(200)
        c.NomeSuonoSi = Wav
        ' Clicking the picture box plays the sound but must leave the chosen name and its label
        ' unchanged.
        Chiama(c, "PictureBoxSuonoSi_Click", c, EventArgs.Empty)
        Assert.That(c.NomeSuonoSi, [Is].EqualTo(Wav))
        Assert.That(Parte(Of Label)(c, "LabelSuonoSi").Text, [Is].EqualTo(Wav))
        ' A path to no file is rejected: both the name and its label come back empty.
        c.NomeSuonoNo = "/non/esiste.wav"
        Assert.That(c.NomeSuonoNo, [Is].EqualTo(""))
        Assert.That(Parte(Of Label)(c, "LabelSuonoNo").Text, [Is].EqualTo(""))
    End Sub

    <Test>
    Public Sub RinforzoSuoniDisattivati()
        Dim c = Ospita(Of ctrlImpostaRinforzo)()
        Dim Suono As String() = {"LabelSuonoSi", "LabelSuonoNo", "PictureBoxSuonoSi", "PictureBoxSuonoNo"}
        c.SuoniAttivi = False
        ' Turning sounds off hides the four sound controls but keeps the reward image
        ' "PictureBoxSi".
        Assert.That(Suono.Any(Function(n) Parte(Of Control)(c, n).Visible), [Is].False)
        Assert.That(Parte(Of Control)(c, "PictureBoxSi").Visible)
        c.SuoniAttivi = True
        Assert.That(Suono.All(Function(n) Parte(Of Control)(c, n).Visible))
    End Sub

    <Test>
    Public Sub SuonoAttendeLaDurata()
        Dim s As New clsSuoni(CreaWav(400))
        Dim Orologio As Stopwatch = Stopwatch.StartNew()
        ' PlaySync must block for at least the 400 ms the generated file lasts.
        s.PlaySync()
        Assert.That(Orologio.ElapsedMilliseconds, [Is].GreaterThanOrEqualTo(400))
        ' An empty file name is expected to make Play throw ArgumentException.
        Assert.Throws(Of ArgumentException)(Sub() Call New clsSuoni("").Play())
    End Sub

    <Test>
    Public Sub ScansioneSecondoIlTipoDiInput()
        Dim c = Ospita(Of ctrlImpostaScansione)()
        c.TipoInput = ctrlImpostaScansione.EnumTipoInput.ScansioneAutomatica
        Assert.That(Parte(Of Label)(c, "LabelScansione").Visible And Parte(Of Control)(c, "HScrollBarScansione").Visible)
        c.IntervalloScansione = 4
        ' The test expects an interval setting of 4 to be shown as 1000 ms.
        Assert.That(Parte(Of Label)(c, "LabelScansione").Text, [Is].EqualTo("Tempo scansione 1000 ms"))
        ' Ticking the radio button alone must update TipoInput and hide the scanning label and
        ' scroll bar.
        Parte(Of RadioButton)(c, "RadioButtonTastiera").Checked = True
        Assert.That(c.TipoInput, [Is].EqualTo(ctrlImpostaScansione.EnumTipoInput.Tastiera))
        Assert.That(Parte(Of Label)(c, "LabelScansione").Visible Or Parte(Of Control)(c, "HScrollBarScansione").Visible, [Is].False)
        c.VisualizzaControlloPerClic = True
        c.UtilizzaClic = True
        Assert.That(Parte(Of CheckBox)(c, "CheckBoxUtilizzaClic").Visible And Parte(Of CheckBox)(c, "CheckBoxUtilizzaClic").Checked)
    End Sub

    <Test>
    Public Sub CatturaNumeraLeImmagini()
        Dim Cartella As String = clsGestioneCartelle.NomeCartellaFileTemporanei
        ' Old captures are deleted so the numbering starts again at "Rad001.png".
        Cancella(Cartella, "Rad*.png")
        Dim c = Ospita(Of ctrlCatturaSchermo)()
        ' DoEvents lets the new control paint before it is captured.
        Application.DoEvents()
        c.CatturaImmagine("Rad", 205)
        c.ColoriTrasparenti1 = c.BackColor
        c.CatturaImmagine("Rad", 100, 1)
        Assert.That(clsGestioneCartelle.RadicePerReport, [Is].EqualTo("Rad"))
        Using Prima As Bitmap = New Bitmap(Cartella & "Rad001.png"), Seconda As New Bitmap(Cartella & "Rad002.png")
            ' The first capture is 205 high and its width keeps the control's shape, rounded by
            ' CInt: a 150x100 control would give 308x205.
            Assert.That(Prima.Size, [Is].EqualTo(New Size(CInt(c.Width * 205 / c.Height), 205)))
            Assert.That(Prima.GetPixel(120, 100).ToArgb(), [Is].EqualTo(c.BackColor.ToArgb()))
            Assert.That(Seconda.Height, [Is].EqualTo(100))
            ' The background colour was made transparent before the second capture, so its middle
            ' pixel must have alpha 0.
            Assert.That(Seconda.GetPixel(60, 50).A, [Is].EqualTo(0))
        End Using
    End Sub

End Class
