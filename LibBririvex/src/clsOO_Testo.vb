' Drives the office suite's Writer through its UNO COM bridge to build reports. It starts the
' service manager and desktop, then creates or opens a document: visible, hidden, or as a copy of
' a template. It writes formatted text at a shared text cursor, lays out tables whose cells get
' images, captions or coloured text, and saves the result as ODT or exports it to PDF. Nearly all
' state sits in Shared fields, so every instance and every call works on one current document.
' Calls must come in order: create or open a document, bind the body text and cursor
' (Crea_OggCursoreTesto or CreaTemporaneoSuModello), write, and call InserisciTabella before any
' cell method; cell methods leave the shared cursor inside a cell rather than the body.
Option Explicit On
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
''' <summary>
''' Instance methods such as Rimpiazza or InserisciDocumento act on the same Shared document as the
''' Shared methods. Only the replace descriptor and the cell colouring cursor are kept per instance.
''' </summary>
Public Class clsOO_Testo
    ''' <summary>
    ''' Recreated with CreateObject by several methods, including every MakePropertyValue call.
    ''' ChiudiDocumento sets it to Nothing, after which CreateUnoService fails until one of those
    ''' methods runs again.
    ''' </summary>
    Private Shared m_OggServiceManager As Object
    ''' <summary>
    ''' Set by ControllaPresenzaOpenOffice, ApriDocumento, ApriDocumentoNascosto and
    ''' CreaDocumentoNascosto. CreaNuovoDocumento and CreaTemporaneoSuModello only read it, so one
    ''' of the former must have run first. ChiudiDocumento leaves it set.
    ''' </summary>
    Private Shared m_OggDesktop As Object
    ''' <summary>
    ''' The document every write targets; each open or create method overwrites it and
    ''' ChiudiDocumento clears it.
    ''' </summary>
    Private Shared m_OggDocumento As Object
    ''' <summary>
    ''' Body text of m_OggDocumento, or, after InserisciLinea, whichever text the shared cursor
    ''' belongs to.
    ''' </summary>
    Private Shared m_OggTesto As Object
    ''' <summary>
    ''' Insertion point for body writes. Character and paragraph properties set on it stay in effect
    ''' for later insertions, so a method that does not set a property inherits the value left by
    ''' the previous call. Cell methods replace it with a cursor inside a table cell.
    ''' </summary>
    Private Shared m_OggCursoreTesto As Object
    ''' <summary>
    ''' Replace descriptor, built afresh by each Rimpiazza call.
    ''' </summary>
    Private m_OggSostituzioneTesto As Object
    ''' <summary>
    ''' Second cursor: the view cursor in InserisciDocumento, and a cursor over a table cell's text
    ''' in the ScriviNumero methods, where it selects character ranges to colour.
    ''' </summary>
    Private m_OggCursoreVisibile As Object
    ''' <summary>
    ''' Table last created by InserisciTabella; every cell method addresses its cells by name, so
    ''' cells always go to the most recent table.
    ''' </summary>
    Private Shared m_OggTabella As Object
    ''' <summary>
    ''' Last cell touched by a cell method, overwritten on each call.
    ''' </summary>
    Private Shared m_OggCella As Object
    Public NomeFileSalvato As String = ""
    Public NomeAlunno As String = ""
    ''' <summary>
    ''' Returns True only when both the COM service manager and the desktop can be created, and
    ''' False on any exception, for example when the suite's COM class is not registered. On success
    ''' both stay in the shared fields for CreaNuovoDocumento.
    ''' </summary>
    Public Shared Function ControllaPresenzaOpenOffice() As Boolean
        Try
            m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")
            m_OggDesktop = CreateUnoService("com.sun.star.frame.Desktop")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function CreaNuovoDocumento() As Boolean
        Try
            ' Opens a new empty Writer document in a new frame ("_blank") with no load properties;
            ' if the desktop was never set, the late-bound call on Nothing throws and the method
            ' returns False.
            m_OggDocumento = m_OggDesktop.loadComponentFromURL("private:factory/swriter", "_blank", 0, m_NessunParametro)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Works like ApriDocumento but loads with Hidden=True, so no window appears. It has no Try, so
    ''' a bad path or a missing suite raises to the caller.
    ''' </summary>
    Public Shared Sub ApriDocumentoNascosto(ByVal NomeDocumento As String)
        Dim args(0) As Object
        ' MakePropertyValue builds the PropertyValue struct and as a side effect already creates a
        ' service manager, which the following assignment replaces with another one.
        args(0) = MakePropertyValue("Hidden", True)
        m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")
        m_OggDesktop = m_OggServiceManager.createInstance("com.sun.star.frame.Desktop")
        NomeDocumento = ConvertToUrl(NomeDocumento)
        m_OggDocumento = m_OggDesktop.loadComponentFromURL(NomeDocumento, "_blank", 0, args)
    End Sub
    ''' <summary>
    ''' Switches the "Standard" page style to landscape and sets its size explicitly; any failure,
    ''' such as no open document, is ignored and leaves the page unchanged.
    ''' </summary>
    Public Shared Sub DocumentoOrizzontale()
        Try
            Dim OggFamiglieStili As Object
            Dim OggStiliDiPagina As Object
            Dim OggStileDiPagina As Object
            OggFamiglieStili = m_OggDocumento.StyleFamilies
            OggStiliDiPagina = OggFamiglieStili.getByName("PageStyles")
            OggStileDiPagina = OggStiliDiPagina.getByName("Standard")
            OggStileDiPagina.IsLandscape = True
            ' Sizes are in hundredths of a millimetre, so 29700 x 21000 is 297 mm by 210 mm, the
            ' A4 sheet turned on its side.
            OggStileDiPagina.Width = 29700         'A4
            OggStileDiPagina.Height = 21000        'A4
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Loads an existing file visibly in a new frame, after turning the path into a file URL.
    ''' </summary>
    Public Shared Sub ApriDocumento(ByVal NomeDocumento As String)
        Try
            m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")
            m_OggDesktop = m_OggServiceManager.createInstance("com.sun.star.frame.Desktop")
            NomeDocumento = ConvertToUrl(NomeDocumento)
            m_OggDocumento = m_OggDesktop.loadComponentFromURL( _
            NomeDocumento, "_blank", 0, m_NessunParametro _
            )
        Catch ex As Exception
            ' No earlier document is left for the next calls to write into by mistake.
            m_OggDocumento = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Creates a hidden blank Writer document for building a report off screen. On failure the
    ''' exception is swallowed and m_OggDocumento keeps its previous value.
    ''' </summary>
    Public Shared Sub CreaDocumentoNascosto()
        Try
            Dim args(0) As Object
            args(0) = MakePropertyValue("Hidden", True)
            m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")
            m_OggDesktop = CreateUnoService("com.sun.star.frame.Desktop")
            m_OggDocumento = m_OggDesktop.loadComponentFromURL("private:factory/swriter", "_blank", 0, args)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The reference is copied first so close still has its target, and the shared fields are
    ''' cleared before closing, so they end up cleared even when close throws. The table, cell and
    ''' desktop fields are left as they are. With no open document the close call throws and is
    ''' ignored.
    ''' </summary>
    Public Shared Sub ChiudiDocumento()
        Try
            Dim DocumentoDaChiudere As Object = m_OggDocumento
            m_OggCursoreTesto = Nothing
            m_OggTesto = Nothing
            m_OggDocumento = Nothing
            m_OggServiceManager = Nothing
            DocumentoDaChiudere.close(True)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current document as a numbered .odt in the program folder, closes it and opens the
    ''' saved file with the application Windows associates with it.
    ''' </summary>
    Public Shared Sub SalvaDocumento()
        Dim IndiceSerie, TestoDataFile As String
        Dim NumeroFile As Integer
        ' Day, month and year are joined with "_" without zero padding, so single-digit days and
        ' months take one digit.
        TestoDataFile = Today.Day & "_" & Today.Month & "_" & Today.Year
        NumeroFile = 1
        IndiceSerie = clsGestioneCartelle.NomeCartellaProgramma & TestoDataFile & "-" & NumeroFile.ToString.Trim & ".odt"
        ' Counts up from 1 until the name is free: if the "-1" and "-2" files already exist for
        ' today, the document is stored as "-3".
        While (File.Exists(IndiceSerie))
            NumeroFile = NumeroFile + 1
            IndiceSerie = clsGestioneCartelle.NomeCartellaProgramma & TestoDataFile & "-" & NumeroFile.ToString.Trim & ".odt"
        End While
        ' No FilterName is passed, so the document is stored in its own default format; the path
        ' goes through ConvertToUrl as elsewhere.
        m_OggDocumento.storeToURL(ConvertToUrl(IndiceSerie), m_NessunParametro)
        m_OggDocumento.title = IndiceSerie
        ' The document is closed but m_OggDocumento still refers to it, so another document must
        ' be created or opened before any further write.
        m_OggDocumento.close(True)
        ' Process.Start on a file path opens it with its associated application.
        Process.Start(IndiceSerie)
    End Sub
    ''' <summary>
    ''' Asks for a name and writes it into the body through a newly created cursor. It then exports
    ''' the whole document to a numbered PDF in the program folder and opens that file; the document
    ''' itself stays open.
    ''' </summary>
    Public Shared Sub SalvaPDF()
        Dim NomeReport, TestoDataFile As String
        Dim NumeroFile As Integer
        NomeReport = ""
        ' InputBox returns an empty string when the user cancels, so the name step is skipped and
        ' the PDF name begins with "-".
        NomeReport = InputBox("Inserisci il tuo nome", "Stampa report esercizio", NomeReport)
        ' A blank name skips the heading, while the untrimmed name is still used in the file name.
        If (NomeReport.Trim <> "") Then
            m_OggTesto = m_OggDocumento.Text
            m_OggCursoreTesto = m_OggTesto.createTextCursor()
            m_OggCursoreTesto.setPropertyValue("CharColor", 0)                    'Coloro di nero il testo
            m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
            m_OggCursoreTesto.SetPropertyValue("CharHeight", 14)                  'DIMENSIONI 
            m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
            m_OggCursoreTesto.CharWeight = 100                                'Grassetto 100(No)  150(si)
            ' paraAdjust 2 is ParagraphAdjust BLOCK, justified text; 3, used elsewhere, is CENTER
            ' and 0 is LEFT.
            m_OggCursoreTesto.paraAdjust = 2
            m_OggTesto.insertString(m_OggCursoreTesto, NomeReport & vbCrLf, False)
        End If
        TestoDataFile = Today.Day & "_" & Today.Month & "_" & Today.Year
        NumeroFile = 1
        ' The name is folder + name + "-" + date + "-" + n + ".pdf", with n raised until no such
        ' file exists, as in SalvaDocumento.
        Dim IndiceSerie As String = clsGestioneCartelle.NomeCartellaProgramma & NomeReport & "-" & TestoDataFile & "-" & NumeroFile.ToString.Trim & ".pdf"
        While (File.Exists(IndiceSerie))
            NumeroFile = NumeroFile + 1
            IndiceSerie = clsGestioneCartelle.NomeCartellaProgramma & NomeReport & "-" & TestoDataFile & "-" & NumeroFile.ToString.Trim & ".pdf"
        End While
        Dim args(0) As Object
        ' storeToURL with the writer_pdf_Export filter writes a PDF copy without changing the file
        ' the document is bound to.
        args(0) = MakePropertyValue("FilterName", "writer_pdf_Export")
        m_OggDocumento.storeToURL(ConvertToUrl(IndiceSerie), args)
        Process.Start(IndiceSerie)
    End Sub
    ''' <summary>
    ''' Returns a zero-length Object array (upper bound -1 means no elements), passed wherever a UNO
    ''' call needs an empty property sequence.
    ''' </summary>
    Public Shared Function m_NessunParametro() As Object
        Dim args(-1) As Object
        Return args
    End Function
    ''' <summary>
    ''' Relies on m_OggServiceManager already being set; nothing here creates it.
    ''' </summary>
    Public Shared Function CreateUnoService(ByVal serviceName As String) As Object
        CreateUnoService = m_OggServiceManager.createInstance(serviceName)
    End Function
    Public Shared Function ConvertToUrl(ByVal strFile As String) As String
        strFile = Replace(strFile, "\", "/")
        strFile = Replace(strFile, ":", "|")
        strFile = Replace(strFile, " ", "%20")
        strFile = "file:///" & strFile
        ConvertToUrl = strFile
    End Function
    ''' <summary>
    ''' Builds a com.sun.star.beans.PropertyValue struct through the COM bridge's Bridge_GetStruct
    ''' and fills its Name and Value for use in a property array. Each call also creates a new
    ''' service manager and stores it in the shared field.
    ''' </summary>
    Public Shared Function MakePropertyValue(ByVal cName As Object, _
        ByVal uValue As Object) As Object
        Dim oDataOutput As Object
        m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")
        oDataOutput = m_OggServiceManager.Bridge_GetStruct( _
          "com.sun.star.beans.PropertyValue")
        oDataOutput.Name = cName
        oDataOutput.Value = uValue
        MakePropertyValue = oDataOutput
    End Function
    ''' <summary>
    ''' Parses hex text through Val's "&amp;H" prefix, so "FF0000" gives 16711680. The first attempt
    ''' appends the "&amp;" type character; if that throws, the text is tried again without it.
    ''' </summary>
    Private Function ConvertiEsadecimale(ByVal sHex As String) As Long
        Try
            ConvertiEsadecimale = Val("&H" & sHex & "&")
        Catch ex As Exception
            ConvertiEsadecimale = Val("&H" & sHex)
        End Try
    End Function
    Private Function ColoreConvertito(ByVal ColoreDaConvertire As Double) As String
        Dim StringaColore As String
        ' Hex rounds the Double to a whole number. Five zeros are prefixed and only the last six
        ' digits kept, so 255 becomes "0000FF" and a value above FFFFFF loses its high digits.
        StringaColore = Right("00000" & Hex(ColoreDaConvertire), 6)
        ' Swaps the first and third byte pairs of the hex text, e.g. 1193046 (hex 123456) becomes
        ' "563412". The text is padded to six digits first, so 255 (OLE red) gives "FF0000".
        ColoreConvertito = (Mid$(StringaColore, 5, 2) & Mid$(StringaColore, 3, 2) & Mid$(StringaColore, 1, 2))
    End Function
    ''' <summary>
    ''' Creates a TextGraphicObject from the current document and loads the image file into its
    ''' Graphic property. The object comes back unsized and not yet inserted, so callers set Width,
    ''' Height and AnchorType and insert it themselves.
    ''' </summary>
    Public Shared Function OggettoGraficoIncluso(ByVal IndirizzoImmagine As String) As Object
        OggettoGraficoIncluso = m_OggDocumento.createInstance("com.sun.star.text.TextGraphicObject")
        OggettoGraficoIncluso.setPropertyValue("Graphic", ImmagineDaIndirizzo(ConvertToUrl(IndirizzoImmagine)))
    End Function
    ''' <summary>
    ''' Loads the image through the GraphicProvider service from a URL property. Any failure,
    ''' including an unset service manager, returns Nothing instead of raising.
    ''' </summary>
    Public Shared Function ImmagineDaIndirizzo(ByVal IndirizzoImmagine As String) As Object
        Try
            Dim oGraphicProvider As Object
            Dim Parametro(0) As Object
            oGraphicProvider = CreateUnoService("com.sun.star.graphic.GraphicProvider")
            Parametro(0) = MakePropertyValue("URL", IndirizzoImmagine)
            ImmagineDaIndirizzo = oGraphicProvider.queryGraphic(Parametro)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Binds the shared text and cursor to the current document's body and gives the cursor the
    ''' default body style: black 11 pt Verdana, normal weight, justified. It must run after a
    ''' document exists and before the body-writing methods; CursoreInFondo can then move the cursor
    ''' to the end.
    ''' </summary>
    Public Shared Sub Crea_OggCursoreTesto()
        m_OggTesto = m_OggDocumento.Text
        m_OggCursoreTesto = m_OggTesto.createTextCursor()
        m_OggCursoreTesto.setPropertyValue("CharColor", 0)                    'Coloro di nero il testo
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 11)                  'DIMENSIONI                       
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 100                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 2
    End Sub
    Public Shared Sub CursoreInFondo()
        ' Collapses the cursor at the end of the text (False means nothing is selected), so later
        ' insertions append.
        m_OggCursoreTesto.gotoEnd(False)
    End Sub
    ''' <summary>
    ''' Recreates the cursor first, which resets its style and position, then writes day/month/year
    ''' without zero padding, followed by vbCrLf.
    ''' </summary>
    Public Shared Sub InserisciData()
        Crea_OggCursoreTesto()

        Dim stringadata As String
        stringadata = Today.Day & "/" & Today.Month & "/" & Today.Year & vbCrLf
        m_OggTesto.insertString(m_OggCursoreTesto, stringadata, False)
    End Sub
    ''' <summary>
    ''' Writes a grey (&amp;HBBBBBB), bold, shadowed, 15 pt heading followed by vbCrLf; these
    ''' properties stay on the cursor for the next insertion unless that method resets them.
    ''' </summary>
    Public Shared Sub InserisciTitolo(ByVal StringaTesto As String)
        StringaTesto = StringaTesto & vbCrLf
        m_OggCursoreTesto.setPropertyValue("CharColor", &HBBBBBB)
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 15)                  'DIMENSIONI                       
        m_OggCursoreTesto.CharWeight = 150                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", True)              'Ombreggiatura 
        m_OggCursoreTesto.paraAdjust = 3       'Allineamento a centro
        m_OggTesto.insertString(m_OggCursoreTesto, StringaTesto, False)
    End Sub
    ''' <summary>
    ''' Builds a one-column table with one row per PNG in the temporary folder whose name starts
    ''' with the report root, and puts each image in its own row at 16000 (160 mm) wide. The table
    ''' goes in at the shared cursor, so that cursor must already be bound.
    ''' </summary>
    Public Shared Sub CreaReportImmaginiTabellaUnaColonna()
        Dim NomeFileImmagine As String
        Dim MatriceImmagini() As String
        Dim Indice As Integer
        Dim NumeroImmagini As Integer
        NumeroImmagini = 0
        Dim NomeRadice As String
        NomeRadice = clsGestioneCartelle.RadicePerReport
        Try
            Dim dir As New IO.DirectoryInfo(clsGestioneCartelle.NomeCartellaFileTemporanei)
            ' If the folder cannot be read, the count stays 0 and the table is requested with no
            ' rows.
            NumeroImmagini = dir.GetFiles(NomeRadice & "*.png", IO.SearchOption.TopDirectoryOnly).Length
        Catch ex As Exception
        End Try
        InserisciTabella(1, NumeroImmagini)
        ' ReDim with the count gives indices 0 to N; slot 0 is never used and images fill from 1,
        ' matching the 1-based row numbers.
        ReDim MatriceImmagini(NumeroImmagini)
        Indice = 1
        For Each NomeFileImmagine In My.Computer.FileSystem.GetFiles(clsGestioneCartelle.NomeCartellaFileTemporanei, FileIO.SearchOption.SearchTopLevelOnly, NomeRadice & "*.png")
            ' The loop lists the same files as the count above, names starting with NomeRadice,
            ' so the array cannot overflow. Files come in the order the file system gives.
            If (InStr(NomeFileImmagine, NomeRadice) > 0) Then
                MatriceImmagini(Indice) = NomeFileImmagine
                Indice = Indice + 1
            End If
        Next
        ' Row Indice gets image Indice, so the cells run from A1 to AN.
        For Indice = 1 To NumeroImmagini
            InserisciImmagineTabella(1, Indice, MatriceImmagini(Indice), 16000)
        Next
    End Sub
    ''' <summary>
    ''' Places the images two per row, left to right and top to bottom (A1, B1, A2, B2 ...), 8000
    ''' (80 mm) wide. The table has N \ 2 + 1 rows, one more than needed when N is even: with 4
    ''' images the third row stays empty.
    ''' </summary>
    Public Shared Sub CreaReportImmaginiTabellaDueColonne()
        Dim NomeFileImmagine As String
        Dim MatriceImmagini() As String
        Dim Indice, IndiceImage As Integer
        Dim NumeroImmagini As Integer
        NumeroImmagini = 0
        Dim NomeRadice As String
        NomeRadice = clsGestioneCartelle.RadicePerReport
        Try
            Dim dir As New IO.DirectoryInfo(clsGestioneCartelle.NomeCartellaFileTemporanei)
            NumeroImmagini = dir.GetFiles(NomeRadice & "*.png", IO.SearchOption.TopDirectoryOnly).Length
        Catch ex As Exception
        End Try
        InserisciTabella(2, NumeroImmagini \ 2 + 1)
        ReDim MatriceImmagini(NumeroImmagini)
        Indice = 1
        For Each NomeFileImmagine In My.Computer.FileSystem.GetFiles(clsGestioneCartelle.NomeCartellaFileTemporanei, FileIO.SearchOption.SearchTopLevelOnly, NomeRadice & "*.png")
            If (InStr(NomeFileImmagine, NomeRadice) > 0) Then
                MatriceImmagini(Indice) = NomeFileImmagine
                Indice = Indice + 1
            End If
        Next
        IndiceImage = 1
        For Indice = 1 To NumeroImmagini \ 2 + 1
            ' Each cell has its own Try, so when the index runs past the last image the exception
            ' is swallowed and the cell stays empty. The index advances only on success, so an
            ' image that throws is tried again in the next cell. A missing file makes
            ' InserisciImmagineTabella return quietly; the index then moves on and the cell stays
            ' blank.
            Try
                InserisciImmagineTabella(1, Indice, MatriceImmagini(IndiceImage), 8000)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
            Try
                InserisciImmagineTabella(2, Indice, MatriceImmagini(IndiceImage), 8000)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Places three images per row at 5000 (50 mm) in N \ 3 + 1 rows. With 7 images that makes 3
    ''' rows, filling A1 to C2 and A3 and leaving B3 and C3 empty; 6 images get an empty third row.
    ''' </summary>
    Public Shared Sub CreaReportImmaginiTabellaTreColonne()
        Dim NomeFileImmagine As String
        Dim MatriceImmagini() As String
        Dim Indice, IndiceImage As Integer
        Dim NumeroImmagini As Integer
        NumeroImmagini = 0
        Dim NomeRadice As String
        NomeRadice = clsGestioneCartelle.RadicePerReport
        Try
            Dim dir As New IO.DirectoryInfo(clsGestioneCartelle.NomeCartellaFileTemporanei)
            NumeroImmagini = dir.GetFiles(NomeRadice & "*.png", IO.SearchOption.TopDirectoryOnly).Length
        Catch ex As Exception
        End Try
        InserisciTabella(3, NumeroImmagini \ 3 + 1)
        ReDim MatriceImmagini(NumeroImmagini)
        Indice = 1
        For Each NomeFileImmagine In My.Computer.FileSystem.GetFiles(clsGestioneCartelle.NomeCartellaFileTemporanei, FileIO.SearchOption.SearchTopLevelOnly, NomeRadice & "*.png")
            If (InStr(NomeFileImmagine, NomeRadice) > 0) Then
                MatriceImmagini(Indice) = NomeFileImmagine
                Indice = Indice + 1
            End If
        Next
        IndiceImage = 1
        For Indice = 1 To NumeroImmagini \ 3 + 1
            Try
                InserisciImmagineTabella(1, Indice, MatriceImmagini(IndiceImage), 5000)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
            Try
                InserisciImmagineTabella(2, Indice, MatriceImmagini(IndiceImage), 5000)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
            Try
                InserisciImmagineTabella(3, Indice, MatriceImmagini(IndiceImage), 5000)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Same three-column layout with twice the rows: images go only in odd rows (Step 2) and each
    ''' even row below stays empty. For example, 4 images make 4 rows, with images in rows 1 and 3.
    ''' </summary>
    Public Shared Sub CreaReportImmaginiTabellaTreColonneSpazioScrittura()
        Dim NomeFileImmagine As String
        Dim MatriceImmagini() As String
        Dim Indice, IndiceImage As Integer
        Dim NumeroImmagini As Integer
        NumeroImmagini = 0
        Dim NomeRadice As String
        NomeRadice = clsGestioneCartelle.RadicePerReport
        Try
            Dim dir As New IO.DirectoryInfo(clsGestioneCartelle.NomeCartellaFileTemporanei)
            NumeroImmagini = dir.GetFiles(NomeRadice & "*.png", IO.SearchOption.TopDirectoryOnly).Length
        Catch ex As Exception
        End Try
        InserisciTabella(3, (NumeroImmagini \ 3 + 1) * 2)
        ReDim MatriceImmagini(NumeroImmagini)
        Indice = 1
        For Each NomeFileImmagine In My.Computer.FileSystem.GetFiles(clsGestioneCartelle.NomeCartellaFileTemporanei, FileIO.SearchOption.SearchTopLevelOnly, NomeRadice & "*.png")
            If (InStr(NomeFileImmagine, NomeRadice) > 0) Then
                MatriceImmagini(Indice) = NomeFileImmagine
                Indice = Indice + 1
            End If
        Next
        IndiceImage = 1
        For Indice = 1 To (NumeroImmagini \ 3 + 1) * 2 Step 2
            Try
                InserisciImmagineTabella(1, Indice, MatriceImmagini(IndiceImage), 5000)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
            Try
                InserisciImmagineTabella(2, Indice, MatriceImmagini(IndiceImage), 5000)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
            Try
                InserisciImmagineTabella(3, Indice, MatriceImmagini(IndiceImage), 5000)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Puts one image in a cell of the last table, named from the column letter and row number, and
    ''' scales its height to keep the file's pixel aspect ratio. Returns at once, with no error,
    ''' when the file does not exist.
    ''' </summary>
    Public Shared Sub InserisciImmagineTabella(ByVal QualeColonna As Integer, ByVal QualeRiga As Integer, ByVal NomeImmagine As String, ByVal LarghezzaImmagine As Integer)
        If (System.IO.File.Exists(NomeImmagine) = False) Then Exit Sub
        Dim BitmapImmagine As Bitmap
        Dim AltezzaImmagine As Integer
        Dim NomeCella As String
        ' Column 1 maps to "A" (Chr 65) and 2 to "B", so column 3, row 2 is "C2".
        NomeCella = Chr(64 + QualeColonna) & QualeRiga
        m_OggCella = m_OggTabella.getCellByName(NomeCella)
        ' Replaces any text already in the cell with a single space before the image goes in.
        m_OggCella.String = " "
        Dim OggTestoCella As Object
        OggTestoCella = m_OggCella.getText()
        Dim OggCursoreCella As Object
        OggCursoreCella = OggTestoCella.createTextCursor()
        Dim OggGrafico As Object
        OggGrafico = OggettoGraficoIncluso(NomeImmagine)
        OggGrafico.Width = LarghezzaImmagine
        ' The Bitmap is used only to read the pixel width and height; it is released after, so the
        ' file is not left locked.
        BitmapImmagine = New Bitmap(NomeImmagine)
        ' Height follows the pixel ratio: an 800 x 600 image at width 5000 gets 5000 * 600 / 800 =
        ' 3750, and the Double result is rounded on assignment to Integer.
        AltezzaImmagine = LarghezzaImmagine * BitmapImmagine.Height / BitmapImmagine.Width
        BitmapImmagine.Dispose()
        OggGrafico.Height = AltezzaImmagine
        ' AnchorType 1 is AS_CHARACTER, so the image sits inline in the cell text and follows its
        ' centred paragraph.
        OggGrafico.AnchorType = 1
        OggCursoreCella.paraAdjust = 3
        OggTestoCella.insertTextContent(OggCursoreCella, OggGrafico, False)
    End Sub
    ''' <summary>
    ''' Creates a table of NumeroRighe rows by NumeroColonne columns (initialize takes rows first)
    ''' and inserts it at the shared cursor in the body text. Any failure is swallowed, and
    ''' m_OggTabella keeps whatever was assigned before the failure.
    ''' </summary>
    Public Shared Sub InserisciTabella(ByVal NumeroColonne As Integer, ByVal NumeroRighe As Integer)
        Try
            m_OggTabella = m_OggDocumento.createInstance("com.sun.star.text.TextTable")
            m_OggTabella.initialize(NumeroRighe, NumeroColonne)
            m_OggTesto.insertTextContent(m_OggCursoreTesto, m_OggTabella, False)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Like the spaced three-column layout, but each image's caption is written centred in the cell
    ''' directly below it, at size DimensioneFont. The caption comes from Matrice at the same
    ''' 1-based index as the image.
    ''' </summary>
    Public Shared Sub CreaReportCompletoImmaginTestoTreColonne(ByVal Matrice() As String, Optional ByVal DimensioneFont As Integer = 12)
        Dim NomeFileImmagine As String
        Dim MatriceImmagini() As String
        Dim Indice, IndiceImage As Integer
        Dim NumeroImmagini As Integer
        NumeroImmagini = 0
        Dim NomeRadice As String
        NomeRadice = clsGestioneCartelle.RadicePerReport
        Try
            Dim dir As New IO.DirectoryInfo(clsGestioneCartelle.NomeCartellaFileTemporanei)
            NumeroImmagini = dir.GetFiles(NomeRadice & "*.png", IO.SearchOption.TopDirectoryOnly).Length
        Catch ex As Exception
        End Try
        InserisciTabella(3, (NumeroImmagini \ 3 + 1) * 2)
        ReDim MatriceImmagini(NumeroImmagini)
        Indice = 1
        For Each NomeFileImmagine In My.Computer.FileSystem.GetFiles(clsGestioneCartelle.NomeCartellaFileTemporanei, FileIO.SearchOption.SearchTopLevelOnly, NomeRadice & "*.png")
            If (InStr(NomeFileImmagine, NomeRadice) > 0) Then
                MatriceImmagini(Indice) = NomeFileImmagine
                Indice = Indice + 1
            End If
        Next
        IndiceImage = 1
        For Indice = 1 To (NumeroImmagini \ 3 + 1) * 2 Step 2
            ' Image and caption share one Try. If Matrice has no entry for an image, the image is
            ' already placed but the index does not advance, so the next cell receives the same
            ' image again.
            Try
                InserisciImmagineTabella(1, Indice, MatriceImmagini(IndiceImage), 5000)
                ' InserisciTestoCentratoCella rebinds the shared cursor to this caption cell.
                InserisciTestoCentratoCella(1, Indice + 1, Matrice(IndiceImage), DimensioneFont)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
            Try
                InserisciImmagineTabella(2, Indice, MatriceImmagini(IndiceImage), 5000)
                InserisciTestoCentratoCella(2, Indice + 1, Matrice(IndiceImage), DimensioneFont)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
            Try
                InserisciImmagineTabella(3, Indice, MatriceImmagini(IndiceImage), 5000)
                InserisciTestoCentratoCella(3, Indice + 1, Matrice(IndiceImage), DimensioneFont)
                IndiceImage = IndiceImage + 1
            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Writes a left-aligned (0) 12 pt Verdana paragraph in the given colour, ending with vbCr; the
    ''' default 0 is black. Colours are RRGGBB numbers, so &amp;HFF0000 is red.
    ''' </summary>
    Public Shared Sub ScriviTesto(ByVal StringaTesto As String, Optional ByVal ColoreTesto As Integer = &H0)
        StringaTesto = StringaTesto & vbCr
        m_OggCursoreTesto.setPropertyValue("CharColor", ColoreTesto)
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 12)                  'DIMENSIONI                        
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 100                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 0
        m_OggTesto.insertString(m_OggCursoreTesto, StringaTesto, False)
    End Sub
    ''' <summary>
    ''' Uses the same style as ScriviTesto but adds no break, so the next insertion continues the
    ''' same paragraph.
    ''' </summary>
    Public Shared Sub ScriviTestoSenzaACapo(ByVal StringaTesto As String, Optional ByVal ColoreTesto As Integer = &H0)
        m_OggCursoreTesto.setPropertyValue("CharColor", ColoreTesto)
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 12)                  'DIMENSIONI                        
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 100                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 0
        m_OggTesto.insertString(m_OggCursoreTesto, StringaTesto, False)
    End Sub
    ''' <summary>
    ''' Writes three pieces in one paragraph, the middle one red and the outer ones black, and ends
    ''' the paragraph after the third.
    ''' </summary>
    Public Shared Sub ScriviStringaCentraleRossa(ByVal Stringa1 As String, ByVal Stringa2 As String, ByVal Stringa3 As String)
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 11)                  'DIMENSIONI                        
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 100                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 0
        m_OggCursoreTesto.setPropertyValue("CharColor", 0)                    'Coloro di nero il testo
        m_OggTesto.insertString(m_OggCursoreTesto, Stringa1, False)
        m_OggCursoreTesto.setPropertyValue("CharColor", &HFF0000)                    'Coloro di rosso il testo
        m_OggTesto.insertString(m_OggCursoreTesto, Stringa2, False)
        m_OggCursoreTesto.setPropertyValue("CharColor", 0)                    'Coloro di nero il testo
        m_OggTesto.insertString(m_OggCursoreTesto, Stringa3 & vbCr, False)
    End Sub
    ''' <summary>
    ''' Writes text centred in a cell of the last table at the given size. The formatting is set on
    ''' a new cursor inside the cell, which also replaces the shared cursor, before the cell's
    ''' String is replaced by the text.
    ''' </summary>
    Public Shared Sub InserisciTestoCentratoCella(ByVal QualeColonna As Integer, ByVal QualeRiga As Integer, ByVal StringaTesto As String, Optional ByVal DimensioneFont As Integer = 12)
        Dim NomeCella As String
        NomeCella = Chr(64 + QualeColonna) & QualeRiga
        m_OggCella = m_OggTabella.getCellByName(NomeCella)
        m_OggCursoreTesto = m_OggCella.createTextCursor()
        m_OggCursoreTesto.setPropertyValue("CharColor", 0)                    'Coloro di nero il testo
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", DimensioneFont)                  'DIMENSIONI                        
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 100                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 3
        m_OggCella.String = StringaTesto
    End Sub
    ''' <summary>
    ''' Same as InserisciTestoCentratoCella but justified (2), with a default size of 11; the shared
    ''' cursor is again left inside this cell.
    ''' </summary>
    Public Shared Sub InserisciTestoNellaCella(ByVal QualeColonna As Integer, ByVal QualeRiga As Integer, ByVal StringaTesto As String, Optional ByVal DimensioneTesto As Integer = 11)
        Dim NomeCella As String
        NomeCella = Chr(64 + QualeColonna) & QualeRiga
        m_OggCella = m_OggTabella.getCellByName(NomeCella)
        m_OggCursoreTesto = m_OggCella.createTextCursor()
        m_OggCursoreTesto.setPropertyValue("CharColor", 0)                    'Coloro di nero il testo
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", DimensioneTesto)                  'DIMENSIONI                        
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 100                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 2
        m_OggCella.String = StringaTesto
    End Sub
    ''' <summary>
    ''' Inserts the clipboard's text into the body through a fresh cursor on which no formatting is
    ''' set. Clipboard.GetText returns an empty string when the clipboard holds no text, and any
    ''' suite error is ignored.
    ''' </summary>
    Public Sub IncollaTestoInMemoria()
        Try
            m_OggTesto = m_OggDocumento.Text
            m_OggCursoreTesto = m_OggTesto.createTextCursor()
            m_OggTesto.insertString(m_OggCursoreTesto, Clipboard.GetText, False)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes a black 13 pt bold justified subheading followed by vbCrLf.
    ''' </summary>
    Public Shared Sub InserisciTitoletto(ByVal StringaTesto As String)
        StringaTesto = StringaTesto & vbCrLf
        m_OggCursoreTesto.setPropertyValue("CharColor", 0)                    'Coloro di nero il testo
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 13)                  'DIMENSIONI                       
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 150                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 2
        m_OggTesto.insertString(m_OggCursoreTesto, StringaTesto, False)
    End Sub
    ''' <summary>
    ''' Writes a black 12 pt bold justified paragraph ending with vbCr.
    ''' </summary>
    Public Shared Sub ScriviTestoGrassetto(ByVal StringaTesto As String)
        StringaTesto = StringaTesto & vbCr
        m_OggCursoreTesto.setPropertyValue("CharColor", 0)                    'Coloro di nero il testo
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 12)                  'DIMENSIONI                       
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 150                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 2
        m_OggTesto.insertString(m_OggCursoreTesto, StringaTesto, False)
    End Sub
    ''' <summary>
    ''' Writes a cell heading: grey, bold, shadowed, 12 pt and centred. The shared cursor ends up in
    ''' this cell.
    ''' </summary>
    Public Shared Sub InserisciTitoloNellaCella(ByVal QualeColonna As Integer, ByVal QualeRiga As Integer, ByVal StringaTesto As String)
        Dim NomeCella As String
        NomeCella = Chr(64 + QualeColonna) & QualeRiga
        m_OggCella = m_OggTabella.getCellByName(NomeCella)
        m_OggCursoreTesto = m_OggCella.createTextCursor()
        m_OggCursoreTesto.setPropertyValue("CharColor", &HBBBBBB)
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 12)                  'DIMENSIONI                       
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", True)              'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 150                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 3       'Allineamento a centro
        m_OggCella.String = StringaTesto
    End Sub
    ''' <summary>
    ''' Appends text to a cell in a colour given as a decimal OLE colour string. Colore "16711680"
    ''' (OLE blue) is read by CDbl, turned into "0000FF" by ColoreConvertito and parsed to 255, the
    ''' suite's blue. A non-numeric Colore makes CDbl throw, and nothing here catches it.
    ''' </summary>
    Public Sub InserisciTestoColoratoNellaCella(ByVal QualeColonna As Integer, ByVal QualeRiga As Integer, ByVal StringaTesto As String, ByVal Colore As String)
        Dim NomeCella As String
        NomeCella = Chr(64 + QualeColonna) & QualeRiga
        m_OggCella = m_OggTabella.getCellByName(NomeCella)
        m_OggCursoreTesto = m_OggCella.createTextCursor()
        ' The suite takes the colour as a number, so the RGB hex text is converted back.
        m_OggCursoreTesto.setPropertyValue("CharColor", ConvertiEsadecimale(ColoreConvertito(CDbl(Colore))))
        m_OggCursoreTesto.SetPropertyValue("CharFontName", "Verdana")          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreTesto.SetPropertyValue("CharHeight", 12)                  'DIMENSIONI                        
        m_OggCursoreTesto.SetPropertyValue("CharShadowed", False)             'Ombreggiatura 
        m_OggCursoreTesto.CharWeight = 10                                   'Grassetto 100(No)  150(si)
        m_OggCursoreTesto.paraAdjust = 2
        ' The new text is appended after the cell's current text rather than replacing it.
        m_OggCella.String = m_OggCella.String & StringaTesto
    End Sub
    ''' <summary>
    ''' Inserts another file's content where the view cursor stands. The shared cursor is moved to
    ''' the view cursor's position first, so the content lands at the selection shown in the window,
    ''' not at the previous write position.
    ''' </summary>
    Public Sub InserisciDocumento(ByVal NomeDocumento As String)
        NomeDocumento = ConvertToUrl(NomeDocumento)
        m_OggCursoreVisibile = m_OggDocumento.CurrentController.getViewCursor()
        m_OggCursoreTesto = m_OggDocumento.Text.createTextCursor()
        m_OggCursoreTesto.gotoRange(m_OggCursoreVisibile, False)
        m_OggCursoreTesto.insertDocumentFromURL(NomeDocumento, m_NessunParametro)
    End Sub
    ''' <summary>
    ''' Sets the last table's background; transparency is switched off first, because no background
    ''' colour is drawn while BackTransparent is True.
    ''' </summary>
    Public Sub ColoraSfondoTabella()
        m_OggTabella.setPropertyValue("BackTransparent", False)
        m_OggTabella.setPropertyValue("BackColor", &HCCCCFF)
    End Sub
    ''' <summary>
    ''' Inserts a line break at the shared cursor in whichever text it belongs to, body or table
    ''' cell. It also rebinds m_OggTesto to that text, so later body writes use that same text.
    ''' </summary>
    Public Sub InserisciLinea()
        m_OggTesto = m_OggCursoreTesto.getText()
        ' 1 is com.sun.star.text.ControlCharacter.LINE_BREAK.
        m_OggTesto.insertControlCharacter(m_OggCursoreTesto, 1, False)
    End Sub
    ''' <summary>
    ''' Replaces every occurrence of the search string in the document; appending "" turns a Nothing
    ''' replacement into an empty string. Errors are ignored.
    ''' </summary>
    Public Sub Rimpiazza(ByVal StringaDaRicercare As String, ByVal StringaDaSostituire As String)
        Try
            m_OggSostituzioneTesto = m_OggDocumento.createReplaceDescriptor()
            m_OggSostituzioneTesto.setSearchString(StringaDaRicercare)
            m_OggSostituzioneTesto.setReplaceString(StringaDaSostituire & "")
            m_OggDocumento.replaceAll(m_OggSostituzioneTesto)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Inserts an image inline at the shared cursor with exactly the width and height given, in
    ''' hundredths of a millimetre, without keeping its aspect ratio; a missing file is skipped
    ''' quietly.
    ''' </summary>
    Public Sub InserisciImmagine(ByVal NomeImmagine As String, ByVal LarghezzaImmagine As Integer, ByVal AltezzaImmagine As Integer)
        If (System.IO.File.Exists(NomeImmagine) = False) Then Exit Sub
        Dim OggGrafico As Object
        OggGrafico = OggettoGraficoIncluso(NomeImmagine)
        OggGrafico.Width = LarghezzaImmagine
        OggGrafico.Height = AltezzaImmagine
        OggGrafico.AnchorType = 1
        m_OggTesto.insertTextContent(m_OggCursoreTesto, OggGrafico, False)
    End Sub
    ''' <summary>
    ''' Writes trimmed text in a cell and colours its first PrimaParola.Length characters orange and
    ''' its last SecondaParola.Length characters red. It then sets the whole cell to centred 11 pt
    ''' Verdana. For "trecento venti" with "trecento" and "venti", the first 8 characters turn
    ''' orange and the last 5 red. The word lengths are used untrimmed, unlike the cell text.
    ''' </summary>
    Public Sub ScriviNumeroDuePeriodiInTabella(ByVal QualeColonna As Integer, ByVal QualeRiga As Integer, ByVal ContenutoCella As String,
                                               ByVal PrimaParola As String, ByVal SecondaParola As String)
        Dim NomeCella As String
        NomeCella = Chr(64 + QualeColonna) & QualeRiga
        m_OggCella = m_OggTabella.getCellByName(NomeCella)
        m_OggCella.String = ContenutoCella.Trim
        ' Per alcune colonne il numero è costituito da due ribaltamenti
        m_OggCursoreVisibile = m_OggCella.createTextCursor()
        If (PrimaParola.Length > 0) Then
            m_OggCursoreVisibile.goRight(PrimaParola.Length, True)
            m_OggCursoreVisibile.CharColor = &HFFA500                 'Colore arancio
        End If
        ' Collapses at the end so that goLeft selects backwards over the last characters.
        m_OggCursoreVisibile.gotoEnd(False)
        If (SecondaParola.Length > 0) Then
            m_OggCursoreVisibile.goLeft(SecondaParola.Length, True)
            m_OggCursoreVisibile.CharColor = &HFF0000                'Colore rosso
        End If
        ' Selects the whole cell text so font, size, weight and centring apply to all of it; the
        ' colours already set stay.
        m_OggCursoreVisibile.gotoStart(False)
        m_OggCursoreVisibile.gotoEnd(True)
        m_OggCursoreVisibile.paraAdjust = 3       'Allineamento a centro
        m_OggCursoreVisibile.CharFontName = "Verdana"          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreVisibile.CharHeight = 11                  'DIMENSIONI                       
        m_OggCursoreVisibile.CharWeight = 100                                   'Grassetto 100(No)  150(si)
    End Sub
    ''' <summary>
    ''' Colours a number's characters from the right: the last blue (&amp;H303CC), the one before it
    ''' red, the third from the right green and, when there are at least four, the first yellow.
    ''' "1234" gives 1 yellow, 2 green, 3 red, 4 blue. In "12345" the 2 keeps the default colour,
    ''' since only the first character and the last three are coloured.
    ''' </summary>
    Public Sub ScriviNumeroColoratoInTabella(ByVal QualeColonna As Integer, ByVal QualeRiga As Integer, ByVal ContenutoCella As String)
        Dim NomeCella As String
        NomeCella = Chr(64 + QualeColonna) & QualeRiga
        m_OggCella = m_OggTabella.getCellByName(NomeCella)
        m_OggCella.String = ContenutoCella.Trim
        m_OggCursoreVisibile = m_OggCella.createTextCursor()

        m_OggCursoreVisibile.gotoEnd(False)
        ' goLeft(1, True) selects the last character and leaves the cursor just before it.
        m_OggCursoreVisibile.goLeft(1, True)
        m_OggCursoreVisibile.CharColor = &H303CC
        If (ContenutoCella.Trim.Length > 1) Then
            ' Each block collapses one or two places left and selects one character to the right.
            ' This reaches the second-to-last character here and the third-to-last in the next
            ' block.
            m_OggCursoreVisibile.goLeft(1, False)            'Riporto al Start dell'oggetto
            m_OggCursoreVisibile.goRight(1, True)            'Mi posiziono sull'ultimo carattere
            m_OggCursoreVisibile.CharColor = &HFF0000            'Colore rosso
        End If
        If (ContenutoCella.Trim.Length > 2) Then
            m_OggCursoreVisibile.goLeft(2, False)            'Riporto al Start dell'oggetto
            m_OggCursoreVisibile.goRight(1, True)            'Mi posiziono sull'ultimo carattere
            m_OggCursoreVisibile.CharColor = &H33CC00            'Colore verde
        End If
        If (ContenutoCella.Trim.Length > 3) Then
            m_OggCursoreVisibile.gotoStart(False)
            m_OggCursoreVisibile.goRight(1, True)
            m_OggCursoreVisibile.CharColor = &HFFFF00            'Colore GIALLO
        End If
        m_OggCursoreVisibile.gotoStart(False)
        m_OggCursoreVisibile.gotoEnd(True)

        m_OggCursoreVisibile.paraAdjust = 3       'Allineamento a centro
        m_OggCursoreVisibile.CharFontName = "Verdana"          'Carattere tipo (TAHOMA oppure ARIAL )
        m_OggCursoreVisibile.CharHeight = 11                  'DIMENSIONI                       
        m_OggCursoreVisibile.CharWeight = 100                                   'Grassetto 100(No)  150(si)
    End Sub
    ''' <summary>
    ''' Writes a spelled-out number in a cell and colours its parts in reading order: StrK yellow,
    ''' StrH green, StrDa red and StrU blue. It then sets the whole cell to centred 11 pt Verdana.
    ''' The cursor only walks left to right, so the parts must appear in the text in that order,
    ''' except for the teens handled below.
    ''' </summary>
    Public Sub ScriviNumeroQuattroCifreInTabella(ByVal QualeColonna As Integer, ByVal QualeRiga As Integer, ByVal ContenutoCella As String,
                                                 ByVal StrK As String, ByVal StrH As String, ByVal StrDa As String, ByVal StrU As String)
        Dim NomeCella As String
        Dim Indice As Integer
        NomeCella = Chr(64 + QualeColonna) & QualeRiga
        m_OggCella = m_OggTabella.getCellByName(NomeCella)
        ContenutoCella = ContenutoCella.Trim
        m_OggCella.String = ContenutoCella
        ' Per alcune colonne il numero è costituito da due ribaltamenti
        m_OggCursoreVisibile = m_OggCella.createTextCursor()
        If (StrK.Trim.Length > 0) Then
            m_OggCursoreVisibile.goRight(StrK.Trim.Length, True)
            m_OggCursoreVisibile.CharColor = &HFFFF00            'Colore GIALLO
        End If
        ' If a space occurs anywhere in the first Length - 3 characters, the cursor steps one
        ' character right, skipping a single character such as a space after StrK. It moves one
        ' place whatever the space's position.
        For Indice = 1 To ContenutoCella.Trim.Length - 3
            If (Mid$(ContenutoCella, Indice, 1) = " ") Then
                m_OggCursoreVisibile.goRight(1, False)
                Exit For
            End If
        Next
        If (StrH.Trim.Length > 0) Then
            ' goRight then goLeft collapses the current selection at its end, so the next
            ' goRight(..., True) selects only the following part.
            m_OggCursoreVisibile.goRight(1, False)
            m_OggCursoreVisibile.goLeft(1, False)
            m_OggCursoreVisibile.goRight(StrH.Trim.Length, True)
            m_OggCursoreVisibile.CharColor = &H33CC00            'Colore verde
        End If
        'L'indicazione della u/decina/centinaia 
        If (StrDa.Trim.ToUpper = "DICIA" Or StrDa.Trim.ToUpper = "DICI") Then
            ' For the teens, unit and tens swap places in the text. With "DO" the word is "do" +
            ' "dici", unit first, so StrU is coloured before StrDa; with "OTTO" it is "dici" +
            ' "otto", tens first. Both values are compared trimmed and upper-cased, and any other
            ' StrU with these StrDa values leaves both parts uncoloured.
            Select Case StrU.Trim.ToUpper
                Case "UN", "DO", "TRE", "QUATTOR", "QUIN", "SE"
                    m_OggCursoreVisibile.goRight(1, False)
                    m_OggCursoreVisibile.goLeft(1, False)
                    m_OggCursoreVisibile.goRight(StrU.Trim.Length, True)
                    m_OggCursoreVisibile.CharColor = &H303CC
                    m_OggCursoreVisibile.goRight(1, False)
                    m_OggCursoreVisibile.goLeft(1, False)
                    m_OggCursoreVisibile.goRight(StrDa.Trim.Length, True)
                    m_OggCursoreVisibile.CharColor = &HFF0000
                Case "SSETTE", "OTTO", "NNOVE"
                    m_OggCursoreVisibile.goRight(1, False)
                    m_OggCursoreVisibile.goLeft(1, False)
                    m_OggCursoreVisibile.goRight(StrDa.Trim.Length, True)
                    m_OggCursoreVisibile.CharColor = &HFF0000
                    m_OggCursoreVisibile.goRight(1, False)
                    m_OggCursoreVisibile.goLeft(1, False)
                    m_OggCursoreVisibile.goRight(StrU.Trim.Length, True)
                    m_OggCursoreVisibile.CharColor = &H303CC
            End Select
        Else
            ' Outside the teens the tens come before the unit, so StrDa is coloured red first and
            ' StrU blue after it; an empty part is skipped.
            If (StrDa.Trim.Length > 0) Then
                m_OggCursoreVisibile.goRight(1, False)
                m_OggCursoreVisibile.goLeft(1, False)
                m_OggCursoreVisibile.goRight(StrDa.Trim.Length, True)
                m_OggCursoreVisibile.CharColor = &HFF0000
            End If
            If (StrU.Trim.Length > 0) Then
                m_OggCursoreVisibile.goRight(1, False)
                m_OggCursoreVisibile.goLeft(1, False)
                m_OggCursoreVisibile.goRight(StrU.Trim.Length, True)
                m_OggCursoreVisibile.CharColor = &H303CC
            End If
        End If
        ' Selecting from start to end applies the common font, size, weight and centring to the
        ' whole cell without touching the colours.
        m_OggCursoreVisibile.gotoStart(False)
        m_OggCursoreVisibile.gotoEnd(True)
        m_OggCursoreVisibile.paraAdjust = 3       'Allineamento a centro
        m_OggCursoreVisibile.CharFontName = "Verdana"
        m_OggCursoreVisibile.CharHeight = 11
        m_OggCursoreVisibile.CharWeight = 100
    End Sub
    ''' <summary>
    ''' Copies a template to a scratch file in the program's tmp folder, creating the folder if
    ''' needed. It opens the copy in a new visible window and binds the shared text and cursor to
    ''' it, so writes go to the copy rather than the template. m_OggDesktop must already be set.
    ''' </summary>
    Public Sub CreaTemporaneoSuModello(ByVal NomeModello As String)
        If (IO.Directory.Exists(My.Application.Info.DirectoryPath & "\tmp\") = False) Then
            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\tmp\")
        End If
        Dim NomeNuovoModello As String
        NomeNuovoModello = My.Application.Info.DirectoryPath & "\tmp\tmp.odt"
        ' If an old tmp.odt cannot be deleted, for example because it is still open, a random name
        ' from tmp1.odt to tmp9999.odt is used instead; Next(1, 10000) excludes 10000.
        If (System.IO.File.Exists(NomeNuovoModello) = True) Then
            Try
                IO.File.Delete(NomeNuovoModello)
            Catch ex As Exception
                Dim GeneraNum As New Random
                Dim NumeroNew As Integer = GeneraNum.Next(1, 10000)
                NomeNuovoModello = My.Application.Info.DirectoryPath & "\tmp\tmp" & NumeroNew.ToString.Trim & ".odt"
            End Try
        End If
        ' CopyFile is called without overwrite, so an existing file at the chosen name raises an
        ' exception to the caller.
        My.Computer.FileSystem.CopyFile(NomeModello, NomeNuovoModello)
        NomeNuovoModello = ConvertToUrl(NomeNuovoModello)
        m_OggDocumento = m_OggDesktop.loadComponentFromURL(NomeNuovoModello, "_blank", 0, m_NessunParametro)
        m_OggTesto = m_OggDocumento.GetText
        m_OggCursoreTesto = m_OggTesto.CreateTextCursor
    End Sub
    ''' <summary>
    ''' Sets optimal column widths on the document's first table. It selects the table in the view
    ''' and dispatches ".uno:SetOptimalColumnWidth" on the frame, which acts on the current
    ''' selection. The document needs at least one table and a frame, and the service manager must
    ''' be set for the DispatchHelper.
    ''' </summary>
    Public Shared Sub DimensionaAutomaticamenteColonne()
        Dim dispatcher, cursor, frame, oTables, oTable As Object, command As String
        oTables = m_OggDocumento.getTextTables()
        oTable = oTables.getByIndex(0)
        m_OggDocumento.getCurrentController().select(oTable)
        cursor = m_OggDocumento.getCurrentController().getViewCursor()
        cursor.gotoEnd(True)
        cursor.gotoEnd(True)
        frame = m_OggDocumento.CurrentController.Frame
        dispatcher = CreateUnoService("com.sun.star.frame.DispatchHelper")
        command = ".uno:SetOptimalColumnWidth"
        dispatcher.executeDispatch(frame, command, "", 0, m_NessunParametro)
    End Sub
End Class
