Imports System.ComponentModel
Imports System.IO
Imports LibBririvex

''' <summary>
''' The office-suite reports, on the suite's stand-in (stubs/OfficeSuite): what the classes wrote
''' is read back from the stand-in's text form.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class OfficeTest

    ''' <summary>
    ''' Day, month and year unpadded and joined by underscores, the same prefix the report file
    ''' names use.
    ''' </summary>
    Private Shared ReadOnly Oggi As String = Today.Day & "_" & Today.Month & "_" & Today.Year

    Private Shared Function Desktop() As Object
        ' Each call creates a ServiceManager by its COM ProgID through late binding and asks it
        ' for the Desktop, whose current component is the document the report classes last opened
        ' or created.
        Return CreateObject("com.sun.star.ServiceManager").createInstance("com.sun.star.frame.Desktop")
    End Function

    ''' <summary>
    ''' The current document of the suite in the stand-in's text form.
    ''' </summary>
    Private Shared Function Contenuto() As String()
        Dim NomeFile As String = Path.GetTempFileName()
        ' storeToURL writes a copy to the temp file without changing the document's own location,
        ' so the report can be read back again later in the same test.
        Desktop().getCurrentComponent().storeToURL(clsOO_Testo.ConvertToUrl(NomeFile), clsOO_Testo.m_NessunParametro())
        Return File.ReadAllLines(NomeFile)
    End Function

    ''' <summary>
    ''' Process.Start hands the saved file to the desktop, which throws under Mono once it is written.
    ''' </summary>
    Private Shared Sub Salva(ByVal Salvataggio As Action)
        Try
            ' Only Win32Exception is swallowed; any other failure while saving still fails the
            ' test.
            Salvataggio()
        Catch ex As Win32Exception
        End Try
    End Sub

    Private Shared Function CreaImmagine(ByVal NomeFile As String, ByVal Larghezza As Integer, ByVal Altezza As Integer) As String
        Using b As New Bitmap(Larghezza, Altezza)
            b.Save(NomeFile)
        End Using
        Return NomeFile
    End Function

    Private Shared Sub NuovoDocumento()
        ' Every test calls these three in this order before writing, so a suite that is missing
        ' fails at once with a clear assertion.
        Assert.That(clsOO_Testo.ControllaPresenzaOpenOffice())
        Assert.That(clsOO_Testo.CreaNuovoDocumento())
        clsOO_Testo.Crea_OggCursoreTesto()
    End Sub

    <Test>
    Public Sub RapportoSalvatoComeOdt()
        ' Reports already saved today are deleted so the numbering starts at "-1".
        Cancella(clsGestioneCartelle.NomeCartellaProgramma, Oggi & "-*.odt")
        Dim Immagine As String = CreaImmagine(Path.Combine(Path.GetTempPath(), "disegno.png"), 40, 20)
        Dim Rapporto As New clsOO_Testo()
        NuovoDocumento()
        clsOO_Testo.InserisciData()
        clsOO_Testo.InserisciTitolo("Verifica")
        clsOO_Testo.InserisciTitoletto("Esercizi")
        clsOO_Testo.ScriviTesto("Testo semplice")
        clsOO_Testo.ScriviTestoGrassetto("In grassetto")
        clsOO_Testo.ScriviStringaCentraleRossa("Prima ", "ROSSA", " dopo")
        clsOO_Testo.ScriviTestoSenzaACapo("Senza a capo")
        Rapporto.InserisciImmagine(Immagine, 2000, 1000)
        clsOO_Testo.InserisciTabella(2, 2)
        ' Spaces are dropped and each digit is coloured by its place counting from the units: in
        ' 1234 the 4 is #0303CC, the 3 #FF0000, the 2 #33CC00 and the 1 #FFFF00; "56" gets the
        ' last two.
        Rapporto.ScriviNumeroColoratoInTabella(1, 1, " 1234 ")
        Rapporto.ScriviNumeroColoratoInTabella(2, 1, "56")
        clsOO_Testo.InserisciTestoNellaCella(1, 2, "cella")
        ' Only the width, 8000, is given; the height 4000 follows from the 40x20 image's 2:1
        ' shape.
        clsOO_Testo.InserisciImmagineTabella(2, 2, Immagine, 8000)
        Salva(AddressOf clsOO_Testo.SalvaDocumento)

        Dim Testo As String() = File.ReadAllLines(clsGestioneCartelle.NomeCartellaProgramma & Oggi & "-1.odt")
        ' Text written without a line break shares its paragraph with the image inserted next;
        ' each "T:" line after the table header holds one cell per column.
        Assert.That(Testo, [Is].EqualTo({
            "OFFICE-STANDIN writer",
            "pagina: verticale Height=29700 IsLandscape=False Width=21000",
            "P: " & Today.Day & "/" & Today.Month & "/" & Today.Year,
            "P: **[#BBBBBB]Verifica[/]**",
            "P: **Esercizi**",
            "P: Testo semplice",
            "P: **In grassetto**",
            "P: Prima [#FF0000]ROSSA[/] dopo",
            "P: Senza a capo[immagine " & Immagine & " 2000x1000]",
            "T: tabella 2x2",
            "T: [#FFFF00]1[/][#33CC00]2[/][#FF0000]3[/][#0303CC]4[/] | [#FF0000]5[/][#0303CC]6[/]",
            "T: cella | [immagine " & Immagine & " 8000x4000] "}))

        NuovoDocumento()
        Salva(AddressOf clsOO_Testo.SalvaDocumento)
        ' Saving again on the same day takes the next free number.
        Assert.That(File.Exists(clsGestioneCartelle.NomeCartellaProgramma & Oggi & "-2.odt"), "il secondo rapporto prende il primo nome libero")
    End Sub

    <Test>
    Public Sub CifreColorateDelNumeroInLettere()
        Dim Rapporto As New clsOO_Testo()
        NuovoDocumento()
        clsOO_Testo.InserisciTabella(3, 2)
        ' The first index is the column, the second the row; the later two-period write to (1,1)
        ' replaces this one, so "DUEMILA" never appears.
        Rapporto.ScriviNumeroQuattroCifreInTabella(1, 1, "DUEMILA TRECENTO", "DUEMILA", "TRECENTO", "", "")
        Rapporto.ScriviNumeroQuattroCifreInTabella(2, 1, "DICIASSETTE", "", "", "DICIA", "SSETTE")
        ' Colours follow the argument order, the fourth part red and the fifth blue, while the
        ' parts stay in the order the word has them: "TRE" blue, then "DICI" red.
        Rapporto.ScriviNumeroQuattroCifreInTabella(3, 1, "TREDICI", "", "", "DICI", "TRE")
        Rapporto.ScriviNumeroDuePeriodiInTabella(1, 1, "ABCDEF", "AB", "EF")
        ' The colour is given as an OLE colour number, red being 255.
        Rapporto.InserisciTestoColoratoNellaCella(1, 2, "rosso", CStr(ColorTranslator.ToOle(Color.Red)))
        ' Skip(3) passes over the header, page and table lines, leaving one line per row.
        Assert.That(Contenuto().Skip(3), [Is].EqualTo({
            "T: [#FFA500]AB[/]CD[#FF0000]EF[/] | [#FF0000]DICIA[/][#0303CC]SSETTE[/] | [#0303CC]TRE[/][#FF0000]DICI[/]",
            "T: [#FF0000]rosso[/] |  | "}))
    End Sub

    <Test>
    Public Sub RapportoDelleCattureSuDueColonne()
        Dim Cartella As String = clsGestioneCartelle.NomeCartellaFileTemporanei
        Cancella(Cartella, "Cap*.png")
        For n As Integer = 1 To 3
            ' Three blank 100x50 captures, "Cap001.png" to "Cap003.png", in the temp folder the
            ' report reads.
            CreaImmagine(Cartella & "Cap00" & n & ".png", 100, 50)
        Next
        ' The report takes its images from the files whose names start with this root.
        clsGestioneCartelle.RadicePerReport = "Cap"
        NuovoDocumento()
        clsOO_Testo.CreaReportImmaginiTabellaDueColonne()
        Dim Testo As String() = Contenuto()
        ' The captures go in the order the file system lists them, each in a cell after the
        ' cell's " ".
        Dim Immagini As Func(Of String, String) = Function(r) String.Join(",", Text.RegularExpressions.Regex.Matches(r, "Cap00(\d)\.png (\d+x\d+)\] ").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value & "=" & m.Groups(2).Value).OrderBy(Function(x) x))
        Dim Tabella As String() = Contenuto().Where(Function(r) r.StartsWith("T: ")).ToArray()
        Assert.That(Tabella.Length, [Is].EqualTo(3))
        Assert.That(Tabella(0), [Is].EqualTo("T: tabella 2x2"))
        ' Three images fill three of the four cells of the two-column table, each 8000 wide and
        ' 4000 high.
        Assert.That(Immagini(Tabella(1) & Tabella(2)), [Is].EqualTo("1=8000x4000,2=8000x4000,3=8000x4000"))
        Assert.That(Tabella(2), Does.EndWith(" | "), "the second row keeps one free cell")

        NuovoDocumento()
        ' The first caption is left out; the others go one per image, in a row below the images,
        ' and the images are 5000 wide.
        clsOO_Testo.CreaReportCompletoImmaginTestoTreColonne({"", "uno", "due", "tre"})
        Tabella = Contenuto().Where(Function(r) r.StartsWith("T: ")).ToArray()
        Assert.That(Tabella(0), [Is].EqualTo("T: tabella 4x3"), "rows: (3 \ 3 + 1) * 2")
        Assert.That(Immagini(Tabella(1)), [Is].EqualTo("1=5000x2500,2=5000x2500,3=5000x2500"))
        Assert.That(Tabella.Skip(2), [Is].EqualTo({"T: uno | due | tre", "T:  |  | ", "T:  |  | "}))
    End Sub

    <Test>
    Public Sub RapportoPdfColNomeDellAlunno()
        Cancella(clsGestioneCartelle.NomeCartellaProgramma, "*-" & Oggi & "-*.pdf")
        NuovoDocumento()
        clsOO_Testo.ScriviTesto("Risposte")
        ' The name dialog is answered by typing into its first text box; the name starts the file
        ' name and is written above the document's text.
        Rispondi(Sub(d) DirectCast(d, Form).Controls.OfType(Of TextBox)().First().Text = "Mario")
        Salva(AddressOf clsOO_Testo.SalvaPDF)
        Dim Testo As String() = File.ReadAllLines(clsGestioneCartelle.NomeCartellaProgramma & "Mario-" & Oggi & "-1.pdf")
        Assert.That(Testo(1), [Is].EqualTo("filtro: writer_pdf_Export"))
        Assert.That(Testo.Skip(3), [Is].EqualTo({"P: Mario", "P: Risposte"}))

        ' An empty name leaves the file name starting with "-"; the document still holds the
        ' "Mario" line added by the first save.
        Rispondi(Sub(d) DirectCast(d, Form).Controls.OfType(Of TextBox)().First().Text = "")
        Salva(AddressOf clsOO_Testo.SalvaPDF)
        Assert.That(File.ReadAllLines(clsGestioneCartelle.NomeCartellaProgramma & "-" & Oggi & "-1.pdf").Skip(3), [Is].EqualTo({"P: Mario", "P: Risposte"}))
    End Sub

    <Test>
    Public Sub SostituisceInserisceEImpagina()
        Dim Altro As String = Path.Combine(Path.GetTempPath(), "altro.odt")
        NuovoDocumento()
        clsOO_Testo.ScriviTesto("Inserito")
        ' The saved copy is the document inserted further down.
        Desktop().getCurrentComponent().storeToURL(clsOO_Testo.ConvertToUrl(Altro), clsOO_Testo.m_NessunParametro())

        Dim Rapporto As New clsOO_Testo()
        clsOO_Testo.ApriDocumentoNascosto(Altro)
        clsOO_Testo.Crea_OggCursoreTesto()
        clsOO_Testo.CursoreInFondo()
        ' The cursor was moved to the end, so the sentence follows the text already in the opened
        ' file; Rimpiazza then changes every "gatto".
        clsOO_Testo.ScriviTesto("Il gatto e il gatto")
        Rapporto.Rimpiazza("gatto", "cane")
        ' The other document, the table and the line break go where the view cursor stands.
        Rapporto.InserisciDocumento(Altro)
        clsOO_Testo.InserisciTabella(1, 1)
        Rapporto.InserisciLinea()
        clsOO_Testo.DocumentoOrizzontale()
        clsOO_Testo.DimensionaAutomaticamenteColonne()
        ' Landscape swaps the page's height and width; the automatic column sizing shows up as
        ' OptimalColumnWidth on the table.
        Assert.That(Contenuto(), [Is].EqualTo({
            "OFFICE-STANDIN writer",
            "pagina: orizzontale Height=21000 IsLandscape=True Width=29700",
            "T: tabella 1x1 OptimalColumnWidth=True", "T: ",
            "P: ↵Inserito", "P: Inserito", "P: Il cane e il cane"}))
        ' The hidden document opened here is closed.
        clsOO_Testo.ChiudiDocumento()
    End Sub

    <Test>
    Public Sub StampaLaGrigliaNelFoglio()
        Dim Ospite As New Form()
        ' With no new-row line, the grid holds just the two rows added below.
        Dim Griglia As New DataGridView() With {.AllowUserToAddRows = False}
        Ospite.Controls.Add(Griglia)
        Griglia.Columns.Add("Nome", "Nome")
        Griglia.Columns.Add("Codice", "Codice")
        Griglia.Columns.Add("Voto", "Voto")
        Griglia.Columns(0).Width = 200
        Griglia.Columns(1).Width = 100
        Griglia.Columns(2).Width = 400
        ' Column B is hidden, so only A (200) and C (400) share the printed width, in the ratio
        ' 1:2.
        Griglia.Columns(1).Visible = False
        Griglia.Rows.Add("Anna", "x1", 8)
        Griglia.Rows.Add("Luca", "x2", Nothing)
        Ospite.Show()
        NuovoDocumento()
        ClsOO_Calcolo.CreaDocumentoNascosto()
        ' A hidden spreadsheet made after the text document becomes the current component.
        Assert.That(Contenuto()(0), [Is].EqualTo("OFFICE-STANDIN calc"), "il foglio nascosto prende il posto del documento di testo")

        ClsOO_Calcolo.StampaGriglia(Griglia, "Classe 3A")
        Dim Foglio As String() = Contenuto()
        ' Printing a second time, with no rows, checks the empty case on the same sheet.
        Griglia.Rows.Clear()
        ClsOO_Calcolo.StampaGriglia(Griglia, "Vuota")
        Dim FoglioVuoto As String() = Contenuto()
        Ospite.Close()

        Assert.That(Foglio(0), [Is].EqualTo("OFFICE-STANDIN calc"))
        Assert.That(Foglio(1), Does.StartWith("pagina: orizzontale").And.Contain("Height=14800").And.Contain("Width=21000").And.Contain("TopMargin=700"))
        ' The hidden column's width is left out of the page's share.
        Assert.That(Foglio, Has.Member("colonna A: Width=6666").And.Member("colonna B: IsVisible=False").And.Member("colonna C: Width=13333"))
        Assert.That(Foglio.Single(Function(r) r.StartsWith("intervallo A1:C1: unito")), Does.Contain("LeftBorder={Color=0 OuterLineWidth=10}"))
        Assert.That(Foglio.Single(Function(r) r.StartsWith("A1 = ")), Does.StartWith("A1 = ""Classe 3A""").And.Contain("CharWeight=150"))
        ' Values start at index 5, after "A3 = ", so searching for a quote from index 6 finds the
        ' closing one; the headers are on row 3, the data from row 4, and Luca's empty mark comes
        ' out as an empty string.
        Assert.That(Foglio.Where(Function(r) r Like "[A-C][3-5] = *").Select(Function(r) r.Substring(0, r.IndexOf("""", 6) + 1)),
                    [Is].EqualTo({"A3 = ""Nome""", "C3 = ""Voto""", "A4 = ""Anna""", "C4 = ""8""", "A5 = ""Luca""", "C5 = """""}))
        ' Without data rows only the title in A1 and the visible headers in A3 and C3 are written.
        Assert.That(FoglioVuoto.Where(Function(r) r Like "[A-C]# = *").Select(Function(r) r.Substring(0, 2)), [Is].EqualTo({"A1", "A3", "C3"}), "a grid with no rows prints its title and headers")
    End Sub

End Class
