' A user control for choosing an image and a .wav sound for each of two outcomes, Si and No, plus
' a switch for whether sounds are used. Paths arrive either through the public properties or by
' clicking the picture boxes and labels, which open file dialogs. Each path is kept in a field
' that is reset to empty when loading or playing that file fails. The checkbox and SuoniAttivi
' share m_SuoniAttivi, and both call ImpostaVisibilitaOggettiSuono to show or hide the sound
' labels and buttons.
Imports System.IO

Public Class ctrlImpostaRinforzo

    ''' <summary>
    ''' Shared by the SuoniAttivi setter and the checkbox handler; it alone decides whether the four
    ''' sound controls are visible.
    ''' </summary>
    Private m_SuoniAttivi As Boolean = True
    ''' <summary>
    ''' Each path field holds the last file that loaded or played without an exception, or an empty
    ''' string after a failure.
    ''' </summary>
    Private m_NomeImmagineSi As String = ""
    Private m_NomeImmagineNo As String = ""
    Private m_NomeSuonoSi As String = ""
    Private m_NomeSuonoNo As String = ""

    Public Property SuoniAttivi() As Boolean
        Get
            Return m_SuoniAttivi
        End Get
        Set(ByVal value As Boolean)
            m_SuoniAttivi = value
            ' Setting Checked raises CheckedChanged only when the value actually changes, so the
            ' explicit call below still refreshes visibility when Checked already matched.
            Me.CheckBoxSuoniAttivi.Checked = m_SuoniAttivi
            ImpostaVisibilitaOggettiSuono()
        End Set
    End Property

    Public Property NomeImmagineSi() As String
        Get
            Return m_NomeImmagineSi
        End Get
        Set(ByVal value As String)
            ' The field is assigned before loading, so the catch clears it on failure while the
            ' picture box keeps its old image. For example, a path to a text file makes FromFile
            ' throw, and NomeImmagineSi then reads back as an empty string.
            m_NomeImmagineSi = value
            Try
                Dim Precedente As Image = Me.PictureBoxSi.Image
                Me.PictureBoxSi.Image = Image.FromFile(m_NomeImmagineSi)
                ' The picture it replaces is released, with its lock on its file.
                If Precedente IsNot Nothing Then Precedente.Dispose()
            Catch ex As Exception
                m_NomeImmagineSi = ""
            End Try
        End Set
    End Property

    Public Property NomeImmagineNo() As String
        Get
            Return m_NomeImmagineNo
        End Get
        Set(ByVal value As String)
            ' Same rules as NomeImmagineSi, for the No picture box.
            m_NomeImmagineNo = value
            Try
                Dim Precedente As Image = Me.PictureBoxNo.Image
                Me.PictureBoxNo.Image = Image.FromFile(m_NomeImmagineNo)
                If Precedente IsNot Nothing Then Precedente.Dispose()
            Catch ex As Exception
                m_NomeImmagineNo = ""
            End Try
        End Set
    End Property

    Public Property NomeSuonoSi() As String
        Get
            Return m_NomeSuonoSi
        End Get
        Set(ByVal value As String)
            ' Only the file's existence is checked here, not whether it plays. A missing path, or
            ' an empty one (File.Exists returns False), clears both the field and the label.
            If File.Exists(value) Then
                m_NomeSuonoSi = value
                Me.LabelSuonoSi.Text = m_NomeSuonoSi
            Else
                m_NomeSuonoSi = ""
            End If
            Me.LabelSuonoSi.Text = m_NomeSuonoSi
        End Set
    End Property

    Public Property NomeSuonoNo() As String
        Get
            Return m_NomeSuonoNo
        End Get
        Set(ByVal value As String)
            If File.Exists(value) Then
                m_NomeSuonoNo = value
                Me.LabelSuonoNo.Text = m_NomeSuonoNo
            Else
                m_NomeSuonoNo = ""
            End If
            Me.LabelSuonoNo.Text = m_NomeSuonoNo
        End Set
    End Property

    ''' <summary>
    ''' Runs on user clicks, and also when the SuoniAttivi setter changes Checked.
    ''' </summary>
    Private Sub CheckBoxSuoniAttivi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSuoniAttivi.CheckedChanged
        m_SuoniAttivi = Me.CheckBoxSuoniAttivi.Checked
        ImpostaVisibilitaOggettiSuono()
    End Sub

    Private Sub ImpostaVisibilitaOggettiSuono()
        Me.LabelSuonoNo.Visible = m_SuoniAttivi
        Me.LabelSuonoSi.Visible = m_SuoniAttivi
        Me.PictureBoxSuonoSi.Visible = m_SuoniAttivi
        Me.PictureBoxSuonoNo.Visible = m_SuoniAttivi
    End Sub

    ''' <summary>
    ''' Unlike the property setter, this stores the path only after the image has loaded. A
    ''' cancelled dialog leaves the image and the field unchanged.
    ''' </summary>
    Private Sub PictureBoxSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxSi.Click
        Dim d As OpenFileDialog = New OpenFileDialog()
        If d.ShowDialog = DialogResult.OK Then

            Try
                Dim Precedente As Image = Me.PictureBoxSi.Image
                Me.PictureBoxSi.Image = Image.FromFile(d.FileName)
                If Precedente IsNot Nothing Then Precedente.Dispose()
                m_NomeImmagineSi = d.FileName
            Catch ex As Exception
                m_NomeImmagineSi = ""

            End Try

        End If
    End Sub

    Private Sub PictureBoxNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxNo.Click
        Dim d As OpenFileDialog = New OpenFileDialog()
        If d.ShowDialog = DialogResult.OK Then

            Try
                Dim Precedente As Image = Me.PictureBoxNo.Image
                Me.PictureBoxNo.Image = Image.FromFile(d.FileName)
                If Precedente IsNot Nothing Then Precedente.Dispose()
                m_NomeImmagineNo = d.FileName
            Catch ex As Exception
                m_NomeImmagineNo = ""

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Any exception from clsSuoni clears the stored path. The label is rewritten afterwards in
    ''' every case, so it then shows the empty value.
    ''' </summary>
    Private Sub PictureBoxSuonoSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxSuonoSi.Click
        Try

            Dim s As clsSuoni = New clsSuoni()
            s.FileName = m_NomeSuonoSi
            s.PlaySync()

        Catch ex As Exception
            m_NomeSuonoSi = ""

        End Try
        Me.LabelSuonoSi.Text = m_NomeSuonoSi

    End Sub
    Private Sub PictureBoxSuonoNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxSuonoNo.Click

        Try

            Dim s As clsSuoni = New clsSuoni()
            s.FileName = m_NomeSuonoNo
            s.PlaySync()

        Catch ex As Exception
            m_NomeSuonoNo = ""

        End Try

        Me.LabelSuonoNo.Text = m_NomeSuonoNo

    End Sub

    ''' <summary>
    ''' The filter limits the dialog to .wav files. The chosen file is played at once as a preview,
    ''' and a failure clears the path. Cancelling leaves both the path and the label untouched.
    ''' </summary>
    Private Sub LabelSuonoSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSuonoSi.Click
        Dim d As OpenFileDialog = New OpenFileDialog()
        d.Filter = "*.wav|*.wav"
        If d.ShowDialog = DialogResult.OK Then

            Try

                m_NomeSuonoSi = d.FileName
                Dim s As clsSuoni = New clsSuoni()
                s.FileName = m_NomeSuonoSi
                s.PlaySync()

            Catch ex As Exception
                m_NomeSuonoSi = ""

            End Try
            Me.LabelSuonoSi.Text = m_NomeSuonoSi

        End If

    End Sub

    ''' <summary>
    ''' Mirror of LabelSuonoSi_Click for the No sound.
    ''' </summary>
    Private Sub LabelSuonoNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSuonoNo.Click

        Dim d As OpenFileDialog = New OpenFileDialog()
        d.Filter = "*.wav|*.wav"
        If d.ShowDialog = DialogResult.OK Then

            Try

                m_NomeSuonoNo = d.FileName
                Dim s As clsSuoni = New clsSuoni()
                s.FileName = m_NomeSuonoNo
                s.PlaySync()

            Catch ex As Exception
                m_NomeSuonoNo = ""

            End Try
            Me.LabelSuonoNo.Text = m_NomeSuonoNo

        End If


    End Sub
End Class
