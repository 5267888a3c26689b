''' <summary>
''' A score panel that counts correct and wrong answers. Esatto and Errato each add one to their
''' counter, rewrite the matching label as caption, space and number, and show either the yes or the
''' no picture. Azzera resets both counts and hides both pictures, while NessunaFaccia only hides
''' them. Captions, label colour and font size can be set, but a caption change appears only at the
''' next label rewrite.
''' </summary>
Public Class ctrlEsattiErratiOrizzontale

    Private m_Esatti As Integer = 0
    Private m_Errati As Integer = 0

    Private m_StringaEsatti As String = "Esatti"
    Private m_StringaErrati As String = "Errati"
    Private m_DimensioneFont As Integer = 10
    Private m_ColoreEtichette As Color = Color.Black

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
    ''' <summary>
    ''' Runs whenever a child control is added. It sets both labels from the current counts and
    ''' shows the yes picture.
    ''' </summary>
    Private Sub EsattiErratiOrizzontale_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

        EtichettaEsatti.Text = StringaEsatti & " " & m_Esatti.ToString
        EtichettaErrati.Text = StringaErrati & " " & m_Errati.ToString
        ImgSi.Visible = True
        ImgNo.Visible = False

    End Sub
    Public Property StringaEsatti() As String
        Get
            Return m_StringaEsatti
        End Get
        Set(ByVal value As String)
            m_StringaEsatti = value
        End Set
    End Property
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
            ' Keeps the font family of the correct label and forces the regular style. One Font
            ' object is then shared by both labels.
            Dim NuovoFont As New System.Drawing.Font(EtichettaEsatti.Font.Name, DimensioneFont, System.Drawing.FontStyle.Regular)
            EtichettaErrati.Font = NuovoFont
            EtichettaEsatti.Font = NuovoFont
        End Set
    End Property
    ''' <summary>
    ''' An empty name leaves that picture unchanged. A file that cannot be loaded is ignored
    ''' silently, and the old picture stays.
    ''' </summary>
    Public Sub ImpostaImmagini(ByVal NomeFileImmagineSi As String, ByVal NomeFileImmagineNo As String)

        Try
            If Not (NomeFileImmagineSi = "") Then
                Try
                    Dim BitmapSi As System.Drawing.Bitmap
                    BitmapSi = New System.Drawing.Bitmap(NomeFileImmagineSi)
                    Dim Precedente As System.Drawing.Image = ImgSi.Image
                    ImgSi.Image = BitmapSi
                    ' The picture it replaces is released, with its lock on its file.
                    If Precedente IsNot Nothing Then Precedente.Dispose()
                Catch ex As Exception

                End Try
            End If

            If Not (NomeFileImmagineNo = "") Then
                Try
                    Dim BitmapNo As System.Drawing.Bitmap
                    BitmapNo = New System.Drawing.Bitmap(NomeFileImmagineNo)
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

        ' For example, after two correct answers this makes three, and with the default caption
        ' the label reads Esatti 3.
        m_Esatti = m_Esatti + 1

        EtichettaEsatti.Text = StringaEsatti & " " & m_Esatti.ToString

        ImgSi.Visible = True
        ImgNo.Visible = False

    End Sub

    Public Sub Errato()

        m_Errati = m_Errati + 1

        EtichettaErrati.Text = StringaErrati & " " & m_Errati.ToString

        ImgSi.Visible = False
        ' Only one picture is visible at a time, reflecting the latest answer.
        ImgNo.Visible = True

    End Sub

    Public Sub NessunaFaccia()
        ImgSi.Visible = False
        ImgNo.Visible = False
    End Sub

    Public Sub Azzera()
        m_Esatti = 0
        m_Errati = 0
        EtichettaEsatti.Text = StringaEsatti & " " & m_Esatti.ToString
        EtichettaErrati.Text = StringaErrati & " " & m_Errati.ToString
        ' Unlike the ControlAdded handler, a reset shows neither picture.
        ImgSi.Visible = False
        ImgNo.Visible = False
    End Sub

End Class
