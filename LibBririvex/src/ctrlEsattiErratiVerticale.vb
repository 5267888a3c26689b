''' <summary>
''' A user control that keeps running counts of correct and wrong conversions, shows each count
''' beside its caption in a label, and shows a "yes" or "no" picture for the last outcome. Esatto
''' and Errato raise their counter, rewrite their own label and show one picture; NessunaFaccia
''' hides both pictures; Azzera zeroes both counters and labels. Label text is rebuilt only by these
''' methods and by the ControlAdded handler, so caption changes take effect at the next such call.
''' </summary>
Public Class ctrlEsattiErratiVerticale

#Region "Dichiarazioni"

    Private m_Esatti As Integer = 0                 'Numero di conversioni esatte
    Private m_Errati As Integer = 0                 'Numero di conversioni errate
    Private m_StringaEsatti As String = "Esatti"    'String da visualizzare per conversione esatta
    Private m_StringaErrati As String = "Errati"    'String da visualizzare per conversione errata
    Private m_DimensioneFont As Integer = 10        'Dimensione del font delle etichette
    Private m_ColoreEtichette As Color = Color.Black    'Colore delle etichette 
    Private m_TipoImmagini As Integer = 0

#End Region

#Region "Proprieta"

    Public ReadOnly Property QuantiEsatti() As Integer
        Get
            Return m_Esatti
        End Get
    End Property

    Public ReadOnly Property QuantiErrati() As Integer
        Get
            Return m_Errati
        End Get
    End Property

    Public WriteOnly Property TipoImmagini() As Integer
        Set(ByVal value As Integer)
            m_TipoImmagini = value
            ' Only the value 1 has an effect, loading the si1/no1 resource pictures; any other
            ' value is stored and leaves the pictures unchanged.
            Select Case m_TipoImmagini
                Case 1
                    ImgSi.Image = My.Resources.si1
                    ImgNo.Image = My.Resources.no1
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Setting the caption does not rewrite the label; it appears at the next Esatto, Azzera or
    ''' ControlAdded call.
    ''' </summary>
    Public Property StringaEsatti() As String
        Get
            Return m_StringaEsatti
        End Get
        Set(ByVal value As String)
            m_StringaEsatti = value
        End Set
    End Property

    ''' <summary>
    ''' As with StringaEsatti, the new caption shows only from the next Errato, Azzera or
    ''' ControlAdded call.
    ''' </summary>
    Public Property StringaErrati() As String
        Get
            Return m_StringaErrati
        End Get
        Set(ByVal value As String)
            m_StringaErrati = value
        End Set
    End Property

    Public Property ColoreEtichette() As Color
        Get
            Return m_ColoreEtichette
        End Get
        Set(ByVal value As Color)
            m_ColoreEtichette = value
            EtichettaErrati.ForeColor = m_ColoreEtichette
            EtichettaEsatti.ForeColor = m_ColoreEtichette
        End Set
    End Property

    Public Property DimensioneFont() As Integer
        Get
            Return m_DimensioneFont
        End Get
        Set(ByVal value As Integer)
            m_DimensioneFont = value
            ' Reads the property just set, keeps the Esatti label's font family and resets the
            ' style to Regular; both labels then share this one Font object.
            Dim NuovoFont As New Font(EtichettaEsatti.Font.Name, DimensioneFont, FontStyle.Regular)
            EtichettaErrati.Font = NuovoFont
            EtichettaEsatti.Font = NuovoFont
        End Set
    End Property
#End Region

#Region "Metodi Pubblici"

    ''' <summary>
    ''' An empty file name leaves that picture unchanged, and the two pictures load independently,
    ''' so a failing first file does not stop the second.
    ''' </summary>
    Public Sub ImpostaImmagini(ByVal NomeFileImmagineSi As String, ByVal NomeFileImmagineNo As String)
        Try
            If NomeFileImmagineSi <> "" Then
                Try
                    Dim BitmapSi As New System.Drawing.Bitmap(NomeFileImmagineSi)
                    Dim Precedente As System.Drawing.Image = ImgSi.Image
                    ImgSi.Image = BitmapSi
                    ' The picture it replaces is released, with its lock on its file.
                    If Precedente IsNot Nothing Then Precedente.Dispose()
                Catch ex As Exception
                End Try
            End If
            If NomeFileImmagineNo <> "" Then
                Try
                    Dim BitmapNo As New System.Drawing.Bitmap(NomeFileImmagineNo)
                    Dim Precedente As System.Drawing.Image = ImgNo.Image
                    ImgNo.Image = BitmapNo
                    If Precedente IsNot Nothing Then Precedente.Dispose()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Esatto()
        m_Esatti += 1
        ' With the default caption, two calls give the label text "Esatti 2"; the Errati label is
        ' left as it was.
        EtichettaEsatti.Text = StringaEsatti & " " & m_Esatti.ToString()
        ImgSi.Visible = True
        ImgNo.Visible = False
    End Sub

    Public Sub Errato()
        m_Errati += 1
        EtichettaErrati.Text = StringaErrati & " " & m_Errati.ToString()
        ImgSi.Visible = False
        ImgNo.Visible = True
    End Sub

    ''' <summary>
    ''' The counters and labels are left untouched.
    ''' </summary>
    Public Sub NessunaFaccia()
        ImgSi.Visible = False
        ImgNo.Visible = False
    End Sub

    ''' <summary>
    ''' Afterwards both labels read their caption followed by " 0", and neither picture shows until
    ''' the next Esatto or Errato.
    ''' </summary>
    Public Sub Azzera()
        m_Esatti = 0
        m_Errati = 0
        EtichettaEsatti.Text = StringaEsatti & " " & m_Esatti.ToString()
        EtichettaErrati.Text = StringaErrati & " " & m_Errati.ToString()
        ImgSi.Visible = False
        ImgNo.Visible = False
    End Sub

#End Region

#Region "Eventi"

    ''' <summary>
    ''' Runs each time a child control is added, so the labels are rewritten with the current counts
    ''' and the "yes" picture is shown each time.
    ''' </summary>
    Private Sub ctrlEsattiErratiVerticale_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        EtichettaEsatti.Text = StringaEsatti & " " & m_Esatti.ToString()
        EtichettaErrati.Text = StringaErrati & " " & m_Errati.ToString()
        ImgSi.Visible = True
        ImgNo.Visible = False
    End Sub

#End Region
End Class
