<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlEsattiErratiOrizzontale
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlEsattiErratiOrizzontale))
        Me.EtichettaErrati = New System.Windows.Forms.Label()
        Me.EtichettaEsatti = New System.Windows.Forms.Label()
        Me.PanelImmagini = New System.Windows.Forms.Panel()
        Me.ImgNo = New System.Windows.Forms.PictureBox()
        Me.ImgSi = New System.Windows.Forms.PictureBox()
        Me.PanelImmagini.SuspendLayout()
        CType(Me.ImgNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgSi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EtichettaErrati
        '
        Me.EtichettaErrati.BackColor = System.Drawing.Color.Transparent
        Me.EtichettaErrati.Cursor = System.Windows.Forms.Cursors.Default
        Me.EtichettaErrati.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtichettaErrati.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EtichettaErrati.Location = New System.Drawing.Point(87, 44)
        Me.EtichettaErrati.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EtichettaErrati.Name = "EtichettaErrati"
        Me.EtichettaErrati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EtichettaErrati.Size = New System.Drawing.Size(137, 23)
        Me.EtichettaErrati.TabIndex = 41
        Me.EtichettaErrati.Text = " Errati"
        Me.EtichettaErrati.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EtichettaEsatti
        '
        Me.EtichettaEsatti.BackColor = System.Drawing.Color.Transparent
        Me.EtichettaEsatti.Cursor = System.Windows.Forms.Cursors.Default
        Me.EtichettaEsatti.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtichettaEsatti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EtichettaEsatti.Location = New System.Drawing.Point(86, 21)
        Me.EtichettaEsatti.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EtichettaEsatti.Name = "EtichettaEsatti"
        Me.EtichettaEsatti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EtichettaEsatti.Size = New System.Drawing.Size(137, 23)
        Me.EtichettaEsatti.TabIndex = 40
        Me.EtichettaEsatti.Text = " Esatti"
        Me.EtichettaEsatti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelImmagini
        '
        Me.PanelImmagini.Controls.Add(Me.ImgNo)
        Me.PanelImmagini.Controls.Add(Me.ImgSi)
        Me.PanelImmagini.Location = New System.Drawing.Point(3, 9)
        Me.PanelImmagini.Name = "PanelImmagini"
        Me.PanelImmagini.Size = New System.Drawing.Size(76, 67)
        Me.PanelImmagini.TabIndex = 0
        '
        'ImgNo
        '
        Me.ImgNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImgNo.Image = CType(resources.GetObject("ImgNo.Image"), System.Drawing.Image)
        Me.ImgNo.Location = New System.Drawing.Point(0, 0)
        Me.ImgNo.Margin = New System.Windows.Forms.Padding(4)
        Me.ImgNo.Name = "ImgNo"
        Me.ImgNo.Size = New System.Drawing.Size(76, 67)
        Me.ImgNo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImgNo.TabIndex = 38
        Me.ImgNo.TabStop = False
        Me.ImgNo.Visible = False
        '
        'ImgSi
        '
        Me.ImgSi.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgSi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImgSi.Image = CType(resources.GetObject("ImgSi.Image"), System.Drawing.Image)
        Me.ImgSi.Location = New System.Drawing.Point(0, 0)
        Me.ImgSi.Margin = New System.Windows.Forms.Padding(4)
        Me.ImgSi.Name = "ImgSi"
        Me.ImgSi.Size = New System.Drawing.Size(76, 67)
        Me.ImgSi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImgSi.TabIndex = 39
        Me.ImgSi.TabStop = False
        '
        'ctrlEsattiErratiOrizzontale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelImmagini)
        Me.Controls.Add(Me.EtichettaErrati)
        Me.Controls.Add(Me.EtichettaEsatti)
        Me.Name = "ctrlEsattiErratiOrizzontale"
        Me.Size = New System.Drawing.Size(251, 82)
        Me.PanelImmagini.ResumeLayout(False)
        CType(Me.ImgNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgSi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelImmagini As System.Windows.Forms.Panel
    Public WithEvents EtichettaErrati As System.Windows.Forms.Label
    Public WithEvents EtichettaEsatti As System.Windows.Forms.Label
    Public WithEvents ImgNo As System.Windows.Forms.PictureBox
    Public WithEvents ImgSi As System.Windows.Forms.PictureBox
End Class
