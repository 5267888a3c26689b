Imports System.Windows.Forms


''' <summary>
''' All state is Shared, so the process drives one document at a time. Each open, create or export
''' replaces the earlier objects.
''' </summary>
Public Class ClsOO_Calcolo

    Private Shared m_OggServiceManager As Object
    Private Shared m_OggDesktop As Object
    Private Shared m_OggDocumento As Object
    Private Shared m_OggFoglio As Object
    Private Shared m_RigaFoglioCalcolo As Object
    Private Shared m_CellaFoglioCalcolo As Object
    Private Shared m_IntervalloDiCelleFoglioCalcolo As Object
    Private Shared m_ColonnaFoglioCalcolo As Object

    Public Shared Function ControllaPresenzaOpenOffice() As Boolean

        Try
            ' CreateObject fails when the suite is not registered, which makes this return False.
            ' The desktop needs m_OggServiceManager, so the order matters.
            m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")
            m_OggDesktop = CreateUnoService("com.sun.star.frame.Desktop")
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function
    Public Shared Function CreaNuovoDocumento() As Boolean

        Try
            ' This needs m_OggDesktop from an earlier successful ControllaPresenzaOpenOffice;
            ' otherwise the call throws and the function returns False.
            m_OggDocumento = m_OggDesktop.loadComponentFromURL( _
                               "private:factory/scalc", "_blank", 0, m_NessunParametro())
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Errors are swallowed; on failure m_OggDocumento is cleared, so no earlier document is
    ''' written into by mistake.
    ''' </summary>
    Public Shared Sub ApriDocumento(ByVal NomeDocumento As String)
        Try

            m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")
            m_OggDesktop = m_OggServiceManager.createInstance("com.sun.star.frame.Desktop")

            NomeDocumento = ConvertToUrl(NomeDocumento)
            m_OggDocumento = m_OggDesktop.loadComponentFromURL(NomeDocumento, "_blank", 0, m_NessunParametro())

        Catch ex As Exception
            m_OggDocumento = Nothing
        End Try

    End Sub
    Public Shared Sub CreaDocumentoNascosto()
        Try
            Dim args(0) As Object
            ' Hidden loads the document without showing a window.
            args(0) = MakePropertyValue("Hidden", True)

            m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")
            m_OggDesktop = CreateUnoService("com.sun.star.frame.Desktop")

            m_OggDocumento = m_OggDesktop.loadComponentFromURL("private:factory/scalc", "_blank", 0, args)

        Catch ex As Exception
            ' As in ApriDocumento, no earlier document is left to write into.
            m_OggDocumento = Nothing
        End Try

    End Sub

    Public Shared Sub ChiudiDocumento()
        Try
            'Prima Col ValureBoolean -> CloseOnDelegateOrdersApproval
            'EVITA CHE IL DOCUMENTO SI CHIUDA SE E' STATO AGGIUNTO QUALCOSA NELLO
            'STACK E SI TROVA IN ATTESA
            m_OggDocumento.close(True)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns an empty argument list for loadComponentFromURL.
    ''' </summary>
    Public Shared Function m_NessunParametro() As Object
        m_NessunParametro = New Object() {}
    End Function
    ''' <summary>
    ''' Needs m_OggServiceManager to be set already. Each call creates a new instance.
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
    Public Shared Function MakePropertyValue(ByVal cName As Object, ByVal uValue As Object) As Object
        Dim oStruct As Object

        ' Recupero del service manager.
        m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")

        ' Creazione del servizio com.sun.star.beans.PropertyValue.
        oStruct = m_OggServiceManager.Bridge_GetStruct("com.sun.star.beans.PropertyValue")

        ' Impostazione del valore per la proprietà Name.
        oStruct.Name = cName

        ' Impostazione del valore per la proprietà Value.
        oStruct.Value = uValue

        MakePropertyValue = oStruct
    End Function
    Private Function ConvertiEsadecimale(ByVal sHex As String) As Long
        'Funzione di conversione di un numero con prefisso esadecimale
        Try
            ' The trailing "&" makes Val read the literal as Long, so "FFFF" gives 65535 rather
            ' than -1 as an Integer.
            ConvertiEsadecimale = Val("&H" & sHex & "&")
        Catch
            ConvertiEsadecimale = Val("&H" & sHex)
        End Try
    End Function
    Private Function ColoreConvertito(ByVal ColoreDaConvertire As Double) As String
        'Conversione decimali in un numero esadecimale con cifra invertita.
        '(Per convertire il formato Ole in RGB)

        Dim ColoreEsadecimale As String
        ColoreEsadecimale = Hex(ColoreDaConvertire)
        ' Swaps byte pairs from OLE BGR order to RGB. For example, &H123456 gives "123456" and
        ' returns "563412". Results shorter than six hex digits are not padded.
        ColoreConvertito = Mid(ColoreEsadecimale, 5, 2) & _
                           Mid(ColoreEsadecimale, 3, 2) & _
                           Mid(ColoreEsadecimale, 1, 2)
    End Function
    Public Shared Function OggettoGraficoIncluso(ByVal IndirizzoImmagine As String) As Object

        Dim oTextGraphic As Object

        'Crea istanza oggetto Immagine
        oTextGraphic = m_OggDocumento.createInstance("com.sun.star.text.TextGraphicObject")
        ' ImmagineDaIndirizzo returns Nothing if loading fails, and that value is passed to
        ' Graphic as it is.
        oTextGraphic.setPropertyValue("Graphic", ImmagineDaIndirizzo(ConvertToUrl(IndirizzoImmagine)))

        OggettoGraficoIncluso = oTextGraphic

    End Function

    Public Shared Function ImmagineDaIndirizzo(ByVal IndirizzoImmagine As String) As Object

        Try

            'Crea Istanza immagine e fornisce indirizzo
            Dim oGraphicProvider As Object
            Dim Args(0) As Object

            oGraphicProvider = CreateUnoService("com.sun.star.graphic.GraphicProvider")

            Args(0) = MakePropertyValue("URL", IndirizzoImmagine)

            ImmagineDaIndirizzo = oGraphicProvider.queryGraphic(Args)

        Catch ex As Exception
            ImmagineDaIndirizzo = Nothing
        End Try

    End Function

    'PROCEDURA CHE STAMPA UNA GRIGLIA CARICATA CON I DATI DI UN RECORDSET'
    Public Shared Sub StampaGriglia(ByRef DataGridViewDaStampare As System.Windows.Forms.DataGridView, ByVal Titolo As String)

        Dim TotaleLarghezza, NumeroColonne As Integer
        Dim LarghezzaColonne(), LarghezzaOttimizzataColonne() As Integer
        Dim IndiceRiga, ColInizio As Integer
        Dim CellaSelezionata As System.Windows.Forms.DataGridViewCell
        Dim IndiceColonna As Integer
        Dim RigaCorrente As Integer
        Dim oProprietaDocumento As Object


        '--------------------------------------------
        'Apri documento OpenOffice.Org.Calc

        ' Creazione del servizio com.sun.star.ServiceManager.
        m_OggServiceManager = CreateObject("com.sun.star.ServiceManager")

        ' Recupero del servizio com.sun.star.frame.Desktop.
        m_OggDesktop = m_OggServiceManager.createInstance("com.sun.star.frame.Desktop")

        ' Caricamento del file.
        m_OggDocumento = m_OggDesktop.loadComponentFromURL("private:factory/scalc", "_blank", 0, m_NessunParametro())
        '---------------------------------------------

        ' Recupero del foglio
        m_OggFoglio = m_OggDocumento.getSheets().getByIndex(0)


        '----------------
        'imposta carattere a 10 nel foglio

        m_OggFoglio.SetPropertyValue("CharFontName", "Verdana")
        ' CharHeight is in points.
        m_OggFoglio.SetPropertyValue("CharHeight", 10)
        '------------------

        ' Impostazione del layout di stampa del foglio
        Dim oPageStyles As Object, oDefaultPage As Object
        oProprietaDocumento = m_OggDocumento.StyleFamilies
        oPageStyles = oProprietaDocumento.getByName("PageStyles")
        oDefaultPage = oPageStyles.getByName("Default")

        oDefaultPage.HeaderIsOn = False
        oDefaultPage.FooterIsOn = False
        oDefaultPage.IsLandscape = True

        ' Page size is in 1/100 mm, so this is 210 x 148 mm with 7 mm margins on every side.
        oDefaultPage.Width = 21000
        oDefaultPage.Height = 14800

        oDefaultPage.LeftMargin = 700
        oDefaultPage.RightMargin = 700
        oDefaultPage.BottomMargin = 700
        oDefaultPage.TopMargin = 700

        Dim iCol As Integer


        'Determinare larghezza col e larg colonne
        ReDim LarghezzaColonne(DataGridViewDaStampare.ColumnCount - 1)
        ReDim LarghezzaOttimizzataColonne(DataGridViewDaStampare.ColumnCount - 1)
        TotaleLarghezza = 0
        NumeroColonne = 0

        ' Every column is counted, hidden or not. Only visible widths go into TotaleLarghezza, the
        ' width that the page shares out.
        For iCol = 0 To DataGridViewDaStampare.ColumnCount - 1
            NumeroColonne = NumeroColonne + 1
            LarghezzaColonne(iCol) = DataGridViewDaStampare.Columns(iCol).Width
            If DataGridViewDaStampare.Columns(iCol).Visible Then TotaleLarghezza = TotaleLarghezza + LarghezzaColonne(iCol)
        Next

        'TOTAL MISURA IN PIXEL
        For iCol = 0 To NumeroColonne - 1
            If DataGridViewDaStampare.Columns(iCol).Visible = True Then
                ' Each width becomes its share of 20000 (1/100 mm). For example, with a total of 600
                ' px, a 200 px column gets Int(20000 * 200 / 600) = 6666, so the printed widths add
                ' up to 20000 at most.
                LarghezzaOttimizzataColonne(iCol) = Int(20000 * LarghezzaColonne(iCol) / TotaleLarghezza)
            End If
        Next iCol

        'Dimensionare le colonne in modo che occupino l'intera lunghezza del foglio.

        RigaCorrente = 0
        ColInizio = 0

        ' Impostazione della riga..
        m_RigaFoglioCalcolo = m_OggFoglio.Rows(RigaCorrente)
        ' IMPORTANTE PER RIGHE NUOVE PER ESPANDERSI VERTICALMENTE
        m_RigaFoglioCalcolo.optimalHeight = True

        For iCol = 0 To NumeroColonne - 1
            If DataGridViewDaStampare.Columns(iCol).Visible = True Then
                Call ImpostaLarghezzaColonna(iCol, LarghezzaOttimizzataColonne(iCol))
            Else
                ' The width argument is ignored; the column is only hidden.
                Call RendiInvisibileColonna(iCol, LarghezzaOttimizzataColonne(iCol))
            End If
        Next iCol

        Dim StringaCella As String

        StringaCella = ""
        'prima stampa una riga per il titolo
        'impostare titolo come colonna unica - righe da allargare
        m_IntervalloDiCelleFoglioCalcolo = m_OggFoglio.getCellRangeByPosition(0, 0, NumeroColonne - 1, 0)
        m_IntervalloDiCelleFoglioCalcolo.merge(True)
        ' 2 is CENTER in CellVertJustify.
        m_IntervalloDiCelleFoglioCalcolo.VertJustify = 2
        ' A line width of 10 (1/100 mm) with colour 0, which is black.
        Call InserisciBordoDestra(10, 0)
        Call InserisciBordoSinistra(10, 0)
        Call InserisciBordoSotto(10, 0)
        Call InserisciBordoSopra(10, 0)

        StringaCella = Titolo
        m_CellaFoglioCalcolo = m_OggFoglio.getCellByPosition(ColInizio, RigaCorrente)
        m_CellaFoglioCalcolo.CharHeight = 12
        ' In FontWeight, 150 is BOLD and 100 is NORMAL; HoriJustify 2 is CENTER.
        m_CellaFoglioCalcolo.CharWeight = 150
        m_CellaFoglioCalcolo.HoriJustify = 2
        m_CellaFoglioCalcolo.CellBackColor = 100

        ' SET proprietà della cella
        m_OggFoglio.getCellByPosition(ColInizio, RigaCorrente).SetString(StringaCella)

        ' Row 1 is left empty as a gap between the title and the headers.
        RigaCorrente = 2

        'questa presenta la prima riga di titoli delle colonne stampabili
        For IndiceColonna = 0 To NumeroColonne - 1
            If DataGridViewDaStampare.Columns(IndiceColonna).Visible = True Then
                ColInizio = IndiceColonna
                StringaCella = DataGridViewDaStampare.Columns(IndiceColonna).HeaderText
                m_CellaFoglioCalcolo = m_OggFoglio.getCellByPosition(ColInizio, RigaCorrente)
                m_CellaFoglioCalcolo.CharHeight = 11
                m_CellaFoglioCalcolo.CharWeight = 100
                m_CellaFoglioCalcolo.HoriJustify = 2
                ' SET proprietà della cella
                m_OggFoglio.getCellByPosition(ColInizio, RigaCorrente).SetString(StringaCella)
            End If
        Next

        ' Cell (0, 0) exists only in a grid with rows; a grid with none prints its headers alone.
        If DataGridViewDaStampare.RowCount > 0 Then CellaSelezionata = DataGridViewDaStampare(0, 0)

        For IndiceRiga = 0 To DataGridViewDaStampare.RowCount - 1
            For IndiceColonna = 0 To DataGridViewDaStampare.ColumnCount - 1
                If DataGridViewDaStampare.Columns(IndiceColonna).Visible = True Then
                    CellaSelezionata = DataGridViewDaStampare(IndiceColonna, IndiceRiga)
                    ' Moving CurrentCell changes the grid's selection and may scroll it. After the
                    ' loop the last visible cell stays selected.
                    DataGridViewDaStampare.CurrentCell = CellaSelezionata
                    ColInizio = IndiceColonna
                    ' Data starts at sheet row 3: row 0 holds the title, row 1 stays blank and row
                    ' 2 holds the headers.
                    RigaCorrente = IndiceRiga + 3
                    m_CellaFoglioCalcolo = m_OggFoglio.getCellByPosition(ColInizio, RigaCorrente)
                    m_CellaFoglioCalcolo.IsTextWrapped = True
                    m_CellaFoglioCalcolo.VertJustify = 2

                    Try        ' Lettura della descrizione attuale.
                        ' A cell whose Value is Nothing throws here, so the Catch writes an empty
                        ' string instead.
                        StringaCella = DataGridViewDaStampare.CurrentCell.Value.ToString & ""
                        ' Impostazione della descrizione.
                        m_OggFoglio.getCellByPosition(ColInizio, RigaCorrente).SetString(StringaCella)
                    Catch ex As Exception
                        StringaCella = ""
                        ' Impostazione della descrizione.
                        m_OggFoglio.getCellByPosition(ColInizio, RigaCorrente).SetString(StringaCella)
                    End Try

                End If
            Next
        Next

    End Sub

    Public Shared Sub InserisciBordoSinistra(ByVal SpessoreLinea As Integer, ByVal QualeColore As Long)
        ' Bordo sinistro della cella.
        Dim oCellBorder As Object
        ' The sheet's current LeftBorder serves as the template for all four sides. The caller
        ' must have set m_IntervalloDiCelleFoglioCalcolo first.
        oCellBorder = m_OggFoglio.LeftBorder
        ' Parametri di spessore e colore.
        oCellBorder.OuterLineWidth = SpessoreLinea
        oCellBorder.Color = QualeColore
        ' Applicazione dei parametri all'intervallo di celle.
        m_IntervalloDiCelleFoglioCalcolo.SetPropertyValue("LeftBorder", oCellBorder)
    End Sub

    Public Shared Sub InserisciBordoDestra(ByVal SpessoreLinea As Integer, ByVal QualeColore As Long)
        ' Bordo destro della cella.
        Dim oCellBorder As Object
        oCellBorder = m_OggFoglio.LeftBorder
        ' Parametri di spessore e colore.
        oCellBorder.OuterLineWidth = SpessoreLinea
        oCellBorder.Color = QualeColore
        ' Applicazione dei parametri all'intervallo di celle.
        m_IntervalloDiCelleFoglioCalcolo.SetPropertyValue("RightBorder", oCellBorder)
    End Sub


    Public Shared Sub InserisciBordoSopra(ByVal SpessoreLinea As Integer, ByVal QualeColore As Long)
        ' Bordo superiore della cella.
        Dim oCellBorder As Object
        oCellBorder = m_OggFoglio.LeftBorder
        ' Parametri di spessore e colore.
        oCellBorder.OuterLineWidth = SpessoreLinea
        oCellBorder.Color = QualeColore
        ' Applicazione dei parametri all'intervallo di celle.
        m_IntervalloDiCelleFoglioCalcolo.SetPropertyValue("TopBorder", oCellBorder)
    End Sub


    Public Shared Sub InserisciBordoSotto(ByVal SpessoreLinea As Integer, ByVal QualeColore As Long)
        ' Bordo inferiore della cella.
        Dim oCellBorder As Object
        oCellBorder = m_OggFoglio.LeftBorder
        ' Parametri di spessore e colore.
        oCellBorder.OuterLineWidth = SpessoreLinea
        oCellBorder.Color = QualeColore
        ' Applicazione dei parametri all'intervallo di celle.
        m_IntervalloDiCelleFoglioCalcolo.SetPropertyValue("BottomBorder", oCellBorder)
    End Sub

    ''' <summary>
    ''' Width is in 1/100 mm.
    ''' </summary>
    Public Shared Sub ImpostaLarghezzaColonna(ByVal LocQualeColonna As Integer, ByVal LocLarghezzaColonna As Object)

        ' Recupero della colonna da elaborare.
        m_ColonnaFoglioCalcolo = m_OggFoglio.getColumns.getByIndex(LocQualeColonna)

        ' Impostazione della larghezza della colonna.
        m_ColonnaFoglioCalcolo.Width = LocLarghezzaColonna
    End Sub
    Public Shared Sub RendiInvisibileColonna(ByVal LocQualeColonna As Integer, ByVal LocLarghezzaColonna As Object)

        ' Recupero della colonna da elaborare.
        m_ColonnaFoglioCalcolo = m_OggFoglio.getColumns.getByIndex(LocQualeColonna)

        ' Colonna resa invisibile.
        m_ColonnaFoglioCalcolo.IsVisible = False

    End Sub

End Class
