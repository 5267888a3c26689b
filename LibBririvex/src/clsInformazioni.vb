''' <summary>
''' The about box of the programs that use the library.
''' </summary>
Public Class clsInformazioni

    Public Enum QualiColori
        Predefiniti = 0
    End Enum

    ''' <summary>
    ''' Shows the program's name and version; Modale waits until the box is closed.
    ''' </summary>
    Public Shared Sub InformazioniMie(ByVal NomeProgramma As String, ByVal Versione As String, ByVal Colori As QualiColori, ByVal Modale As Boolean)
        Dim Finestra As New Form()
        Finestra.Text = "Informazioni"
        Finestra.StartPosition = FormStartPosition.CenterScreen
        Finestra.FormBorderStyle = FormBorderStyle.FixedDialog
        Finestra.MaximizeBox = False
        Finestra.MinimizeBox = False
        Finestra.ClientSize = New Size(320, 120)
        Dim Testo As New Label()
        Testo.Dock = DockStyle.Fill
        Testo.TextAlign = ContentAlignment.MiddleCenter
        Testo.Font = New Font("Verdana", 12)
        Testo.Text = NomeProgramma & vbCrLf & Versione
        Finestra.Controls.Add(Testo)
        If Modale Then
            Finestra.ShowDialog()
        Else
            Finestra.Show()
        End If
    End Sub

End Class
