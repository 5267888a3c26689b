Imports System.Reflection

''' <summary>
''' What the tests need to reach the programs' windows as a user does: the controls and handlers
''' the forms keep to themselves, and an answer to the next dialog or message box they open.
''' </summary>
Public Module Aiuti

    Private Const Tutti As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    Public Function Membro(ByVal Oggetto As Object, ByVal Nome As String) As Object
        Dim Tipo As Type = Oggetto.GetType()
        Do While Tipo IsNot Nothing
            Dim p As PropertyInfo = Tipo.GetProperty(Nome, Tutti)
            If p IsNot Nothing Then Return p.GetValue(Oggetto)
            Dim c As FieldInfo = Tipo.GetField(Nome, Tutti)
            If c IsNot Nothing Then Return c.GetValue(Oggetto)
            Tipo = Tipo.BaseType
        Loop
        Throw New MissingMemberException(Nome)
    End Function

    Public Function Chiama(ByVal Oggetto As Object, ByVal Nome As String, ByVal ParamArray Argomenti As Object()) As Object
        Return Oggetto.GetType().GetMethod(Nome, Tutti).Invoke(Oggetto, Argomenti)
    End Function

    ''' <summary>
    ''' Runs Risposta on the next dialog box that opens (the CommonDialog itself for file, folder
    ''' and colour dialogs, else the form), then closes it with OK (for a file dialog, the name it was given). Returns what the box showed.
    ''' </summary>
    Public Function Rispondi(ByVal Risposta As Action(Of Object)) As Func(Of String)
        Dim Mostrato As String = Nothing
        Dim Orologio As New Timer() With {.Interval = 100}
        AddHandler Orologio.Tick,
            Sub()
                For Each Finestra As Form In Application.OpenForms
                    If Not Finestra.Modal Then Continue For
                    Orologio.Stop()
                    Mostrato = Finestra.Text & " " & TestiDi(Finestra)
                    ' Mono's message box draws its text itself.
                    If Finestra.GetType().Name = "MessageBoxForm" Then Mostrato &= " " & Membro(Finestra, "msgbox_text")
                    Dim Dialogo As Object = If(Finestra.GetType().Name = "DialogForm", Membro(Finestra, "owner"), Finestra)
                    Risposta(Dialogo)
                    If TypeOf Dialogo Is FileDialog Then
                        ' Mono's file dialog takes the name only from its own box and button.
                        DirectCast(Membro(Dialogo, "fileNameComboBox"), Control).Text = Dialogo.FileName
                        DirectCast(Membro(Dialogo, "openSaveButton"), Button).PerformClick()
                    Else
                        Finestra.DialogResult = DialogResult.OK
                    End If
                    Exit For
                Next
            End Sub
        Orologio.Start()
        Return Function() Mostrato
    End Function

    Public Sub Cancella(ByVal Cartella As String, ByVal Modello As String)
        For Each Vecchio As String In IO.Directory.GetFiles(Cartella, Modello)
            IO.File.Delete(Vecchio)
        Next
    End Sub

    Public Function TestiDi(ByVal Controllo As Control) As String
        Dim Testo As String = Controllo.Text
        For Each Figlio As Control In Controllo.Controls
            Testo &= " " & TestiDi(Figlio)
        Next
        Return Testo
    End Function

End Module
