<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlImpostaScansione
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RadioButtonTastiera = New System.Windows.Forms.RadioButton
        Me.CheckBoxUtilizzaCursorePersonalizzato = New System.Windows.Forms.CheckBox
        Me.RadioButtonScansioneAutomatica = New System.Windows.Forms.RadioButton
        Me.RadioButtonScansioneManuale = New System.Windows.Forms.RadioButton
        Me.RadioButtonMouse = New System.Windows.Forms.RadioButton
        Me.LabelScansione = New System.Windows.Forms.Label
        Me.HScrollBarScansione = New System.Windows.Forms.HScrollBar
        Me.CheckBoxUtilizzaClic = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'RadioButtonTastiera
        '
        Me.RadioButtonTastiera.AutoSize = True
        Me.RadioButtonTastiera.Location = New System.Drawing.Point(30, 56)
        Me.RadioButtonTastiera.Name = "RadioButtonTastiera"
        Me.RadioButtonTastiera.Size = New System.Drawing.Size(228, 21)
        Me.RadioButtonTastiera.TabIndex = 50
        Me.RadioButtonTastiera.Text = "Tastiera (frecce cursore - invio)"
        Me.RadioButtonTastiera.UseVisualStyleBackColor = True
        '
        'CheckBoxUtilizzaCursorePersonalizzato
        '
        Me.CheckBoxUtilizzaCursorePersonalizzato.AutoSize = True
        Me.CheckBoxUtilizzaCursorePersonalizzato.Location = New System.Drawing.Point(30, 311)
        Me.CheckBoxUtilizzaCursorePersonalizzato.Name = "CheckBoxUtilizzaCursorePersonalizzato"
        Me.CheckBoxUtilizzaCursorePersonalizzato.Size = New System.Drawing.Size(438, 21)
        Me.CheckBoxUtilizzaCursorePersonalizzato.TabIndex = 49
        Me.CheckBoxUtilizzaCursorePersonalizzato.Text = "Permetti al programma di modificare temporaneamente il cursore"
        Me.CheckBoxUtilizzaCursorePersonalizzato.UseVisualStyleBackColor = True
        '
        'RadioButtonScansioneAutomatica
        '
        Me.RadioButtonScansioneAutomatica.AutoSize = True
        Me.RadioButtonScansioneAutomatica.Location = New System.Drawing.Point(30, 129)
        Me.RadioButtonScansioneAutomatica.Name = "RadioButtonScansioneAutomatica"
        Me.RadioButtonScansioneAutomatica.Size = New System.Drawing.Size(223, 21)
        Me.RadioButtonScansioneAutomatica.TabIndex = 48
        Me.RadioButtonScansioneAutomatica.Text = "Scansione automatica (spazio)"
        Me.RadioButtonScansioneAutomatica.UseVisualStyleBackColor = True
        '
        'RadioButtonScansioneManuale
        '
        Me.RadioButtonScansioneManuale.AutoSize = True
        Me.RadioButtonScansioneManuale.Location = New System.Drawing.Point(30, 93)
        Me.RadioButtonScansioneManuale.Name = "RadioButtonScansioneManuale"
        Me.RadioButtonScansioneManuale.Size = New System.Drawing.Size(250, 21)
        Me.RadioButtonScansioneManuale.TabIndex = 47
        Me.RadioButtonScansioneManuale.Text = "Scansione manuale (spazio - invio)"
        Me.RadioButtonScansioneManuale.UseVisualStyleBackColor = True
        '
        'RadioButtonMouse
        '
        Me.RadioButtonMouse.AutoSize = True
        Me.RadioButtonMouse.Location = New System.Drawing.Point(30, 23)
        Me.RadioButtonMouse.Name = "RadioButtonMouse"
        Me.RadioButtonMouse.Size = New System.Drawing.Size(71, 21)
        Me.RadioButtonMouse.TabIndex = 46
        Me.RadioButtonMouse.Text = "Mouse"
        Me.RadioButtonMouse.UseVisualStyleBackColor = True
        '
        'LabelScansione
        '
        Me.LabelScansione.AutoSize = True
        Me.LabelScansione.Location = New System.Drawing.Point(27, 181)
        Me.LabelScansione.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelScansione.Name = "LabelScansione"
        Me.LabelScansione.Size = New System.Drawing.Size(189, 17)
        Me.LabelScansione.TabIndex = 45
        Me.LabelScansione.Text = "Tempo scansione (* 250 ms)"
        '
        'HScrollBarScansione
        '
        Me.HScrollBarScansione.LargeChange = 1
        Me.HScrollBarScansione.Location = New System.Drawing.Point(30, 210)
        Me.HScrollBarScansione.Maximum = 20
        Me.HScrollBarScansione.Minimum = 2
        Me.HScrollBarScansione.Name = "HScrollBarScansione"
        Me.HScrollBarScansione.Size = New System.Drawing.Size(273, 21)
        Me.HScrollBarScansione.TabIndex = 44
        Me.HScrollBarScansione.Value = 2
        '
        'CheckBoxUtilizzaClic
        '
        Me.CheckBoxUtilizzaClic.AutoSize = True
        Me.CheckBoxUtilizzaClic.Location = New System.Drawing.Point(246, 23)
        Me.CheckBoxUtilizzaClic.Name = "CheckBoxUtilizzaClic"
        Me.CheckBoxUtilizzaClic.Size = New System.Drawing.Size(264, 21)
        Me.CheckBoxUtilizzaClic.TabIndex = 51
        Me.CheckBoxUtilizzaClic.Text = "Utilizza clic invece che trascinamento"
        Me.CheckBoxUtilizzaClic.UseVisualStyleBackColor = True
        Me.CheckBoxUtilizzaClic.Visible = False
        '
        'ctrlImpostaScansione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.CheckBoxUtilizzaClic)
        Me.Controls.Add(Me.RadioButtonTastiera)
        Me.Controls.Add(Me.CheckBoxUtilizzaCursorePersonalizzato)
        Me.Controls.Add(Me.RadioButtonScansioneAutomatica)
        Me.Controls.Add(Me.RadioButtonScansioneManuale)
        Me.Controls.Add(Me.RadioButtonMouse)
        Me.Controls.Add(Me.LabelScansione)
        Me.Controls.Add(Me.HScrollBarScansione)
        Me.Name = "ctrlImpostaScansione"
        Me.Size = New System.Drawing.Size(533, 369)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButtonTastiera As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxUtilizzaCursorePersonalizzato As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButtonScansioneAutomatica As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonScansioneManuale As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonMouse As System.Windows.Forms.RadioButton
    Friend WithEvents LabelScansione As System.Windows.Forms.Label
    Friend WithEvents HScrollBarScansione As System.Windows.Forms.HScrollBar
    Friend WithEvents CheckBoxUtilizzaClic As System.Windows.Forms.CheckBox
End Class
