<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateDocument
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
        Me.gboFile = New System.Windows.Forms.GroupBox()
        Me.lblDirectory = New System.Windows.Forms.Label()
        Me.tboDirectory = New System.Windows.Forms.TextBox()
        Me.btnDirectory = New System.Windows.Forms.Button()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.tboFilename = New System.Windows.Forms.TextBox()
        Me.lblFilenamePlaceholder = New System.Windows.Forms.Label()
        Me.gboOptions = New System.Windows.Forms.GroupBox()
        Me.chkControlWorksheet = New System.Windows.Forms.CheckBox()
        Me.chkOpenPdfFile = New System.Windows.Forms.CheckBox()
        Me.chkCreateMail = New System.Windows.Forms.CheckBox()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.tboEmailAddress = New System.Windows.Forms.TextBox()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.fbdDirectory = New System.Windows.Forms.FolderBrowserDialog()
        Me.gboFile.SuspendLayout()
        Me.gboOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'gboFile
        '
        Me.gboFile.Controls.Add(Me.lblDirectory)
        Me.gboFile.Controls.Add(Me.tboDirectory)
        Me.gboFile.Controls.Add(Me.btnDirectory)
        Me.gboFile.Controls.Add(Me.lblFilename)
        Me.gboFile.Controls.Add(Me.tboFilename)
        Me.gboFile.Controls.Add(Me.lblFilenamePlaceholder)
        Me.gboFile.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboFile.Location = New System.Drawing.Point(12, 12)
        Me.gboFile.Name = "gboFile"
        Me.gboFile.Size = New System.Drawing.Size(565, 110)
        Me.gboFile.TabIndex = 0
        Me.gboFile.TabStop = False
        Me.gboFile.Text = "E-Rechnung"
        '
        'lblDirectory
        '
        Me.lblDirectory.AutoSize = True
        Me.lblDirectory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDirectory.Location = New System.Drawing.Point(10, 28)
        Me.lblDirectory.Name = "lblDirectory"
        Me.lblDirectory.Size = New System.Drawing.Size(46, 16)
        Me.lblDirectory.TabIndex = 0
        Me.lblDirectory.Text = "Ordner"
        '
        'tboDirectory
        '
        Me.tboDirectory.Location = New System.Drawing.Point(100, 25)
        Me.tboDirectory.Name = "tboDirectory"
        Me.tboDirectory.Size = New System.Drawing.Size(410, 22)
        Me.tboDirectory.TabIndex = 1
        '
        'btnDirectory
        '
        Me.btnDirectory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDirectory.Location = New System.Drawing.Point(516, 22)
        Me.btnDirectory.Name = "btnDirectory"
        Me.btnDirectory.Size = New System.Drawing.Size(38, 27)
        Me.btnDirectory.TabIndex = 2
        Me.btnDirectory.Text = "..."
        Me.btnDirectory.UseVisualStyleBackColor = True
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilename.Location = New System.Drawing.Point(10, 62)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(68, 16)
        Me.lblFilename.TabIndex = 3
        Me.lblFilename.Text = "Dateiname"
        '
        'tboFilename
        '
        Me.tboFilename.Location = New System.Drawing.Point(100, 59)
        Me.tboFilename.Name = "tboFilename"
        Me.tboFilename.Size = New System.Drawing.Size(454, 22)
        Me.tboFilename.TabIndex = 4
        '
        'lblFilenamePlaceholder
        '
        Me.lblFilenamePlaceholder.AutoSize = True
        Me.lblFilenamePlaceholder.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblFilenamePlaceholder.Location = New System.Drawing.Point(97, 85)
        Me.lblFilenamePlaceholder.Name = "lblFilenamePlaceholder"
        Me.lblFilenamePlaceholder.Size = New System.Drawing.Size(300, 16)
        Me.lblFilenamePlaceholder.TabIndex = 5
        Me.lblFilenamePlaceholder.Text = "{Rechnungsnummer} wird durch die Rechnungsnummer ersetzt."
        '
        'gboOptions
        '
        Me.gboOptions.Controls.Add(Me.chkControlWorksheet)
        Me.gboOptions.Controls.Add(Me.chkOpenPdfFile)
        Me.gboOptions.Controls.Add(Me.chkCreateMail)
        Me.gboOptions.Controls.Add(Me.lblEmailAddress)
        Me.gboOptions.Controls.Add(Me.tboEmailAddress)
        Me.gboOptions.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboOptions.Location = New System.Drawing.Point(12, 130)
        Me.gboOptions.Name = "gboOptions"
        Me.gboOptions.Size = New System.Drawing.Size(565, 140)
        Me.gboOptions.TabIndex = 1
        Me.gboOptions.TabStop = False
        Me.gboOptions.Text = "Optionen"
        '
        'chkControlWorksheet
        '
        Me.chkControlWorksheet.AutoSize = True
        Me.chkControlWorksheet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkControlWorksheet.Location = New System.Drawing.Point(13, 25)
        Me.chkControlWorksheet.Name = "chkControlWorksheet"
        Me.chkControlWorksheet.Size = New System.Drawing.Size(250, 20)
        Me.chkControlWorksheet.TabIndex = 0
        Me.chkControlWorksheet.Text = "Tabellenblatt mit den Kontrollwerten anlegen"
        Me.chkControlWorksheet.UseVisualStyleBackColor = True
        '
        'chkOpenPdfFile
        '
        Me.chkOpenPdfFile.AutoSize = True
        Me.chkOpenPdfFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOpenPdfFile.Location = New System.Drawing.Point(13, 50)
        Me.chkOpenPdfFile.Name = "chkOpenPdfFile"
        Me.chkOpenPdfFile.Size = New System.Drawing.Size(250, 20)
        Me.chkOpenPdfFile.TabIndex = 1
        Me.chkOpenPdfFile.Text = "PDF-Datei nach dem Erstellen öffnen"
        Me.chkOpenPdfFile.UseVisualStyleBackColor = True
        '
        'chkCreateMail
        '
        Me.chkCreateMail.AutoSize = True
        Me.chkCreateMail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCreateMail.Location = New System.Drawing.Point(13, 75)
        Me.chkCreateMail.Name = "chkCreateMail"
        Me.chkCreateMail.Size = New System.Drawing.Size(250, 20)
        Me.chkCreateMail.TabIndex = 2
        Me.chkCreateMail.Text = "E-Mail mit der E-Rechnung erstellen"
        Me.chkCreateMail.UseVisualStyleBackColor = True
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.AutoSize = True
        Me.lblEmailAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailAddress.Location = New System.Drawing.Point(30, 106)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(97, 16)
        Me.lblEmailAddress.TabIndex = 3
        Me.lblEmailAddress.Text = "E-Mail-Adresse"
        '
        'tboEmailAddress
        '
        Me.tboEmailAddress.Location = New System.Drawing.Point(150, 103)
        Me.tboEmailAddress.Name = "tboEmailAddress"
        Me.tboEmailAddress.Size = New System.Drawing.Size(404, 22)
        Me.tboEmailAddress.TabIndex = 4
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(150, 287)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(150, 27)
        Me.btnCreate.TabIndex = 2
        Me.btnCreate.Text = "&Erstellen"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(305, 287)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(150, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmCreateDocument
        '
        Me.AcceptButton = Me.btnCreate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(591, 325)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.gboOptions)
        Me.Controls.Add(Me.gboFile)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateDocument"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "E-Rechnung erstellen"
        Me.gboFile.ResumeLayout(False)
        Me.gboFile.PerformLayout()
        Me.gboOptions.ResumeLayout(False)
        Me.gboOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gboFile As System.Windows.Forms.GroupBox
    Friend WithEvents lblDirectory As System.Windows.Forms.Label
    Friend WithEvents tboDirectory As System.Windows.Forms.TextBox
    Friend WithEvents btnDirectory As System.Windows.Forms.Button
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents tboFilename As System.Windows.Forms.TextBox
    Friend WithEvents lblFilenamePlaceholder As System.Windows.Forms.Label
    Friend WithEvents gboOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkControlWorksheet As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpenPdfFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreateMail As System.Windows.Forms.CheckBox
    Friend WithEvents lblEmailAddress As System.Windows.Forms.Label
    Friend WithEvents tboEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents fbdDirectory As System.Windows.Forms.FolderBrowserDialog
End Class
