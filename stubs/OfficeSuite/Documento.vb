' The stand-in's Writer and Calc documents (see ServiceManager.vb). storeToURL writes one in a text
' form of its own: a first line "OFFICE-STANDIN writer" or "OFFICE-STANDIN calc", the filter when
' one is given ("filtro: writer_pdf_Export"), the page style ("pagina: orizzontale ..."), then:
' - Writer: a line "P: ..." a paragraph, in order; "↵" a line break; [#RRGGBB]...[/] a run in a
'   colour other than black, **...** a bold run; [immagine FILE LxA] a picture with its Width and
'   Height; each table as "T: tabella RxC ..." and a line "T: A1 | B1 ..." a row of cells;
' - Calc: the sheet's, columns', rows' and ranges' properties, then a line a cell, A1 = "text" and
'   the properties set on it.
' A Writer document loaded back from this form takes its paragraphs' and cells' text.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace com.sun.star

    ''' <summary>
    ''' A character of a text (a paragraph break is vbLf) with its properties, or a table or a
    ''' picture standing in the text.
    ''' </summary>
    Public Class Elemento
        Public Carattere As Char
        Public Oggetto As OggettoUno
        Public Proprieta As Dictionary(Of String, Object)
    End Class

    ''' <summary>
    ''' A Writer text: the body of a document, or the text of a table cell.
    ''' </summary>
    Public Class Testo
        Inherits OggettoUno

        Public ReadOnly Elementi As New List(Of Elemento)

        Public Function getText() As Object
            Return Me
        End Function

        Public Function createTextCursor() As Object
            Return New CursoreTesto(Me)
        End Function

        Public Sub insertString(ByVal Cursore As CursoreTesto, ByVal Stringa As String, ByVal Assorbi As Boolean)
            If Assorbi Then Cursore.CancellaSelezione()
            For Each c As Char In Stringa.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
                Inserisci(Cursore, New Elemento With {.Carattere = c, .Proprieta = New Dictionary(Of String, Object)(Cursore.Proprieta, StringComparer.OrdinalIgnoreCase)})
            Next
        End Sub

        Public Sub insertTextContent(ByVal Cursore As CursoreTesto, ByVal Contenuto As OggettoUno, ByVal Assorbi As Boolean)
            If Assorbi Then Cursore.CancellaSelezione()
            Inserisci(Cursore, New Elemento With {.Oggetto = Contenuto})
        End Sub

        ''' <summary>
        ''' Carattere is a com.sun.star.text.ControlCharacter number: 0 PARAGRAPH_BREAK, 1 LINE_BREAK.
        ''' </summary>
        Public Sub insertControlCharacter(ByVal Cursore As CursoreTesto, ByVal Carattere As Short, ByVal Assorbi As Boolean)
            ' The suite also accepts control characters 2 to 5 (hard hyphen, soft hyphen, hard
            ' space, append paragraph). This stub throws NotSupportedException for those and for
            ' any other number above 1.
            If Carattere > 1 Then Throw New NotSupportedException("Carattere di controllo " & Carattere)
            ' A line break is stored as the character "↵" itself. A cursor moves over it as one
            ' character, and Semplice, a cell's String and the text form give it back as that
            ' character.
            insertString(Cursore, If(Carattere = 0, vbLf, "↵"), Assorbi)
        End Sub

        Private Sub Inserisci(ByVal Cursore As CursoreTesto, ByVal Nuovo As Elemento)
            Dim Posizione As Integer = Math.Min(Cursore.Posizione, Elementi.Count)
            Elementi.Insert(Posizione, Nuovo)
            Cursore.Posizione = Posizione + 1
            Cursore.Ancora = Cursore.Posizione
        End Sub

        ''' <summary>
        ''' The text with each table or picture as ChrW(0), so that positions match Elementi.
        ''' </summary>
        Public Function Semplice() As String
            Return New String(Elementi.Select(Function(e) If(e.Oggetto Is Nothing, e.Carattere, ChrW(0))).ToArray())
        End Function

        ''' <summary>
        ''' Every match becomes the new text, with the properties of the match's first character.
        ''' </summary>
        Public Function Sostituisci(ByVal Cerca As String, ByVal Nuova As String) As Integer
            Dim Quante As Integer = 0
            Dim Da As Integer = 0
            If Cerca = "" Then Return 0
            Do
                Dim Trovata As Integer = Semplice().IndexOf(Cerca, Da, StringComparison.Ordinal)
                If Trovata < 0 Then Exit Do
                Dim Prop As Dictionary(Of String, Object) = Elementi(Trovata).Proprieta
                Elementi.RemoveRange(Trovata, Cerca.Length)
                Elementi.InsertRange(Trovata, Nuova.Select(Function(c) New Elemento With {.Carattere = c, .Proprieta = Prop}))
                Da = Trovata + Nuova.Length
                Quante += 1
            Loop
            For Each t As Tabella In Elementi.Select(Function(e) e.Oggetto).OfType(Of Tabella)()
                For Each Cella As CellaTesto In t.Celle.Values
                    Quante += Cella.Sostituisci(Cerca, Nuova)
                Next
            Next
            Return Quante
        End Function

        ''' <summary>
        ''' Inserts the paragraphs and cells of a file of the stand-in's text form (any other text
        ''' file line by line) at Posizione.
        ''' </summary>
        Public Sub InserisciFile(ByVal Percorso As String, ByVal Posizione As Integer)
            Dim Cursore As New CursoreTesto(Me) With {.Posizione = Posizione, .Ancora = Posizione}
            For Each Riga As String In File.ReadAllLines(Percorso)
                If Riga.StartsWith("OFFICE-STANDIN") OrElse Riga.StartsWith("filtro: ") OrElse Riga.StartsWith("pagina: ") Then Continue For
                Riga = Regex.Replace(Regex.Replace(Riga, "^[PT]: ", ""), "\*\*|\[#[0-9A-F]{6}\]|\[/\]", "")
                insertString(Cursore, Riga & vbLf, False)
            Next
        End Sub

        ''' <summary>
        ''' The text form of the text: a line a paragraph, each table as its block.
        ''' </summary>
        Public Function Righe() As List(Of String)
            Dim Risultato As New List(Of String)
            Dim Inizio As Integer = 0
            For i As Integer = 0 To Elementi.Count
                Dim Fine As Boolean = i = Elementi.Count
                Dim Tavola As Tabella = If(Fine, Nothing, TryCast(Elementi(i).Oggetto, Tabella))
                If Fine OrElse Tavola IsNot Nothing OrElse Elementi(i).Carattere = vbLf Then
                    Dim Linea As String = Marcato(Inizio, i)
                    If Linea <> "" OrElse Not (Fine OrElse Tavola IsNot Nothing) Then Risultato.Add("P: " & Linea)
                    If Tavola IsNot Nothing Then Risultato.AddRange(Tavola.Righe())
                    Inizio = i + 1
                End If
            Next
            Return Risultato
        End Function

        ''' <summary>
        ''' Elements Da to A (excluded) as one line, colour and bold runs marked.
        ''' </summary>
        Public Function Marcato(ByVal Da As Integer, ByVal A As Integer) As String
            Dim Linea As New StringBuilder()
            Dim Aperta As String = ""
            For i As Integer = Da To A - 1
                Dim e As Elemento = Elementi(i)
                Dim Segno As String = ""
                If e.Oggetto Is Nothing Then Segno = Segni(e.Proprieta)
                If Segno <> Aperta Then
                    Linea.Append(Chiusura(Aperta)).Append(Segno)
                    Aperta = Segno
                End If
                If TypeOf e.Oggetto Is OggettoGrafico Then
                    Linea.Append(e.Oggetto.ToString())
                ElseIf e.Oggetto Is Nothing Then
                    Linea.Append(e.Carattere)
                End If
            Next
            Return Linea.Append(Chiusura(Aperta)).ToString()
        End Function

        Private Shared Function Segni(ByVal Proprieta As Dictionary(Of String, Object)) As String
            Dim Risultato As String = ""
            Dim Valore As Object = Nothing
            If Proprieta.TryGetValue("CharWeight", Valore) AndAlso Convert.ToDouble(Valore) >= 150 Then Risultato = "**"
            If Proprieta.TryGetValue("CharColor", Valore) Then
                Dim Colore As Long = Convert.ToInt64(Valore) And &HFFFFFF
                If Colore <> 0 Then Risultato &= "[#" & Colore.ToString("X6") & "]"
            End If
            Return Risultato
        End Function

        Private Shared Function Chiusura(ByVal Segno As String) As String
            Return If(Segno.Contains("[#"), "[/]", "") & If(Segno.StartsWith("**"), "**", "")
        End Function

    End Class

    ''' <summary>
    ''' A text cursor: Posizione is where it stands, Ancora the other end of its selection. The
    ''' properties set on it go to the text inserted next and to the characters it selects.
    ''' </summary>
    Public Class CursoreTesto
        Inherits OggettoUno

        Public ReadOnly Testo As Testo
        Public Posizione As Integer
        Public Ancora As Integer

        Public Sub New(ByVal Testo As Testo)
            Me.Testo = Testo
        End Sub

        Public Overrides Sub setPropertyValue(ByVal Nome As String, ByVal Valore As Object)
            MyBase.setPropertyValue(Nome, Valore)
            ' In an empty text they go to its paragraph, and so to the text that it is given next.
            If Testo.Elementi.Count = 0 Then Testo.setPropertyValue(Nome, Valore)
            For i As Integer = Math.Min(Posizione, Ancora) To Math.Min(Math.Max(Posizione, Ancora), Testo.Elementi.Count) - 1
                If Testo.Elementi(i).Oggetto Is Nothing Then
                    Testo.Elementi(i).Proprieta = New Dictionary(Of String, Object)(Testo.Elementi(i).Proprieta, StringComparer.OrdinalIgnoreCase)
                    Testo.Elementi(i).Proprieta(Nome) = Valore
                End If
            Next
        End Sub

        Private Function Vai(ByVal Dove As Integer, ByVal Estendi As Boolean) As Boolean
            Dim Nuova As Integer = Math.Max(0, Math.Min(Dove, Testo.Elementi.Count))
            Posizione = Nuova
            If Not Estendi Then Ancora = Nuova
            Return Nuova = Dove
        End Function

        Public Function goLeft(ByVal Quanti As Integer, ByVal Estendi As Boolean) As Boolean
            Return Vai(Posizione - Quanti, Estendi)
        End Function

        Public Function goRight(ByVal Quanti As Integer, ByVal Estendi As Boolean) As Boolean
            Return Vai(Posizione + Quanti, Estendi)
        End Function

        Public Sub gotoStart(ByVal Estendi As Boolean)
            Vai(0, Estendi)
        End Sub

        Public Sub gotoEnd(ByVal Estendi As Boolean)
            Vai(Testo.Elementi.Count, Estendi)
        End Sub

        Public Sub gotoRange(ByVal Intervallo As CursoreTesto, ByVal Estendi As Boolean)
            Vai(Intervallo.Posizione, Estendi)
        End Sub

        Public Function getText() As Object
            Return Testo
        End Function

        Public Sub insertDocumentFromURL(ByVal Url As String, ByVal Argomenti As Object)
            Testo.InserisciFile(PercorsoDaUrl(Url), Posizione)
        End Sub

        Public Sub CancellaSelezione()
            Dim Da As Integer = Math.Min(Posizione, Ancora)
            Testo.Elementi.RemoveRange(Da, Math.Min(Math.Max(Posizione, Ancora), Testo.Elementi.Count) - Da)
            Posizione = Da
            Ancora = Da
        End Sub

    End Class

    Public Class CellaTesto
        Inherits Testo

        Public Property [String] As String
            Get
                Return Semplice().Replace(ChrW(0), "")
            End Get
            Set(ByVal value As String)
                Elementi.Clear()
                Elementi.AddRange(value.Select(Function(c) New Elemento With {.Carattere = c, .Proprieta = New Dictionary(Of String, Object)(Proprieta, StringComparer.OrdinalIgnoreCase)}))
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A Writer table of named cells, A1 for the first column of the first row.
    ''' </summary>
    Public Class Tabella
        Inherits OggettoUno

        Public ReadOnly Celle As New Dictionary(Of String, CellaTesto)
        Private NumeroRighe, NumeroColonne As Integer

        Public Sub initialize(ByVal Righe As Integer, ByVal Colonne As Integer)
            NumeroRighe = Righe
            NumeroColonne = Colonne
            For r As Integer = 1 To Righe
                For c As Integer = 1 To Colonne
                    Celle(Chr(64 + c) & r) = New CellaTesto()
                Next
            Next
        End Sub

        Public Function getCellByName(ByVal Nome As String) As Object
            If Not Celle.ContainsKey(Nome) Then Throw New ArgumentException("Cella inesistente: " & Nome)
            Return Celle(Nome)
        End Function

        Public Function Righe() As List(Of String)
            Dim Risultato As New List(Of String) From {("T: tabella " & NumeroRighe & "x" & NumeroColonne & " " & ProprietaInTesto()).TrimEnd()}
            For r As Integer = 1 To NumeroRighe
                Risultato.Add("T: " & String.Join(" | ", Enumerable.Range(1, NumeroColonne).Select(Function(c) Celle(Chr(64 + c) & r).Marcato(0, Celle(Chr(64 + c) & r).Elementi.Count).Replace(vbLf, " "))))
            Next
            Return Risultato
        End Function

    End Class

    Public Class OggettoGrafico
        Inherits OggettoUno

        Public Overrides Function ToString() As String
            Dim Immagine As Grafica = TryCast(getPropertyValue("Graphic"), Grafica)
            Return "[immagine " & If(Immagine Is Nothing, "?", Immagine.Percorso) & " " & Convert.ToString(getPropertyValue("Width")) & "x" & Convert.ToString(getPropertyValue("Height")) & "]"
        End Function

    End Class

    Public Class RaccoltaOggetti

        Private ReadOnly Oggetti As List(Of Object)

        Public Sub New(ByVal Oggetti As IEnumerable(Of Object))
            Me.Oggetti = Oggetti.ToList()
        End Sub

        ''' <summary>
        ''' An index out of range raises the list's ArgumentOutOfRangeException, not the suite's
        ''' com.sun.star.lang.IndexOutOfBoundsException.
        ''' </summary>
        Public Function getByIndex(ByVal Indice As Integer) As Object
            Return Oggetti(Indice)
        End Function

    End Class

    Public Class DescrittoreSostituzione
        Public Cerca As String = ""
        Public Nuova As String = ""

        Public Sub setSearchString(ByVal Stringa As String)
            Cerca = Stringa
        End Sub

        Public Sub setReplaceString(ByVal Stringa As String)
            Nuova = Stringa
        End Sub
    End Class

    Public Class ControllerVista

        Public Selezione As Object
        Private ReadOnly Cursore As CursoreTesto

        Public Sub New(ByVal Documento As DocumentoTesto)
            Cursore = New CursoreTesto(Documento.Text)
        End Sub

        ''' <summary>
        ''' This stub records any object and always returns True. Nothing in a view changes, and
        ''' only a table recorded here is acted on by the ".uno:SetOptimalColumnWidth" dispatch.
        ''' </summary>
        Public Function [select](ByVal Oggetto As Object) As Boolean
            Selezione = Oggetto
            Return True
        End Function

        Public Function getViewCursor() As Object
            Return Cursore
        End Function

        Public ReadOnly Property Frame As Object
            Get
                Return New CorniceVista With {.Controller = Me}
            End Get
        End Property

    End Class

    Public Class CorniceVista
        Public Controller As ControllerVista
    End Class

    Public Class DocumentoTesto
        Inherits Documento

        Public ReadOnly Property Text As New Testo()
        Private ReadOnly Vista As ControllerVista

        Public Sub New()
            Vista = New ControllerVista(Me)
        End Sub

        Public Function getText() As Object
            Return Text
        End Function

        ''' <summary>
        ''' This stub creates only text tables and graphic objects. Any other service name throws
        ''' ArgumentException, where the suite's document factory creates many more kinds.
        ''' </summary>
        Public Function createInstance(ByVal NomeServizio As String) As Object
            Select Case NomeServizio
                Case "com.sun.star.text.TextTable"
                    Return New Tabella()
                Case "com.sun.star.text.TextGraphicObject"
                    Return New OggettoGrafico()
            End Select
            Throw New ArgumentException("Servizio sconosciuto: " & NomeServizio)
        End Function

        Public Function getTextTables() As Object
            Return New RaccoltaOggetti(Text.Elementi.Select(Function(e) e.Oggetto).OfType(Of Tabella)())
        End Function

        Public Function getCurrentController() As Object
            Return Vista
        End Function

        Public ReadOnly Property CurrentController As Object
            Get
                Return Vista
            End Get
        End Property

        Public Function createReplaceDescriptor() As Object
            Return New DescrittoreSostituzione()
        End Function

        ''' <summary>
        ''' Only the descriptor's two strings are used. The search here is always ordinal and
        ''' literal. Options the suite's replace descriptor offers, such as SearchRegularExpression,
        ''' SearchCaseSensitive or SearchWords, are not honoured.
        ''' </summary>
        Public Function replaceAll(ByVal Descrittore As DescrittoreSostituzione) As Integer
            Return Text.Sostituisci(Descrittore.Cerca, Descrittore.Nuova)
        End Function

        Protected Overrides ReadOnly Property Tipo As String = "writer"

        Protected Overrides Function Contenuto() As IEnumerable(Of String)
            Return Text.Righe()
        End Function

    End Class

    ''' <summary>
    ''' A Calc document: its first sheet.
    ''' </summary>
    Public Class DocumentoCalcolo
        Inherits Documento

        Private ReadOnly Foglio As New Foglio()

        Public Function getSheets() As Object
            Return New RaccoltaOggetti({Foglio})
        End Function

        Protected Overrides ReadOnly Property Tipo As String = "calc"

        Protected Overrides Function Contenuto() As IEnumerable(Of String)
            Return Foglio.Righe()
        End Function

    End Class

    Public Class Foglio
        Inherits OggettoUno

        Private ReadOnly Celle As New SortedDictionary(Of Tuple(Of Integer, Integer), OggettoUno)
        Private ReadOnly Colonne As New SortedDictionary(Of Integer, OggettoUno)
        Private ReadOnly RigheFoglio As New SortedDictionary(Of Integer, OggettoUno)
        Private ReadOnly Intervalli As New List(Of Intervallo)

        ''' <summary>
        ''' Column 0 is A, 25 is Z, 26 is AA.
        ''' </summary>
        Public Shared Function NomeColonna(ByVal Colonna As Integer) As String
            Return If(Colonna >= 26, NomeColonna(Colonna \ 26 - 1), "") & Chr(65 + Colonna Mod 26)
        End Function

        Public Function getCellByPosition(ByVal Colonna As Integer, ByVal Riga As Integer) As Object
            Dim Chiave As Tuple(Of Integer, Integer) = Tuple.Create(Riga, Colonna)
            If Not Celle.ContainsKey(Chiave) Then Celle(Chiave) = New CellaCalcolo()
            Return Celle(Chiave)
        End Function

        Public Function getCellRangeByPosition(ByVal Colonna1 As Integer, ByVal Riga1 As Integer, ByVal Colonna2 As Integer, ByVal Riga2 As Integer) As Object
            Dim Nuovo As New Intervallo With {.Nome = NomeColonna(Colonna1) & (Riga1 + 1) & ":" & NomeColonna(Colonna2) & (Riga2 + 1)}
            Intervalli.Add(Nuovo)
            Return Nuovo
        End Function

        Public Function Rows(ByVal Riga As Integer) As Object
            If Not RigheFoglio.ContainsKey(Riga) Then RigheFoglio(Riga) = New OggettoUno()
            Return RigheFoglio(Riga)
        End Function

        Public Function getColumns() As Object
            Return Me
        End Function

        Public Function getByIndex(ByVal Colonna As Integer) As Object
            If Not Colonne.ContainsKey(Colonna) Then Colonne(Colonna) = New OggettoUno()
            Return Colonne(Colonna)
        End Function

        ''' <summary>
        ''' A new border line each time, as a struct is.
        ''' </summary>
        Public ReadOnly Property LeftBorder As Object
            Get
                Return New OggettoUno()
            End Get
        End Property

        Public Function Righe() As List(Of String)
            Dim Risultato As New List(Of String) From {"foglio: " & ProprietaInTesto()}
            Risultato.AddRange(Colonne.Select(Function(c) "colonna " & NomeColonna(c.Key) & ": " & c.Value.ProprietaInTesto()))
            Risultato.AddRange(RigheFoglio.Select(Function(r) "riga " & (r.Key + 1) & ": " & r.Value.ProprietaInTesto()))
            Risultato.AddRange(Intervalli.Select(Function(i) "intervallo " & i.Nome & ":" & If(i.Unito, " unito", "") & " " & i.ProprietaInTesto()))
            Risultato.AddRange(Celle.Select(Function(c) NomeColonna(c.Key.Item2) & (c.Key.Item1 + 1) & " = """ & DirectCast(c.Value, CellaCalcolo).Stringa & """ " & c.Value.ProprietaInTesto()))
            Return Risultato
        End Function

    End Class

    Public Class Intervallo
        Inherits OggettoUno
        Public Nome As String
        Public Unito As Boolean

        Public Sub merge(ByVal Unisci As Boolean)
            Unito = Unisci
        End Sub
    End Class

    Public Class CellaCalcolo
        Inherits OggettoUno
        Public Stringa As String = ""

        Public Sub SetString(ByVal Testo As String)
            Stringa = Testo
        End Sub
    End Class

End Namespace
