<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormFlipBook
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFlipBook))
        Me.ButtonIndirizzoSorgente = New System.Windows.Forms.Button()
        Me.LabelNomePDF = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelInformazioni = New System.Windows.Forms.Label()
        Me.LabelIndirizzoDestinazione = New System.Windows.Forms.Label()
        Me.ButtonIndirizzoDestinazione = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonAvvia = New System.Windows.Forms.Button()
        Me.LabelStoRealizzando = New System.Windows.Forms.Label()
        Me.LabelColore = New System.Windows.Forms.Label()
        Me.ButtonColore = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelMusica = New System.Windows.Forms.Label()
        Me.ButtonMusica = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonEliminaMusica = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.InformazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndicazioniDusoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WinFormResizer1 = New FengariSystem.Windows.Forms.WinFormResizer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.RealizzareIlFlipbookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CaratteristicheDelPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.WinFormResizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonIndirizzoSorgente
        '
        Me.ButtonIndirizzoSorgente.Location = New System.Drawing.Point(27, 120)
        Me.ButtonIndirizzoSorgente.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonIndirizzoSorgente.Name = "ButtonIndirizzoSorgente"
        Me.ButtonIndirizzoSorgente.Size = New System.Drawing.Size(54, 32)
        Me.ButtonIndirizzoSorgente.TabIndex = 0
        Me.ButtonIndirizzoSorgente.Text = "..."
        Me.ButtonIndirizzoSorgente.UseVisualStyleBackColor = True
        '
        'LabelNomePDF
        '
        Me.LabelNomePDF.BackColor = System.Drawing.Color.White
        Me.LabelNomePDF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelNomePDF.Location = New System.Drawing.Point(83, 120)
        Me.LabelNomePDF.Name = "LabelNomePDF"
        Me.LabelNomePDF.Size = New System.Drawing.Size(826, 33)
        Me.LabelNomePDF.TabIndex = 1
        Me.LabelNomePDF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(83, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "File PDF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LabelInformazioni
        '
        Me.LabelInformazioni.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelInformazioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelInformazioni.Location = New System.Drawing.Point(25, 592)
        Me.LabelInformazioni.Name = "LabelInformazioni"
        Me.LabelInformazioni.Size = New System.Drawing.Size(882, 67)
        Me.LabelInformazioni.TabIndex = 3
        Me.LabelInformazioni.Text = "Il giornalino avr" & Global.Microsoft.VisualBasic.ChrW(224) & " .... pagine."
        Me.LabelInformazioni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelIndirizzoDestinazione
        '
        Me.LabelIndirizzoDestinazione.BackColor = System.Drawing.Color.White
        Me.LabelIndirizzoDestinazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelIndirizzoDestinazione.Location = New System.Drawing.Point(83, 192)
        Me.LabelIndirizzoDestinazione.Name = "LabelIndirizzoDestinazione"
        Me.LabelIndirizzoDestinazione.Size = New System.Drawing.Size(826, 33)
        Me.LabelIndirizzoDestinazione.TabIndex = 5
        Me.LabelIndirizzoDestinazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonIndirizzoDestinazione
        '
        Me.ButtonIndirizzoDestinazione.Location = New System.Drawing.Point(27, 192)
        Me.ButtonIndirizzoDestinazione.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonIndirizzoDestinazione.Name = "ButtonIndirizzoDestinazione"
        Me.ButtonIndirizzoDestinazione.Size = New System.Drawing.Size(54, 32)
        Me.ButtonIndirizzoDestinazione.TabIndex = 4
        Me.ButtonIndirizzoDestinazione.Text = "..."
        Me.ButtonIndirizzoDestinazione.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(83, 177)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(229, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Posizione dove verr" & Global.Microsoft.VisualBasic.ChrW(224) & " realizzato il libro."
        '
        'ButtonAvvia
        '
        Me.ButtonAvvia.Enabled = False
        Me.ButtonAvvia.Location = New System.Drawing.Point(349, 416)
        Me.ButtonAvvia.Name = "ButtonAvvia"
        Me.ButtonAvvia.Size = New System.Drawing.Size(243, 55)
        Me.ButtonAvvia.TabIndex = 6
        Me.ButtonAvvia.Text = "Realizza il libro"
        Me.ButtonAvvia.UseVisualStyleBackColor = True
        '
        'LabelStoRealizzando
        '
        Me.LabelStoRealizzando.BackColor = System.Drawing.Color.Yellow
        Me.LabelStoRealizzando.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelStoRealizzando.Location = New System.Drawing.Point(25, 496)
        Me.LabelStoRealizzando.Name = "LabelStoRealizzando"
        Me.LabelStoRealizzando.Size = New System.Drawing.Size(882, 76)
        Me.LabelStoRealizzando.TabIndex = 5
        Me.LabelStoRealizzando.Text = "Sto realizzando il libro."
        Me.LabelStoRealizzando.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelStoRealizzando.Visible = False
        '
        'LabelColore
        '
        Me.LabelColore.BackColor = System.Drawing.Color.White
        Me.LabelColore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelColore.Location = New System.Drawing.Point(83, 264)
        Me.LabelColore.Name = "LabelColore"
        Me.LabelColore.Size = New System.Drawing.Size(37, 33)
        Me.LabelColore.TabIndex = 7
        Me.LabelColore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonColore
        '
        Me.ButtonColore.Location = New System.Drawing.Point(27, 264)
        Me.ButtonColore.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonColore.Name = "ButtonColore"
        Me.ButtonColore.Size = New System.Drawing.Size(54, 32)
        Me.ButtonColore.TabIndex = 8
        Me.ButtonColore.Text = "..."
        Me.ButtonColore.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(80, 248)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = " Colore sfondo"
        '
        'LabelMusica
        '
        Me.LabelMusica.BackColor = System.Drawing.Color.White
        Me.LabelMusica.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelMusica.Location = New System.Drawing.Point(83, 345)
        Me.LabelMusica.Name = "LabelMusica"
        Me.LabelMusica.Size = New System.Drawing.Size(765, 33)
        Me.LabelMusica.TabIndex = 11
        Me.LabelMusica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonMusica
        '
        Me.ButtonMusica.Location = New System.Drawing.Point(27, 345)
        Me.ButtonMusica.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonMusica.Name = "ButtonMusica"
        Me.ButtonMusica.Size = New System.Drawing.Size(54, 32)
        Me.ButtonMusica.TabIndex = 10
        Me.ButtonMusica.Text = "..."
        Me.ButtonMusica.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(83, 330)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "File MP3 (opzionale)"
        Me.Label6.Visible = False
        '
        'ButtonEliminaMusica
        '
        Me.ButtonEliminaMusica.Location = New System.Drawing.Point(855, 345)
        Me.ButtonEliminaMusica.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonEliminaMusica.Name = "ButtonEliminaMusica"
        Me.ButtonEliminaMusica.Size = New System.Drawing.Size(54, 32)
        Me.ButtonEliminaMusica.TabIndex = 12
        Me.ButtonEliminaMusica.Text = "X"
        Me.ButtonEliminaMusica.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InformazioniToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(944, 24)
        Me.MenuStrip1.TabIndex = 13
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'InformazioniToolStripMenuItem
        '
        Me.InformazioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndicazioniDusoToolStripMenuItem, Me.ToolStripSeparator1, Me.AboutToolStripMenuItem})
        Me.InformazioniToolStripMenuItem.Name = "InformazioniToolStripMenuItem"
        Me.InformazioniToolStripMenuItem.Size = New System.Drawing.Size(86, 20)
        Me.InformazioniToolStripMenuItem.Text = "Informazioni"
        '
        'IndicazioniDusoToolStripMenuItem
        '
        Me.IndicazioniDusoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RealizzareIlFlipbookToolStripMenuItem, Me.ToolStripSeparator2, Me.CaratteristicheDelPDFToolStripMenuItem, Me.RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem, Me.CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem, Me.CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem, Me.RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem, Me.RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem})
        Me.IndicazioniDusoToolStripMenuItem.Name = "IndicazioniDusoToolStripMenuItem"
        Me.IndicazioniDusoToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.IndicazioniDusoToolStripMenuItem.Text = "Indicazioni d'uso"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(160, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AboutToolStripMenuItem.Text = "about"
        '
        'WinFormResizer1
        '
        Me.WinFormResizer1.Name = "WinFormResizer1"
        Me.WinFormResizer1.ReferenceDpi = 96
        Me.WinFormResizer1.ReferenceHeight = 1080
        Me.WinFormResizer1.ReferenceWidth = 1920
        Me.WinFormResizer1.Target = Me
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(231, 14)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "E' necessario installare Ghostscript "
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(264, 45)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(299, 14)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "https://ghostscript.com/download/gsdnld.html"
        '
        'RealizzareIlFlipbookToolStripMenuItem
        '
        Me.RealizzareIlFlipbookToolStripMenuItem.Name = "RealizzareIlFlipbookToolStripMenuItem"
        Me.RealizzareIlFlipbookToolStripMenuItem.Size = New System.Drawing.Size(494, 22)
        Me.RealizzareIlFlipbookToolStripMenuItem.Text = "Realizzare il flipbook"
        '
        'CaratteristicheDelPDFToolStripMenuItem
        '
        Me.CaratteristicheDelPDFToolStripMenuItem.Name = "CaratteristicheDelPDFToolStripMenuItem"
        Me.CaratteristicheDelPDFToolStripMenuItem.Size = New System.Drawing.Size(494, 22)
        Me.CaratteristicheDelPDFToolStripMenuItem.Text = "Caratteristiche del PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(491, 6)
        '
        'RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem
        '
        Me.RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem.Name = "RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem"
        Me.RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem.Size = New System.Drawing.Size(494, 22)
        Me.RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem.Text = "Realizzare lo schema utilizzando Google Drive"
        '
        'CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem
        '
        Me.CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem.Name = "CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem"
        Me.CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem.Size = New System.Drawing.Size(494, 22)
        Me.CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem.Text = " Condividere lo schema utilizzando Google Drive - con account per gli studenti"
        '
        'CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem
        '
        Me.CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem.Name = "CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem"
        Me.CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem.Size = New System.Drawing.Size(494, 22)
        Me.CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem.Text = "Condividere lo schema utilizzando Google Drive - senza account per gli studenti"
        '
        'RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem
        '
        Me.RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem.Name = "RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem"
        Me.RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem.Size = New System.Drawing.Size(494, 22)
        Me.RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem.Text = "Realizzare il giornalino off-line utilizzando un elaboratore di testi"
        '
        'RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem
        '
        Me.RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem.Name = "RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuIte" &
    "m"
        Me.RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem.Size = New System.Drawing.Size(494, 22)
        Me.RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem.Text = "Realizzare il giornalino off-line utilizzando uno strumento di presentazione"
        '
        'FormFlipBook
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(944, 681)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButtonEliminaMusica)
        Me.Controls.Add(Me.LabelMusica)
        Me.Controls.Add(Me.ButtonMusica)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ButtonColore)
        Me.Controls.Add(Me.LabelColore)
        Me.Controls.Add(Me.ButtonAvvia)
        Me.Controls.Add(Me.LabelStoRealizzando)
        Me.Controls.Add(Me.LabelIndirizzoDestinazione)
        Me.Controls.Add(Me.ButtonIndirizzoDestinazione)
        Me.Controls.Add(Me.LabelInformazioni)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelNomePDF)
        Me.Controls.Add(Me.ButtonIndirizzoSorgente)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormFlipBook"
        Me.Text = "Realizza FlipBook in HTML5"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.WinFormResizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonIndirizzoSorgente As Button
    Friend WithEvents LabelNomePDF As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelInformazioni As Label
    Friend WithEvents LabelIndirizzoDestinazione As Label
    Friend WithEvents ButtonIndirizzoDestinazione As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonAvvia As Button
    Friend WithEvents LabelStoRealizzando As Label
    Friend WithEvents LabelColore As Label
    Friend WithEvents ButtonColore As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents LabelMusica As Label
    Friend WithEvents ButtonMusica As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents ButtonEliminaMusica As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents InformazioniToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WinFormResizer1 As FengariSystem.Windows.Forms.WinFormResizer
    Friend WithEvents IndicazioniDusoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents Label3 As Label
    Friend WithEvents RealizzareIlFlipbookToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents CaratteristicheDelPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem As ToolStripMenuItem
End Class
