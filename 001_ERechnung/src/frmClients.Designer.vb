<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClients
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClients))
        Me.lboClients = New System.Windows.Forms.ListBox()
        Me.btnAddClient = New System.Windows.Forms.Button()
        Me.btnEditClient = New System.Windows.Forms.Button()
        Me.btnDeleteClient = New System.Windows.Forms.Button()
        Me.btnBankAccounts = New System.Windows.Forms.Button()
        Me.ofdAccessDatabase = New System.Windows.Forms.OpenFileDialog()
        Me.fbdAccessDatabase = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lboClients
        '
        Me.lboClients.FormattingEnabled = True
        resources.ApplyResources(Me.lboClients, "lboClients")
        Me.lboClients.Name = "lboClients"
        '
        'btnAddClient
        '
        resources.ApplyResources(Me.btnAddClient, "btnAddClient")
        Me.btnAddClient.Name = "btnAddClient"
        Me.btnAddClient.UseVisualStyleBackColor = True
        '
        'btnEditClient
        '
        resources.ApplyResources(Me.btnEditClient, "btnEditClient")
        Me.btnEditClient.Name = "btnEditClient"
        Me.btnEditClient.UseVisualStyleBackColor = True
        '
        'btnDeleteClient
        '
        resources.ApplyResources(Me.btnDeleteClient, "btnDeleteClient")
        Me.btnDeleteClient.Name = "btnDeleteClient"
        Me.btnDeleteClient.UseVisualStyleBackColor = True
        '
        'btnBankAccounts
        '
        resources.ApplyResources(Me.btnBankAccounts, "btnBankAccounts")
        Me.btnBankAccounts.Name = "btnBankAccounts"
        Me.btnBankAccounts.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmClients
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnBankAccounts)
        Me.Controls.Add(Me.btnDeleteClient)
        Me.Controls.Add(Me.btnEditClient)
        Me.Controls.Add(Me.btnAddClient)
        Me.Controls.Add(Me.lboClients)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClients"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lboClients As ListBox
    Friend WithEvents btnAddClient As Button
    Friend WithEvents btnEditClient As Button
    Friend WithEvents btnDeleteClient As Button
    Friend WithEvents btnBankAccounts As Button
    Friend WithEvents ofdAccessDatabase As OpenFileDialog
    Friend WithEvents fbdAccessDatabase As FolderBrowserDialog
    Friend WithEvents btnClose As Button
End Class
