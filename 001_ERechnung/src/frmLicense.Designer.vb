<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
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
        Me.lblLicenseState = New System.Windows.Forms.Label()
        Me.tboLicenseState = New System.Windows.Forms.TextBox()
        Me.lblLicensee = New System.Windows.Forms.Label()
        Me.tboLicensee = New System.Windows.Forms.TextBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.tboCity = New System.Windows.Forms.TextBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.tboMessage = New System.Windows.Forms.TextBox()
        Me.btnInstallLicense = New System.Windows.Forms.Button()
        Me.btnRequestLicense = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ofdLicenseFile = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'lblLicenseState
        '
        Me.lblLicenseState.AutoSize = True
        Me.lblLicenseState.Location = New System.Drawing.Point(12, 18)
        Me.lblLicenseState.Name = "lblLicenseState"
        Me.lblLicenseState.Size = New System.Drawing.Size(100, 16)
        Me.lblLicenseState.TabIndex = 0
        Me.lblLicenseState.Text = "Status"
        '
        'tboLicenseState
        '
        Me.tboLicenseState.BackColor = System.Drawing.Color.AliceBlue
        Me.tboLicenseState.Location = New System.Drawing.Point(120, 15)
        Me.tboLicenseState.Name = "tboLicenseState"
        Me.tboLicenseState.ReadOnly = True
        Me.tboLicenseState.Size = New System.Drawing.Size(340, 22)
        Me.tboLicenseState.TabIndex = 1
        Me.tboLicenseState.TabStop = False
        '
        'lblLicensee
        '
        Me.lblLicensee.AutoSize = True
        Me.lblLicensee.Location = New System.Drawing.Point(12, 50)
        Me.lblLicensee.Name = "lblLicensee"
        Me.lblLicensee.Size = New System.Drawing.Size(100, 16)
        Me.lblLicensee.TabIndex = 2
        Me.lblLicensee.Text = "Lizenznehmer"
        '
        'tboLicensee
        '
        Me.tboLicensee.BackColor = System.Drawing.Color.AliceBlue
        Me.tboLicensee.Location = New System.Drawing.Point(120, 47)
        Me.tboLicensee.Name = "tboLicensee"
        Me.tboLicensee.ReadOnly = True
        Me.tboLicensee.Size = New System.Drawing.Size(340, 22)
        Me.tboLicensee.TabIndex = 3
        Me.tboLicensee.TabStop = False
        '
        'lblCity
        '
        Me.lblCity.AutoSize = True
        Me.lblCity.Location = New System.Drawing.Point(12, 82)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(100, 16)
        Me.lblCity.TabIndex = 4
        Me.lblCity.Text = "Ort"
        '
        'tboCity
        '
        Me.tboCity.BackColor = System.Drawing.Color.AliceBlue
        Me.tboCity.Location = New System.Drawing.Point(120, 79)
        Me.tboCity.Name = "tboCity"
        Me.tboCity.ReadOnly = True
        Me.tboCity.Size = New System.Drawing.Size(340, 22)
        Me.tboCity.TabIndex = 5
        Me.tboCity.TabStop = False
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(12, 114)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(100, 16)
        Me.lblMessage.TabIndex = 6
        Me.lblMessage.Text = "Hinweis"
        '
        'tboMessage
        '
        Me.tboMessage.BackColor = System.Drawing.Color.AliceBlue
        Me.tboMessage.Location = New System.Drawing.Point(120, 111)
        Me.tboMessage.Multiline = True
        Me.tboMessage.Name = "tboMessage"
        Me.tboMessage.ReadOnly = True
        Me.tboMessage.Size = New System.Drawing.Size(340, 60)
        Me.tboMessage.TabIndex = 7
        Me.tboMessage.TabStop = False
        '
        'btnInstallLicense
        '
        Me.btnInstallLicense.Location = New System.Drawing.Point(12, 191)
        Me.btnInstallLicense.Name = "btnInstallLicense"
        Me.btnInstallLicense.Size = New System.Drawing.Size(150, 27)
        Me.btnInstallLicense.TabIndex = 8
        Me.btnInstallLicense.Text = "Lizenz &installieren ..."
        Me.btnInstallLicense.UseVisualStyleBackColor = True
        '
        'btnRequestLicense
        '
        Me.btnRequestLicense.Location = New System.Drawing.Point(168, 191)
        Me.btnRequestLicense.Name = "btnRequestLicense"
        Me.btnRequestLicense.Size = New System.Drawing.Size(150, 27)
        Me.btnRequestLicense.TabIndex = 9
        Me.btnRequestLicense.Text = "Lizenz &anfordern ..."
        Me.btnRequestLicense.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(324, 191)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 27)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "&Schließen"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'ofdLicenseFile
        '
        Me.ofdLicenseFile.FileName = ""
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(486, 231)
        Me.Controls.Add(Me.lblLicenseState)
        Me.Controls.Add(Me.tboLicenseState)
        Me.Controls.Add(Me.lblLicensee)
        Me.Controls.Add(Me.tboLicensee)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.tboCity)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.tboMessage)
        Me.Controls.Add(Me.btnInstallLicense)
        Me.Controls.Add(Me.btnRequestLicense)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lizenz"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLicenseState As System.Windows.Forms.Label
    Friend WithEvents tboLicenseState As System.Windows.Forms.TextBox
    Friend WithEvents lblLicensee As System.Windows.Forms.Label
    Friend WithEvents tboLicensee As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents tboCity As System.Windows.Forms.TextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents tboMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnInstallLicense As System.Windows.Forms.Button
    Friend WithEvents btnRequestLicense As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ofdLicenseFile As System.Windows.Forms.OpenFileDialog
End Class
