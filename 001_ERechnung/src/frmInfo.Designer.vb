<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblTelefon = New System.Windows.Forms.Label()
        Me.lblPLZOrt = New System.Windows.Forms.Label()
        Me.lblAdresse = New System.Windows.Forms.Label()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.llbEmail = New System.Windows.Forms.LinkLabel()
        Me.lblHomepage = New System.Windows.Forms.Label()
        Me.llbHomepage = New System.Windows.Forms.LinkLabel()
        Me.lblHerausgeber = New System.Windows.Forms.Label()
        Me.pboLogo = New System.Windows.Forms.PictureBox()
        Me.btnOK = New System.Windows.Forms.Button()
        CType(Me.pboLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(12, 124)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(56, 15)
        Me.lblVersion.TabIndex = 12
        Me.lblVersion.Text = "Produkt"
        '
        'lblTelefon
        '
        Me.lblTelefon.AutoSize = True
        Me.lblTelefon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTelefon.Location = New System.Drawing.Point(12, 208)
        Me.lblTelefon.Name = "lblTelefon"
        Me.lblTelefon.Size = New System.Drawing.Size(135, 13)
        Me.lblTelefon.TabIndex = 16
        Me.lblTelefon.Text = "Tel. +49 00 00 / 00 00 0- 0"
        '
        'lblPLZOrt
        '
        Me.lblPLZOrt.AutoSize = True
        Me.lblPLZOrt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPLZOrt.Location = New System.Drawing.Point(12, 190)
        Me.lblPLZOrt.Name = "lblPLZOrt"
        Me.lblPLZOrt.Size = New System.Drawing.Size(86, 13)
        Me.lblPLZOrt.TabIndex = 15
        Me.lblPLZOrt.Text = "12345 Musterstadt"
        '
        'lblAdresse
        '
        Me.lblAdresse.AutoSize = True
        Me.lblAdresse.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAdresse.Location = New System.Drawing.Point(12, 172)
        Me.lblAdresse.Name = "lblAdresse"
        Me.lblAdresse.Size = New System.Drawing.Size(67, 13)
        Me.lblAdresse.TabIndex = 14
        Me.lblAdresse.Text = "Musterstr. 1"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEmail.Location = New System.Drawing.Point(12, 256)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(39, 13)
        Me.lblEmail.TabIndex = 20
        Me.lblEmail.Text = "E-Mail:"
        '
        'llbEmail
        '
        Me.llbEmail.AutoSize = True
        Me.llbEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.llbEmail.Location = New System.Drawing.Point(87, 256)
        Me.llbEmail.Name = "llbEmail"
        Me.llbEmail.Size = New System.Drawing.Size(113, 13)
        Me.llbEmail.TabIndex = 21
        Me.llbEmail.TabStop = True
        Me.llbEmail.Text = "info@beispiel-service.example"
        '
        'lblHomepage
        '
        Me.lblHomepage.AutoSize = True
        Me.lblHomepage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHomepage.Location = New System.Drawing.Point(12, 232)
        Me.lblHomepage.Name = "lblHomepage"
        Me.lblHomepage.Size = New System.Drawing.Size(62, 13)
        Me.lblHomepage.TabIndex = 18
        Me.lblHomepage.Text = "Homepage:"
        '
        'llbHomepage
        '
        Me.llbHomepage.AutoSize = True
        Me.llbHomepage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.llbHomepage.Location = New System.Drawing.Point(87, 232)
        Me.llbHomepage.Name = "llbHomepage"
        Me.llbHomepage.Size = New System.Drawing.Size(112, 13)
        Me.llbHomepage.TabIndex = 19
        Me.llbHomepage.TabStop = True
        Me.llbHomepage.Text = "www.beispiel-service.example"
        '
        'lblHerausgeber
        '
        Me.lblHerausgeber.AutoSize = True
        Me.lblHerausgeber.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHerausgeber.Location = New System.Drawing.Point(12, 154)
        Me.lblHerausgeber.Name = "lblHerausgeber"
        Me.lblHerausgeber.Size = New System.Drawing.Size(115, 13)
        Me.lblHerausgeber.TabIndex = 13
        Me.lblHerausgeber.Text = "IT-Service Telnodex GmbH"
        '
        'pboLogo
        '
        Me.pboLogo.Image = My.Resources.Resources.IT_Service_telnodex_Logo
        Me.pboLogo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pboLogo.Location = New System.Drawing.Point(12, 12)
        Me.pboLogo.Name = "pboLogo"
        Me.pboLogo.Size = New System.Drawing.Size(230, 99)
        Me.pboLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pboLogo.TabIndex = 22
        Me.pboLogo.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOK.Location = New System.Drawing.Point(68, 298)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 23)
        Me.btnOK.TabIndex = 23
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(255, 333)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.pboLogo)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblTelefon)
        Me.Controls.Add(Me.lblPLZOrt)
        Me.Controls.Add(Me.lblAdresse)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.llbEmail)
        Me.Controls.Add(Me.lblHomepage)
        Me.Controls.Add(Me.llbHomepage)
        Me.Controls.Add(Me.lblHerausgeber)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "E-Rechnung - Information"
        CType(Me.pboLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblTelefon As System.Windows.Forms.Label
    Friend WithEvents lblPLZOrt As System.Windows.Forms.Label
    Friend WithEvents lblAdresse As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents llbEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblHomepage As System.Windows.Forms.Label
    Friend WithEvents llbHomepage As System.Windows.Forms.LinkLabel
    Friend WithEvents lblHerausgeber As System.Windows.Forms.Label
    Friend WithEvents pboLogo As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
