<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessages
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
        Me.gboWorksheetName = New System.Windows.Forms.GroupBox()
        Me.tboWorksheetName = New System.Windows.Forms.TextBox()
        Me.gboMessages = New System.Windows.Forms.GroupBox()
        Me.tboMessages = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.gboWorksheetName.SuspendLayout()
        Me.gboMessages.SuspendLayout()
        Me.SuspendLayout()
        '
        'gboWorksheetName
        '
        Me.gboWorksheetName.Controls.Add(Me.tboWorksheetName)
        Me.gboWorksheetName.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboWorksheetName.Location = New System.Drawing.Point(12, 12)
        Me.gboWorksheetName.Name = "gboWorksheetName"
        Me.gboWorksheetName.Size = New System.Drawing.Size(565, 56)
        Me.gboWorksheetName.TabIndex = 1
        Me.gboWorksheetName.TabStop = False
        Me.gboWorksheetName.Text = "Tabellenblatt"
        '
        'tboWorksheetName
        '
        Me.tboWorksheetName.BackColor = System.Drawing.Color.AliceBlue
        Me.tboWorksheetName.Location = New System.Drawing.Point(7, 22)
        Me.tboWorksheetName.Name = "tboWorksheetName"
        Me.tboWorksheetName.ReadOnly = True
        Me.tboWorksheetName.Size = New System.Drawing.Size(552, 22)
        Me.tboWorksheetName.TabIndex = 0
        Me.tboWorksheetName.TabStop = False
        '
        'gboMessages
        '
        Me.gboMessages.Controls.Add(Me.tboMessages)
        Me.gboMessages.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboMessages.Location = New System.Drawing.Point(12, 75)
        Me.gboMessages.Name = "gboMessages"
        Me.gboMessages.Size = New System.Drawing.Size(565, 373)
        Me.gboMessages.TabIndex = 2
        Me.gboMessages.TabStop = False
        Me.gboMessages.Text = "Hinweise"
        '
        'tboMessages
        '
        Me.tboMessages.BackColor = System.Drawing.Color.AliceBlue
        Me.tboMessages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tboMessages.Location = New System.Drawing.Point(3, 18)
        Me.tboMessages.Multiline = True
        Me.tboMessages.Name = "tboMessages"
        Me.tboMessages.ReadOnly = True
        Me.tboMessages.Size = New System.Drawing.Size(559, 352)
        Me.tboMessages.TabIndex = 0
        Me.tboMessages.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(206, 463)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(146, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(591, 507)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gboMessages)
        Me.Controls.Add(Me.gboWorksheetName)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hinweise"
        Me.gboWorksheetName.ResumeLayout(False)
        Me.gboWorksheetName.PerformLayout()
        Me.gboMessages.ResumeLayout(False)
        Me.gboMessages.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gboWorksheetName As System.Windows.Forms.GroupBox
    Friend WithEvents tboWorksheetName As System.Windows.Forms.TextBox
    Friend WithEvents gboMessages As System.Windows.Forms.GroupBox
    Friend WithEvents tboMessages As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
