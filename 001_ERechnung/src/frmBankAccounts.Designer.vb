<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBankAccounts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBankAccounts))
        Me.gboClient = New System.Windows.Forms.GroupBox()
        Me.tboClientName = New System.Windows.Forms.TextBox()
        Me.lblClientName = New System.Windows.Forms.Label()
        Me.gboBankAccounts = New System.Windows.Forms.GroupBox()
        Me.lboBankAccounts = New System.Windows.Forms.ListBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gboClient.SuspendLayout()
        Me.gboBankAccounts.SuspendLayout()
        Me.SuspendLayout()
        '
        'gboClient
        '
        Me.gboClient.Controls.Add(Me.tboClientName)
        Me.gboClient.Controls.Add(Me.lblClientName)
        Me.gboClient.ForeColor = System.Drawing.SystemColors.HotTrack
        resources.ApplyResources(Me.gboClient, "gboClient")
        Me.gboClient.Name = "gboClient"
        Me.gboClient.TabStop = False
        '
        'tboClientName
        '
        Me.tboClientName.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.tboClientName, "tboClientName")
        Me.tboClientName.Name = "tboClientName"
        Me.tboClientName.ReadOnly = True
        Me.tboClientName.TabStop = False
        '
        'lblClientName
        '
        resources.ApplyResources(Me.lblClientName, "lblClientName")
        Me.lblClientName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClientName.Name = "lblClientName"
        '
        'gboBankAccounts
        '
        Me.gboBankAccounts.Controls.Add(Me.lboBankAccounts)
        Me.gboBankAccounts.ForeColor = System.Drawing.SystemColors.HotTrack
        resources.ApplyResources(Me.gboBankAccounts, "gboBankAccounts")
        Me.gboBankAccounts.Name = "gboBankAccounts"
        Me.gboBankAccounts.TabStop = False
        '
        'lboBankAccounts
        '
        resources.ApplyResources(Me.lboBankAccounts, "lboBankAccounts")
        Me.lboBankAccounts.FormattingEnabled = True
        Me.lboBankAccounts.Name = "lboBankAccounts"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmBankAccounts
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.gboBankAccounts)
        Me.Controls.Add(Me.gboClient)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBankAccounts"
        Me.gboClient.ResumeLayout(False)
        Me.gboClient.PerformLayout()
        Me.gboBankAccounts.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gboClient As GroupBox
    Friend WithEvents lblClientName As Label
    Friend WithEvents tboClientName As TextBox
    Friend WithEvents gboBankAccounts As GroupBox
    Friend WithEvents lboBankAccounts As ListBox
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnCancel As Button
End Class
