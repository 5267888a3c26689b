' Stand-in for the office suite's automation (com.sun.star.ServiceManager), which LibBririvex's
' clsOO_Testo and ClsOO_Calcolo drive through CreateObject and late binding. The suite is a whole
' host program and is not rebuilt: this keeps Writer and Calc documents in memory, as the calls
' build them, and storeToURL writes them in a plain text form of its own (see Documento.vb).
' Only the members that the two classes call are here.
Imports System.Dynamic
Imports System.IO

Namespace com.sun.star

    Public Class ServiceManager

        Public Function createInstance(ByVal NomeServizio As String) As Object
            Select Case NomeServizio
                Case "com.sun.star.frame.Desktop"
                    Return Ufficio.Desktop
                Case "com.sun.star.graphic.GraphicProvider"
                    Return New FornitoreGrafica()
                Case "com.sun.star.frame.DispatchHelper"
                    Return New AiutoComandi()
            End Select
            Throw New ArgumentException("Servizio sconosciuto: " & NomeServizio)
        End Function

        Public Function Bridge_GetStruct(ByVal NomeStruttura As String) As Object
            If NomeStruttura <> "com.sun.star.beans.PropertyValue" Then Throw New ArgumentException(NomeStruttura)
            Return New ValoreProprieta()
        End Function

    End Class

    ''' <summary>
    ''' com.sun.star.beans.PropertyValue.
    ''' </summary>
    Public Class ValoreProprieta
        Public Name As String
        Public Value As Object
    End Class

    ''' <summary>
    ''' Any object of the suite: the properties set on it, by name or through setPropertyValue,
    ''' are kept and read back by name, in any case.
    ''' </summary>
    Public Class OggettoUno
        Inherits DynamicObject

        Public ReadOnly Proprieta As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Overridable Sub setPropertyValue(ByVal Nome As String, ByVal Valore As Object)
            Proprieta(Nome) = Valore
        End Sub

        Public Function getPropertyValue(ByVal Nome As String) As Object
            Dim Valore As Object = Nothing
            Proprieta.TryGetValue(Nome, Valore)
            Return Valore
        End Function

        Public Overrides Function TrySetMember(ByVal binder As SetMemberBinder, ByVal value As Object) As Boolean
            setPropertyValue(binder.Name, value)
            Return True
        End Function

        Public Overrides Function TryGetMember(ByVal binder As GetMemberBinder, ByRef result As Object) As Boolean
            Return Proprieta.TryGetValue(binder.Name, result)
        End Function

        ''' <summary>
        ''' The properties as "Nome=valore" pairs in name order, for the text form.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "{" & ProprietaInTesto() & "}"
        End Function

        Public Function ProprietaInTesto() As String
            Return String.Join(" ", Proprieta.Keys.OrderBy(Function(k) k, StringComparer.OrdinalIgnoreCase).Select(Function(k) k & "=" & Convert.ToString(Proprieta(k))))
        End Function
    End Class

    ''' <summary>
    ''' The one office that every ServiceManager reaches.
    ''' </summary>
    Public Module Ufficio

        Public ReadOnly Desktop As New Scrivania()

        ''' <summary>
        ''' file:///C|/a%20b.odt (as ConvertToUrl makes it) gives C:/a b.odt; file:////tmp/a gives
        ''' /tmp/a.
        ''' </summary>
        Public Function PercorsoDaUrl(ByVal Url As String) As String
            If Not Url.StartsWith("file:///") Then Throw New ArgumentException("Indirizzo non valido: " & Url)
            Return Url.Substring(8).Replace("|", ":").Replace("%20", " ")
        End Function

        ''' <summary>
        ''' The suite takes each argument as a PropertyValue: an empty slot makes the call fail.
        ''' </summary>
        Public Sub ControllaArgomenti(ByVal Argomenti As Object)
            For Each a As Object In Argomenti
                If Not TypeOf a Is ValoreProprieta Then Throw New ArgumentException("Argomento non convertibile in PropertyValue")
            Next
        End Sub

        Public Function Argomento(ByVal Argomenti As Object, ByVal Nome As String) As Object
            If Argomenti Is Nothing Then Return Nothing
            ControllaArgomenti(Argomenti)
            For Each a As Object In Argomenti
                If DirectCast(a, ValoreProprieta).Name = Nome Then Return DirectCast(a, ValoreProprieta).Value
            Next
            Return Nothing
        End Function

    End Module

    ''' <summary>
    ''' com.sun.star.frame.Desktop.
    ''' </summary>
    Public Class Scrivania

        Private Corrente As Object

        Public Function loadComponentFromURL(ByVal Url As String, ByVal Cornice As String, ByVal Opzioni As Integer, ByVal Argomenti As Object) As Object
            ControllaArgomenti(Argomenti)
            Select Case Url
                Case "private:factory/swriter"
                    Corrente = New DocumentoTesto()
                Case "private:factory/scalc"
                    Corrente = New DocumentoCalcolo()
                Case Else
                    Dim Letto As New DocumentoTesto()
                    Letto.Text.InserisciFile(PercorsoDaUrl(Url), 0)
                    Corrente = Letto
            End Select
            Return Corrente
        End Function

        Public Function getCurrentComponent() As Object
            Return Corrente
        End Function

    End Class

    ''' <summary>
    ''' com.sun.star.graphic.GraphicProvider: queryGraphic loads the picture that the URL names.
    ''' </summary>
    Public Class FornitoreGrafica

        Public Function queryGraphic(ByVal Argomenti As Object) As Object
            Dim Percorso As String = PercorsoDaUrl(Argomento(Argomenti, "URL"))
            Using Immagine As System.Drawing.Image = System.Drawing.Image.FromFile(Percorso)
                Return New Grafica With {.Percorso = Percorso, .Pixel = Immagine.Size}
            End Using
        End Function

    End Class

    Public Class Grafica
        Public Percorso As String
        Public Pixel As System.Drawing.Size
    End Class

    ''' <summary>
    ''' com.sun.star.frame.DispatchHelper: the one command the classes send.
    ''' </summary>
    Public Class AiutoComandi

        Public Sub executeDispatch(ByVal Cornice As Object, ByVal Comando As String, ByVal Destinazione As String, ByVal Opzioni As Integer, ByVal Argomenti As Object)
            If Comando <> ".uno:SetOptimalColumnWidth" Then Throw New NotSupportedException(Comando)
            Dim Tabella As Tabella = TryCast(DirectCast(Cornice, CorniceVista).Controller.Selezione, Tabella)
            If Tabella IsNot Nothing Then Tabella.setPropertyValue("OptimalColumnWidth", True)
        End Sub

    End Class

    ''' <summary>
    ''' StyleFamilies.getByName("PageStyles").getByName(any name): the document's page style.
    ''' </summary>
    Public Class FamiglieStili

        Private ReadOnly Pagina As OggettoUno

        Public Sub New(ByVal Pagina As OggettoUno)
            Me.Pagina = Pagina
        End Sub

        Public Function getByName(ByVal Nome As String) As Object
            If Nome = "PageStyles" Then Return New FamiglieStili(Pagina)
            Return Pagina
        End Function

    End Class

    ''' <summary>
    ''' A document of either kind: its page style, store and close.
    ''' </summary>
    Public MustInherit Class Documento
        Inherits OggettoUno

        Public ReadOnly Pagina As New OggettoUno()

        ''' <summary>
        ''' A4 upright, until the page style is set.
        ''' </summary>
        Public Sub New()
            Pagina.setPropertyValue("IsLandscape", False)
            Pagina.setPropertyValue("Width", 21000)
            Pagina.setPropertyValue("Height", 29700)
        End Sub

        Public ReadOnly Property StyleFamilies As Object
            Get
                Return New FamiglieStili(Pagina)
            End Get
        End Property

        Public Sub storeToURL(ByVal Url As String, ByVal Argomenti As Object)
            Dim Righe As New List(Of String) From {"OFFICE-STANDIN " & Tipo}
            Dim Filtro As Object = Argomento(Argomenti, "FilterName")
            If Filtro IsNot Nothing Then Righe.Add("filtro: " & Filtro)
            Righe.Add("pagina: " & If(CBool(If(Pagina.getPropertyValue("IsLandscape"), False)), "orizzontale", "verticale") & " " & Pagina.ProprietaInTesto())
            Righe.AddRange(Contenuto())
            File.WriteAllLines(PercorsoDaUrl(Url), Righe)
        End Sub

        ''' <summary>
        ''' No window or file stays open in the stand-in: there is nothing to release.
        ''' </summary>
        Public Sub close(ByVal Delega As Boolean)
        End Sub

        Protected MustOverride ReadOnly Property Tipo As String
        Protected MustOverride Function Contenuto() As IEnumerable(Of String)

    End Class

End Namespace
