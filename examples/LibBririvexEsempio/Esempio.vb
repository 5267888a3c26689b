' The library's one short example: a window that hosts LibBririvex's five controls and calls its
' report classes, as a program that uses the library would.
Imports System.ComponentModel
Imports LibBririvex

Public Class Esempio
    Inherits Form

    Private ReadOnly Orizzontale As New ctrlEsattiErratiOrizzontale()
    Private ReadOnly Verticale As New ctrlEsattiErratiVerticale()
    Private ReadOnly Cattura As New ctrlCatturaSchermo()
    ''' <summary>
    ''' AllowUserToAddRows is off, so the grid shows only the two rows added in New and no blank row
    ''' for new entries.
    ''' </summary>
    Private ReadOnly Griglia As New DataGridView() With {.Width = 300, .Height = 120, .AllowUserToAddRows = False}

    Public Shared Sub Main()
        Application.Run(New Esempio())
    End Sub

    Public Sub New()
        Text = "LibBririvex - esempio"
        ClientSize = New Size(1850, 1000)
        Dim Pannello As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .AutoScroll = True}
        Controls.Add(Pannello)
        Verticale.TipoImmagini = 1
        Griglia.Columns.Add("Nome", "Nome")
        Griglia.Columns.Add("Voto", "Voto")
        Griglia.Rows.Add("Anna", 8)
        Griglia.Rows.Add("Luca", 7)
        ' The ellipse is drawn again each time the control repaints, so the capture control always
        ' shows a shape.
        AddHandler Cattura.Paint, Sub(s, e) e.Graphics.FillEllipse(Brushes.SteelBlue, 60, 60, 300, 200)
        ' Controls go into the flow panel in this order. The Esatto, Errato and Azzera buttons
        ' each drive both counters with one click.
        Pannello.Controls.AddRange({Orizzontale, Verticale,
            Pulsante("Esatto", AddressOf Orizzontale.Esatto, AddressOf Verticale.Esatto),
            Pulsante("Errato", AddressOf Orizzontale.Errato, AddressOf Verticale.Errato),
            Pulsante("Azzera", AddressOf Orizzontale.Azzera, AddressOf Verticale.Azzera),
            New ctrlImpostaRinforzo(), New ctrlImpostaScansione(), Cattura,
            Pulsante("Cattura", Sub() Cattura.CatturaImmagine("Rad", 205)),
            Pulsante("Rapporto PDF", AddressOf RapportoPdf), Griglia,
            Pulsante("Stampa griglia", AddressOf StampaGriglia)})
    End Sub

    ''' <summary>
    ''' On each click, the actions run in the order given. With no actions, the button does nothing.
    ''' </summary>
    Private Shared Function Pulsante(ByVal Testo As String, ByVal ParamArray Azioni As Action()) As Button
        Dim Nuovo As New Button() With {.Text = Testo, .AutoSize = True}
        AddHandler Nuovo.Click, Sub() Array.ForEach(Azioni, Sub(a) a())
        Return Nuovo
    End Function

    Private Sub RapportoPdf()
        clsOO_Testo.ControllaPresenzaOpenOffice()
        clsOO_Testo.CreaNuovoDocumento()
        clsOO_Testo.InserisciData()
        clsOO_Testo.InserisciTitolo("Le mie catture")
        clsOO_Testo.CreaReportImmaginiTabellaDueColonne()
        ' Only Win32Exception from saving is caught. Other failures in these steps reach the click
        ' handler.
        Try
            clsOO_Testo.SalvaPDF()
        Catch ex As Win32Exception
            ' The PDF is written; under Mono no desktop program opens it.
        End Try
    End Sub

    Private Sub StampaGriglia()
        ClsOO_Calcolo.StampaGriglia(Griglia, "Voti")
        ' Foglio is typed Object, so these calls are late-bound. It takes the component that is
        ' current after StampaGriglia and writes it to griglia.txt in the program folder.
        Dim Foglio As Object = CreateObject("com.sun.star.ServiceManager").createInstance("com.sun.star.frame.Desktop").getCurrentComponent()
        Foglio.storeToURL(ClsOO_Calcolo.ConvertToUrl(clsGestioneCartelle.NomeCartellaProgramma & "griglia.txt"), ClsOO_Calcolo.m_NessunParametro())
    End Sub

End Class
