<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBankAccount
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
        Me.lblClientName = New System.Windows.Forms.Label()
        Me.tboClientName = New System.Windows.Forms.TextBox()
        Me.lblBankAccountName = New System.Windows.Forms.Label()
        Me.tboBankAccountName = New System.Windows.Forms.TextBox()
        Me.lblIBAN = New System.Windows.Forms.Label()
        Me.tboIBAN = New System.Windows.Forms.TextBox()
        Me.lblBIC = New System.Windows.Forms.Label()
        Me.tboBIC = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblClientName
        '
        Me.lblClientName.AutoSize = True
        Me.lblClientName.Location = New System.Drawing.Point(12, 18)
        Me.lblClientName.Name = "lblClientName"
        Me.lblClientName.Size = New System.Drawing.Size(110, 13)
        Me.lblClientName.TabIndex = 0
        Me.lblClientName.Text = "Mandant:"
        '
        'tboClientName
        '
        Me.tboClientName.BackColor = System.Drawing.Color.AliceBlue
        Me.tboClientName.Location = New System.Drawing.Point(130, 15)
        Me.tboClientName.Name = "tboClientName"
        Me.tboClientName.ReadOnly = True
        Me.tboClientName.Size = New System.Drawing.Size(260, 20)
        Me.tboClientName.TabIndex = 1
        Me.tboClientName.TabStop = False
        '
        'lblBankAccountName
        '
        Me.lblBankAccountName.AutoSize = True
        Me.lblBankAccountName.Location = New System.Drawing.Point(12, 46)
        Me.lblBankAccountName.Name = "lblBankAccountName"
        Me.lblBankAccountName.Size = New System.Drawing.Size(110, 13)
        Me.lblBankAccountName.TabIndex = 2
        Me.lblBankAccountName.Text = "Bezeichnung:"
        '
        'tboBankAccountName
        '
        Me.tboBankAccountName.Location = New System.Drawing.Point(130, 43)
        Me.tboBankAccountName.MaxLength = 100
        Me.tboBankAccountName.Name = "tboBankAccountName"
        Me.tboBankAccountName.Size = New System.Drawing.Size(260, 20)
        Me.tboBankAccountName.TabIndex = 3
        '
        'lblIBAN
        '
        Me.lblIBAN.AutoSize = True
        Me.lblIBAN.Location = New System.Drawing.Point(12, 74)
        Me.lblIBAN.Name = "lblIBAN"
        Me.lblIBAN.Size = New System.Drawing.Size(110, 13)
        Me.lblIBAN.TabIndex = 4
        Me.lblIBAN.Text = "IBAN:"
        '
        'tboIBAN
        '
        Me.tboIBAN.Location = New System.Drawing.Point(130, 71)
        Me.tboIBAN.Name = "tboIBAN"
        Me.tboIBAN.Size = New System.Drawing.Size(260, 20)
        Me.tboIBAN.TabIndex = 5
        '
        'lblBIC
        '
        Me.lblBIC.AutoSize = True
        Me.lblBIC.Location = New System.Drawing.Point(12, 102)
        Me.lblBIC.Name = "lblBIC"
        Me.lblBIC.Size = New System.Drawing.Size(110, 13)
        Me.lblBIC.TabIndex = 6
        Me.lblBIC.Text = "BIC:"
        '
        'tboBIC
        '
        Me.tboBIC.Location = New System.Drawing.Point(130, 99)
        Me.tboBIC.MaxLength = 15
        Me.tboBIC.Name = "tboBIC"
        Me.tboBIC.Size = New System.Drawing.Size(260, 20)
        Me.tboBIC.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(194, 137)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(95, 27)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Speichern"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(295, 137)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 27)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmBankAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(402, 176)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.tboBIC)
        Me.Controls.Add(Me.lblBIC)
        Me.Controls.Add(Me.tboIBAN)
        Me.Controls.Add(Me.lblIBAN)
        Me.Controls.Add(Me.tboBankAccountName)
        Me.Controls.Add(Me.lblBankAccountName)
        Me.Controls.Add(Me.tboClientName)
        Me.Controls.Add(Me.lblClientName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBankAccount"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bankverbindung"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblClientName As Label
    Friend WithEvents tboClientName As TextBox
    Friend WithEvents lblBankAccountName As Label
    Friend WithEvents tboBankAccountName As TextBox
    Friend WithEvents lblIBAN As Label
    Friend WithEvents tboIBAN As TextBox
    Friend WithEvents lblBIC As Label
    Friend WithEvents tboBIC As TextBox
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
End Class
