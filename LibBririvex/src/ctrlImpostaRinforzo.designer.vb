<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlImpostaRinforzo
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'overload del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlImpostaRinforzo))
        Me.CheckBoxSuoniAttivi = New System.Windows.Forms.CheckBox
        Me.PictureBoxSi = New System.Windows.Forms.PictureBox
        Me.PictureBoxNo = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelSuonoSi = New System.Windows.Forms.Label
        Me.LabelSuonoNo = New System.Windows.Forms.Label
        Me.PictureBoxSuonoSi = New System.Windows.Forms.PictureBox
        Me.PictureBoxSuonoNo = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.PictureBoxSi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxSuonoSi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxSuonoNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckBoxSuoniAttivi
        '
        Me.CheckBoxSuoniAttivi.AutoSize = True
        Me.CheckBoxSuoniAttivi.Location = New System.Drawing.Point(37, 33)
        Me.CheckBoxSuoniAttivi.Name = "CheckBoxSuoniAttivi"
        Me.CheckBoxSuoniAttivi.Size = New System.Drawing.Size(109, 21)
        Me.CheckBoxSuoniAttivi.TabIndex = 33
        Me.CheckBoxSuoniAttivi.Text = "Suoni attivi"
        Me.CheckBoxSuoniAttivi.UseVisualStyleBackColor = True
        '
        'PictureBoxSi
        '
        Me.PictureBoxSi.Image = CType(resources.GetObject("PictureBoxSi.Image"), System.Drawing.Image)
        Me.PictureBoxSi.Location = New System.Drawing.Point(26, 291)
        Me.PictureBoxSi.Name = "PictureBoxSi"
        Me.PictureBoxSi.Size = New System.Drawing.Size(140, 134)
        Me.PictureBoxSi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxSi.TabIndex = 34
        Me.PictureBoxSi.TabStop = False
        '
        'PictureBoxNo
        '
        Me.PictureBoxNo.Image = CType(resources.GetObject("PictureBoxNo.Image"), System.Drawing.Image)
        Me.PictureBoxNo.Location = New System.Drawing.Point(223, 291)
        Me.PictureBoxNo.Name = "PictureBoxNo"
        Me.PictureBoxNo.Size = New System.Drawing.Size(140, 134)
        Me.PictureBoxNo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxNo.TabIndex = 35
        Me.PictureBoxNo.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 438)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(285, 17)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Clic sulle immagini per sceglierne altre"
        '
        'LabelSuonoSi
        '
        Me.LabelSuonoSi.BackColor = System.Drawing.Color.White
        Me.LabelSuonoSi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelSuonoSi.Location = New System.Drawing.Point(65, 94)
        Me.LabelSuonoSi.Name = "LabelSuonoSi"
        Me.LabelSuonoSi.Size = New System.Drawing.Size(676, 29)
        Me.LabelSuonoSi.TabIndex = 37
        Me.LabelSuonoSi.Text = "Label2"
        Me.LabelSuonoSi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelSuonoNo
        '
        Me.LabelSuonoNo.BackColor = System.Drawing.Color.White
        Me.LabelSuonoNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelSuonoNo.Location = New System.Drawing.Point(65, 149)
        Me.LabelSuonoNo.Name = "LabelSuonoNo"
        Me.LabelSuonoNo.Size = New System.Drawing.Size(676, 29)
        Me.LabelSuonoNo.TabIndex = 38
        Me.LabelSuonoNo.Text = "Label2"
        Me.LabelSuonoNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBoxSuonoSi
        '
        Me.PictureBoxSuonoSi.Image = CType(resources.GetObject("PictureBoxSuonoSi.Image"), System.Drawing.Image)
        Me.PictureBoxSuonoSi.Location = New System.Drawing.Point(17, 94)
        Me.PictureBoxSuonoSi.Name = "PictureBoxSuonoSi"
        Me.PictureBoxSuonoSi.Size = New System.Drawing.Size(33, 29)
        Me.PictureBoxSuonoSi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxSuonoSi.TabIndex = 39
        Me.PictureBoxSuonoSi.TabStop = False
        '
        'PictureBoxSuonoNo
        '
        Me.PictureBoxSuonoNo.Image = CType(resources.GetObject("PictureBoxSuonoNo.Image"), System.Drawing.Image)
        Me.PictureBoxSuonoNo.Location = New System.Drawing.Point(17, 149)
        Me.PictureBoxSuonoNo.Name = "PictureBoxSuonoNo"
        Me.PictureBoxSuonoNo.Size = New System.Drawing.Size(33, 29)
        Me.PictureBoxSuonoNo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxSuonoNo.TabIndex = 40
        Me.PictureBoxSuonoNo.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 213)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(328, 17)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Clic sul nome dei file per scegliere altri suoni"
        '
        'ctrlImpostaRinforzo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBoxSuonoNo)
        Me.Controls.Add(Me.PictureBoxSuonoSi)
        Me.Controls.Add(Me.LabelSuonoNo)
        Me.Controls.Add(Me.LabelSuonoSi)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBoxNo)
        Me.Controls.Add(Me.PictureBoxSi)
        Me.Controls.Add(Me.CheckBoxSuoniAttivi)
        Me.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctrlImpostaRinforzo"
        Me.Size = New System.Drawing.Size(800, 489)
        CType(Me.PictureBoxSi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxSuonoSi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxSuonoNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckBoxSuoniAttivi As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBoxSi As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxNo As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelSuonoSi As System.Windows.Forms.Label
    Friend WithEvents LabelSuonoNo As System.Windows.Forms.Label
    Friend WithEvents PictureBoxSuonoSi As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxSuonoNo As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
