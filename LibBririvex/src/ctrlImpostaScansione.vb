''' <summary>
''' A WinForms user control for choosing how input is given (mouse, keyboard, manual scanning or
''' automatic scanning), the scan interval, whether a custom cursor is used and whether clicking is
''' used. Each public property stores its value in a private field and pushes it to the matching
''' control. Each control's event handler writes user changes back into the same field, so fields
''' and controls stay in step in both directions. The radio buttons set the input type, and only
''' automatic scanning shows the interval label and scrollbar. The interval is stored as the
''' scrollbar position, in steps of 250 ms.
''' </summary>
Public Class ctrlImpostaScansione

    ''' <summary>
    ''' Each member has an explicit integer value, so converting the choice to or from Integer gives
    ''' a stable result.
    ''' </summary>
    Public Enum EnumTipoInput
        Mouse = 0
        ScansioneManuale = 1
        ScansioneAutomatica = 2
        Tastiera = 3
    End Enum

    Private m_TipoInput As EnumTipoInput = EnumTipoInput.Mouse
    ''' <summary>
    ''' Scan interval in steps of 250 ms, equal to the scrollbar position; for example 0 means 0 ms
    ''' and 4 means 1000 ms.
    ''' </summary>
    Private m_IntervalloScansione As Integer = 0
    Private m_UtilizzaCursorePersonalizzato As Boolean = True
    Private m_VisualizzaControlloPerClic As Boolean = False
    Private m_UtilizzaClic As Boolean = False

    Public Property TipoInput() As EnumTipoInput
        Get
            Return m_TipoInput
        End Get
        Set(ByVal value As EnumTipoInput)
            m_TipoInput = value

            ' Checking a radio button raises its CheckedChanged event when its state changes, and
            ' that handler refreshes the visibility of the scan controls. A value outside the four
            ' named members matches no case and leaves the buttons as they are.
            Select Case m_TipoInput
                Case EnumTipoInput.Mouse
                    RadioButtonMouse.Checked = True

                Case EnumTipoInput.Tastiera
                    RadioButtonTastiera.Checked = True

                Case EnumTipoInput.ScansioneManuale
                    RadioButtonScansioneManuale.Checked = True

                Case EnumTipoInput.ScansioneAutomatica
                    RadioButtonScansioneAutomatica.Checked = True

            End Select
        End Set
    End Property

    Public Property IntervalloScansione() As Integer
        Get
            Return m_IntervalloScansione
        End Get
        Set(ByVal value As Integer)
            m_IntervalloScansione = value
            ' The scrollbar throws an exception for a value outside its Minimum to Maximum range,
            ' so callers must stay inside it; for example, 4 gives the label "Tempo scansione 1000
            ' ms".
            HScrollBarScansione.Value = m_IntervalloScansione
            LabelScansione.Text = "Tempo scansione " & (m_IntervalloScansione * 250).ToString() & " ms"
        End Set
    End Property

    Public Property VisualizzaControlloPerClic() As Boolean
        Get
            Return m_VisualizzaControlloPerClic
        End Get
        Set(ByVal value As Boolean)
            m_VisualizzaControlloPerClic = value
            ' Only shows or hides the checkbox; the stored UtilizzaClic value is kept either way.
            CheckBoxUtilizzaClic.Visible = m_VisualizzaControlloPerClic
        End Set
    End Property

    Public Property UtilizzaClic() As Boolean
        Get
            Return m_UtilizzaClic
        End Get
        Set(ByVal value As Boolean)
            m_UtilizzaClic = value
            CheckBoxUtilizzaClic.Checked = m_UtilizzaClic
        End Set
    End Property

    Public Property UtilizzaCursorePersonalizzato() As Boolean
        Get
            Return m_UtilizzaCursorePersonalizzato
        End Get
        Set(ByVal value As Boolean)
            m_UtilizzaCursorePersonalizzato = value
            CheckBoxUtilizzaCursorePersonalizzato.Checked = m_UtilizzaCursorePersonalizzato
        End Set
    End Property

    ''' <summary>
    ''' Only automatic scanning uses an interval, so the label and scrollbar are shown only for that
    ''' mode and hidden for the other three.
    ''' </summary>
    Private Sub ImpostaVisibilitaOggettiScansioni()
        Select Case m_TipoInput
            Case EnumTipoInput.Mouse, EnumTipoInput.ScansioneManuale, EnumTipoInput.Tastiera
                LabelScansione.Visible = False
                HScrollBarScansione.Visible = False

            Case EnumTipoInput.ScansioneAutomatica
                LabelScansione.Visible = True
                HScrollBarScansione.Visible = True
        End Select
    End Sub

    Private Sub RadioButtonMouse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonMouse.CheckedChanged
        ' CheckedChanged fires both for the button being cleared and for the one being checked;
        ' this test keeps only the newly checked case.
        If RadioButtonMouse.Checked Then
            m_TipoInput = EnumTipoInput.Mouse
            ImpostaVisibilitaOggettiScansioni()
        End If
    End Sub

    Private Sub RadioButtonTastiera_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonTastiera.CheckedChanged
        If RadioButtonTastiera.Checked Then
            m_TipoInput = EnumTipoInput.Tastiera
            ImpostaVisibilitaOggettiScansioni()
        End If
    End Sub

    Private Sub RadioButtonScansioneManuale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonScansioneManuale.CheckedChanged
        If RadioButtonScansioneManuale.Checked Then
            m_TipoInput = EnumTipoInput.ScansioneManuale
            ImpostaVisibilitaOggettiScansioni()
        End If
    End Sub

    Private Sub RadioButtonScansioneAutomatica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonScansioneAutomatica.CheckedChanged
        If RadioButtonScansioneAutomatica.Checked Then
            m_TipoInput = EnumTipoInput.ScansioneAutomatica
            ImpostaVisibilitaOggettiScansioni()
        End If
    End Sub

    Private Sub CheckBoxUtilizzaCursorePersonalizzato_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxUtilizzaCursorePersonalizzato.CheckedChanged
        ' CheckState is converted to Boolean here, so Unchecked gives False and Checked gives
        ' True.
        m_UtilizzaCursorePersonalizzato = CheckBoxUtilizzaCursorePersonalizzato.CheckState
    End Sub

    Private Sub HScrollBarScansione_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBarScansione.Scroll
        ' Runs while the user moves the scrollbar, and uses the same 250 ms formula as the setter;
        ' for example, position 2 gives 500 ms.
        m_IntervalloScansione = HScrollBarScansione.Value
        LabelScansione.Text = "Tempo scansione " & (m_IntervalloScansione * 250).ToString() & " ms"
    End Sub

    Private Sub CheckBoxUtilizzaClic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxUtilizzaClic.CheckedChanged
        ' The UtilizzaClic setter sets Checked, which can bring control back here with the same
        ' value, so the field is not changed.
        m_UtilizzaClic = CheckBoxUtilizzaClic.Checked
    End Sub
End Class
