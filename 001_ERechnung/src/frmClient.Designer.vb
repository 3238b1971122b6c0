<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClient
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
        Me.lblAddressLine1 = New System.Windows.Forms.Label()
        Me.tboAddressLine1 = New System.Windows.Forms.TextBox()
        Me.lblAddressLine2 = New System.Windows.Forms.Label()
        Me.tboAddressLine2 = New System.Windows.Forms.TextBox()
        Me.lblAddressLine3 = New System.Windows.Forms.Label()
        Me.tboAddressLine3 = New System.Windows.Forms.TextBox()
        Me.lblPostalCode = New System.Windows.Forms.Label()
        Me.tboPostalCode = New System.Windows.Forms.TextBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.tboCity = New System.Windows.Forms.TextBox()
        Me.lblState = New System.Windows.Forms.Label()
        Me.tboState = New System.Windows.Forms.TextBox()
        Me.lblCountryCode = New System.Windows.Forms.Label()
        Me.tboCountryCode = New System.Windows.Forms.TextBox()
        Me.lblNameContactPerson = New System.Windows.Forms.Label()
        Me.tboNameContactPerson = New System.Windows.Forms.TextBox()
        Me.lblTelephone = New System.Windows.Forms.Label()
        Me.tboTelephone = New System.Windows.Forms.TextBox()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.tboEmailAddress = New System.Windows.Forms.TextBox()
        Me.lblVatID = New System.Windows.Forms.Label()
        Me.tboVatID = New System.Windows.Forms.TextBox()
        Me.lblVatNumber = New System.Windows.Forms.Label()
        Me.tboVatNumber = New System.Windows.Forms.TextBox()
        Me.lblCreditorId = New System.Windows.Forms.Label()
        Me.tboCreditorId = New System.Windows.Forms.TextBox()
        Me.lblManagement = New System.Windows.Forms.Label()
        Me.tboManagement = New System.Windows.Forms.TextBox()
        Me.lblRegistryNumber = New System.Windows.Forms.Label()
        Me.tboRegistryNumber = New System.Windows.Forms.TextBox()
        Me.lblRegistryCourt = New System.Windows.Forms.Label()
        Me.tboRegistryCourt = New System.Windows.Forms.TextBox()
        Me.lblGln = New System.Windows.Forms.Label()
        Me.tboGln = New System.Windows.Forms.TextBox()
        Me.lblDuns = New System.Windows.Forms.Label()
        Me.tboDuns = New System.Windows.Forms.TextBox()
        Me.lblVatExemptionReasonDomestic = New System.Windows.Forms.Label()
        Me.tboVatExemptionReasonDomestic = New System.Windows.Forms.TextBox()
        Me.lblVatExemptionReasonEC = New System.Windows.Forms.Label()
        Me.tboVatExemptionReasonEC = New System.Windows.Forms.TextBox()
        Me.lblVatExemptionReasonOutsideEC = New System.Windows.Forms.Label()
        Me.tboVatExemptionReasonOutsideEC = New System.Windows.Forms.TextBox()
        Me.chkWithReverseCharge = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblClientName
        '
        Me.lblClientName.AutoSize = True
        Me.lblClientName.Location = New System.Drawing.Point(12, 18)
        Me.lblClientName.Name = "lblClientName"
        Me.lblClientName.Size = New System.Drawing.Size(130, 13)
        Me.lblClientName.TabIndex = 0
        Me.lblClientName.Text = "Name:"
        '
        'tboClientName
        '
        Me.tboClientName.Location = New System.Drawing.Point(150, 15)
        Me.tboClientName.MaxLength = 255
        Me.tboClientName.Name = "tboClientName"
        Me.tboClientName.Size = New System.Drawing.Size(220, 20)
        Me.tboClientName.TabIndex = 1
        '
        'lblAddressLine1
        '
        Me.lblAddressLine1.AutoSize = True
        Me.lblAddressLine1.Location = New System.Drawing.Point(12, 46)
        Me.lblAddressLine1.Name = "lblAddressLine1"
        Me.lblAddressLine1.Size = New System.Drawing.Size(130, 13)
        Me.lblAddressLine1.TabIndex = 2
        Me.lblAddressLine1.Text = "Adresszeile 1:"
        '
        'tboAddressLine1
        '
        Me.tboAddressLine1.Location = New System.Drawing.Point(150, 43)
        Me.tboAddressLine1.MaxLength = 150
        Me.tboAddressLine1.Name = "tboAddressLine1"
        Me.tboAddressLine1.Size = New System.Drawing.Size(220, 20)
        Me.tboAddressLine1.TabIndex = 3
        '
        'lblAddressLine2
        '
        Me.lblAddressLine2.AutoSize = True
        Me.lblAddressLine2.Location = New System.Drawing.Point(12, 74)
        Me.lblAddressLine2.Name = "lblAddressLine2"
        Me.lblAddressLine2.Size = New System.Drawing.Size(130, 13)
        Me.lblAddressLine2.TabIndex = 4
        Me.lblAddressLine2.Text = "Adresszeile 2:"
        '
        'tboAddressLine2
        '
        Me.tboAddressLine2.Location = New System.Drawing.Point(150, 71)
        Me.tboAddressLine2.MaxLength = 150
        Me.tboAddressLine2.Name = "tboAddressLine2"
        Me.tboAddressLine2.Size = New System.Drawing.Size(220, 20)
        Me.tboAddressLine2.TabIndex = 5
        '
        'lblAddressLine3
        '
        Me.lblAddressLine3.AutoSize = True
        Me.lblAddressLine3.Location = New System.Drawing.Point(12, 102)
        Me.lblAddressLine3.Name = "lblAddressLine3"
        Me.lblAddressLine3.Size = New System.Drawing.Size(130, 13)
        Me.lblAddressLine3.TabIndex = 6
        Me.lblAddressLine3.Text = "Adresszeile 3:"
        '
        'tboAddressLine3
        '
        Me.tboAddressLine3.Location = New System.Drawing.Point(150, 99)
        Me.tboAddressLine3.MaxLength = 150
        Me.tboAddressLine3.Name = "tboAddressLine3"
        Me.tboAddressLine3.Size = New System.Drawing.Size(220, 20)
        Me.tboAddressLine3.TabIndex = 7
        '
        'lblPostalCode
        '
        Me.lblPostalCode.AutoSize = True
        Me.lblPostalCode.Location = New System.Drawing.Point(12, 130)
        Me.lblPostalCode.Name = "lblPostalCode"
        Me.lblPostalCode.Size = New System.Drawing.Size(130, 13)
        Me.lblPostalCode.TabIndex = 8
        Me.lblPostalCode.Text = "PLZ:"
        '
        'tboPostalCode
        '
        Me.tboPostalCode.Location = New System.Drawing.Point(150, 127)
        Me.tboPostalCode.MaxLength = 5
        Me.tboPostalCode.Name = "tboPostalCode"
        Me.tboPostalCode.Size = New System.Drawing.Size(220, 20)
        Me.tboPostalCode.TabIndex = 9
        '
        'lblCity
        '
        Me.lblCity.AutoSize = True
        Me.lblCity.Location = New System.Drawing.Point(12, 158)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(130, 13)
        Me.lblCity.TabIndex = 10
        Me.lblCity.Text = "Ort:"
        '
        'tboCity
        '
        Me.tboCity.Location = New System.Drawing.Point(150, 155)
        Me.tboCity.MaxLength = 60
        Me.tboCity.Name = "tboCity"
        Me.tboCity.Size = New System.Drawing.Size(220, 20)
        Me.tboCity.TabIndex = 11
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(12, 186)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(130, 13)
        Me.lblState.TabIndex = 12
        Me.lblState.Text = "Bundesland:"
        '
        'tboState
        '
        Me.tboState.Location = New System.Drawing.Point(150, 183)
        Me.tboState.MaxLength = 40
        Me.tboState.Name = "tboState"
        Me.tboState.Size = New System.Drawing.Size(220, 20)
        Me.tboState.TabIndex = 13
        '
        'lblCountryCode
        '
        Me.lblCountryCode.AutoSize = True
        Me.lblCountryCode.Location = New System.Drawing.Point(12, 214)
        Me.lblCountryCode.Name = "lblCountryCode"
        Me.lblCountryCode.Size = New System.Drawing.Size(130, 13)
        Me.lblCountryCode.TabIndex = 14
        Me.lblCountryCode.Text = "Ländercode:"
        '
        'tboCountryCode
        '
        Me.tboCountryCode.Location = New System.Drawing.Point(150, 211)
        Me.tboCountryCode.MaxLength = 2
        Me.tboCountryCode.Name = "tboCountryCode"
        Me.tboCountryCode.Size = New System.Drawing.Size(220, 20)
        Me.tboCountryCode.TabIndex = 15
        '
        'lblNameContactPerson
        '
        Me.lblNameContactPerson.AutoSize = True
        Me.lblNameContactPerson.Location = New System.Drawing.Point(12, 242)
        Me.lblNameContactPerson.Name = "lblNameContactPerson"
        Me.lblNameContactPerson.Size = New System.Drawing.Size(130, 13)
        Me.lblNameContactPerson.TabIndex = 16
        Me.lblNameContactPerson.Text = "Kontaktperson:"
        '
        'tboNameContactPerson
        '
        Me.tboNameContactPerson.Location = New System.Drawing.Point(150, 239)
        Me.tboNameContactPerson.MaxLength = 255
        Me.tboNameContactPerson.Name = "tboNameContactPerson"
        Me.tboNameContactPerson.Size = New System.Drawing.Size(220, 20)
        Me.tboNameContactPerson.TabIndex = 17
        '
        'lblTelephone
        '
        Me.lblTelephone.AutoSize = True
        Me.lblTelephone.Location = New System.Drawing.Point(12, 270)
        Me.lblTelephone.Name = "lblTelephone"
        Me.lblTelephone.Size = New System.Drawing.Size(130, 13)
        Me.lblTelephone.TabIndex = 18
        Me.lblTelephone.Text = "Telefon:"
        '
        'tboTelephone
        '
        Me.tboTelephone.Location = New System.Drawing.Point(150, 267)
        Me.tboTelephone.MaxLength = 40
        Me.tboTelephone.Name = "tboTelephone"
        Me.tboTelephone.Size = New System.Drawing.Size(220, 20)
        Me.tboTelephone.TabIndex = 19
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.AutoSize = True
        Me.lblEmailAddress.Location = New System.Drawing.Point(12, 298)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(130, 13)
        Me.lblEmailAddress.TabIndex = 20
        Me.lblEmailAddress.Text = "E-Mail-Adresse:"
        '
        'tboEmailAddress
        '
        Me.tboEmailAddress.Location = New System.Drawing.Point(150, 295)
        Me.tboEmailAddress.MaxLength = 150
        Me.tboEmailAddress.Name = "tboEmailAddress"
        Me.tboEmailAddress.Size = New System.Drawing.Size(220, 20)
        Me.tboEmailAddress.TabIndex = 21
        '
        'lblVatID
        '
        Me.lblVatID.AutoSize = True
        Me.lblVatID.Location = New System.Drawing.Point(390, 18)
        Me.lblVatID.Name = "lblVatID"
        Me.lblVatID.Size = New System.Drawing.Size(130, 13)
        Me.lblVatID.TabIndex = 22
        Me.lblVatID.Text = "USt-IdNr.:"
        '
        'tboVatID
        '
        Me.tboVatID.Location = New System.Drawing.Point(530, 15)
        Me.tboVatID.MaxLength = 20
        Me.tboVatID.Name = "tboVatID"
        Me.tboVatID.Size = New System.Drawing.Size(220, 20)
        Me.tboVatID.TabIndex = 23
        '
        'lblVatNumber
        '
        Me.lblVatNumber.AutoSize = True
        Me.lblVatNumber.Location = New System.Drawing.Point(390, 46)
        Me.lblVatNumber.Name = "lblVatNumber"
        Me.lblVatNumber.Size = New System.Drawing.Size(130, 13)
        Me.lblVatNumber.TabIndex = 24
        Me.lblVatNumber.Text = "Steuernummer:"
        '
        'tboVatNumber
        '
        Me.tboVatNumber.Location = New System.Drawing.Point(530, 43)
        Me.tboVatNumber.MaxLength = 20
        Me.tboVatNumber.Name = "tboVatNumber"
        Me.tboVatNumber.Size = New System.Drawing.Size(220, 20)
        Me.tboVatNumber.TabIndex = 25
        '
        'lblCreditorId
        '
        Me.lblCreditorId.AutoSize = True
        Me.lblCreditorId.Location = New System.Drawing.Point(390, 74)
        Me.lblCreditorId.Name = "lblCreditorId"
        Me.lblCreditorId.Size = New System.Drawing.Size(130, 13)
        Me.lblCreditorId.TabIndex = 26
        Me.lblCreditorId.Text = "Gläubiger-ID:"
        '
        'tboCreditorId
        '
        Me.tboCreditorId.Location = New System.Drawing.Point(530, 71)
        Me.tboCreditorId.MaxLength = 18
        Me.tboCreditorId.Name = "tboCreditorId"
        Me.tboCreditorId.Size = New System.Drawing.Size(220, 20)
        Me.tboCreditorId.TabIndex = 27
        '
        'lblManagement
        '
        Me.lblManagement.AutoSize = True
        Me.lblManagement.Location = New System.Drawing.Point(390, 102)
        Me.lblManagement.Name = "lblManagement"
        Me.lblManagement.Size = New System.Drawing.Size(130, 13)
        Me.lblManagement.TabIndex = 28
        Me.lblManagement.Text = "Geschäftsleitung:"
        '
        'tboManagement
        '
        Me.tboManagement.Location = New System.Drawing.Point(530, 99)
        Me.tboManagement.MaxLength = 255
        Me.tboManagement.Name = "tboManagement"
        Me.tboManagement.Size = New System.Drawing.Size(220, 20)
        Me.tboManagement.TabIndex = 29
        '
        'lblRegistryNumber
        '
        Me.lblRegistryNumber.AutoSize = True
        Me.lblRegistryNumber.Location = New System.Drawing.Point(390, 130)
        Me.lblRegistryNumber.Name = "lblRegistryNumber"
        Me.lblRegistryNumber.Size = New System.Drawing.Size(130, 13)
        Me.lblRegistryNumber.TabIndex = 30
        Me.lblRegistryNumber.Text = "Registernummer:"
        '
        'tboRegistryNumber
        '
        Me.tboRegistryNumber.Location = New System.Drawing.Point(530, 127)
        Me.tboRegistryNumber.MaxLength = 50
        Me.tboRegistryNumber.Name = "tboRegistryNumber"
        Me.tboRegistryNumber.Size = New System.Drawing.Size(220, 20)
        Me.tboRegistryNumber.TabIndex = 31
        '
        'lblRegistryCourt
        '
        Me.lblRegistryCourt.AutoSize = True
        Me.lblRegistryCourt.Location = New System.Drawing.Point(390, 158)
        Me.lblRegistryCourt.Name = "lblRegistryCourt"
        Me.lblRegistryCourt.Size = New System.Drawing.Size(130, 13)
        Me.lblRegistryCourt.TabIndex = 32
        Me.lblRegistryCourt.Text = "Registergericht:"
        '
        'tboRegistryCourt
        '
        Me.tboRegistryCourt.Location = New System.Drawing.Point(530, 155)
        Me.tboRegistryCourt.MaxLength = 255
        Me.tboRegistryCourt.Name = "tboRegistryCourt"
        Me.tboRegistryCourt.Size = New System.Drawing.Size(220, 20)
        Me.tboRegistryCourt.TabIndex = 33
        '
        'lblGln
        '
        Me.lblGln.AutoSize = True
        Me.lblGln.Location = New System.Drawing.Point(390, 186)
        Me.lblGln.Name = "lblGln"
        Me.lblGln.Size = New System.Drawing.Size(130, 13)
        Me.lblGln.TabIndex = 34
        Me.lblGln.Text = "GLN:"
        '
        'tboGln
        '
        Me.tboGln.Location = New System.Drawing.Point(530, 183)
        Me.tboGln.MaxLength = 13
        Me.tboGln.Name = "tboGln"
        Me.tboGln.Size = New System.Drawing.Size(220, 20)
        Me.tboGln.TabIndex = 35
        '
        'lblDuns
        '
        Me.lblDuns.AutoSize = True
        Me.lblDuns.Location = New System.Drawing.Point(390, 214)
        Me.lblDuns.Name = "lblDuns"
        Me.lblDuns.Size = New System.Drawing.Size(130, 13)
        Me.lblDuns.TabIndex = 36
        Me.lblDuns.Text = "DUNS:"
        '
        'tboDuns
        '
        Me.tboDuns.Location = New System.Drawing.Point(530, 211)
        Me.tboDuns.MaxLength = 11
        Me.tboDuns.Name = "tboDuns"
        Me.tboDuns.Size = New System.Drawing.Size(220, 20)
        Me.tboDuns.TabIndex = 37
        '
        'lblVatExemptionReasonDomestic
        '
        Me.lblVatExemptionReasonDomestic.AutoSize = True
        Me.lblVatExemptionReasonDomestic.Location = New System.Drawing.Point(390, 242)
        Me.lblVatExemptionReasonDomestic.Name = "lblVatExemptionReasonDomestic"
        Me.lblVatExemptionReasonDomestic.Size = New System.Drawing.Size(130, 13)
        Me.lblVatExemptionReasonDomestic.TabIndex = 38
        Me.lblVatExemptionReasonDomestic.Text = "USt-Befreiung Inland:"
        '
        'tboVatExemptionReasonDomestic
        '
        Me.tboVatExemptionReasonDomestic.Location = New System.Drawing.Point(530, 239)
        Me.tboVatExemptionReasonDomestic.MaxLength = 255
        Me.tboVatExemptionReasonDomestic.Name = "tboVatExemptionReasonDomestic"
        Me.tboVatExemptionReasonDomestic.Size = New System.Drawing.Size(220, 20)
        Me.tboVatExemptionReasonDomestic.TabIndex = 39
        '
        'lblVatExemptionReasonEC
        '
        Me.lblVatExemptionReasonEC.AutoSize = True
        Me.lblVatExemptionReasonEC.Location = New System.Drawing.Point(390, 270)
        Me.lblVatExemptionReasonEC.Name = "lblVatExemptionReasonEC"
        Me.lblVatExemptionReasonEC.Size = New System.Drawing.Size(130, 13)
        Me.lblVatExemptionReasonEC.TabIndex = 40
        Me.lblVatExemptionReasonEC.Text = "USt-Befreiung EG:"
        '
        'tboVatExemptionReasonEC
        '
        Me.tboVatExemptionReasonEC.Location = New System.Drawing.Point(530, 267)
        Me.tboVatExemptionReasonEC.MaxLength = 255
        Me.tboVatExemptionReasonEC.Name = "tboVatExemptionReasonEC"
        Me.tboVatExemptionReasonEC.Size = New System.Drawing.Size(220, 20)
        Me.tboVatExemptionReasonEC.TabIndex = 41
        '
        'lblVatExemptionReasonOutsideEC
        '
        Me.lblVatExemptionReasonOutsideEC.AutoSize = True
        Me.lblVatExemptionReasonOutsideEC.Location = New System.Drawing.Point(390, 298)
        Me.lblVatExemptionReasonOutsideEC.Name = "lblVatExemptionReasonOutsideEC"
        Me.lblVatExemptionReasonOutsideEC.Size = New System.Drawing.Size(130, 13)
        Me.lblVatExemptionReasonOutsideEC.TabIndex = 42
        Me.lblVatExemptionReasonOutsideEC.Text = "USt-Befreiung Nicht-EG:"
        '
        'tboVatExemptionReasonOutsideEC
        '
        Me.tboVatExemptionReasonOutsideEC.Location = New System.Drawing.Point(530, 295)
        Me.tboVatExemptionReasonOutsideEC.MaxLength = 255
        Me.tboVatExemptionReasonOutsideEC.Name = "tboVatExemptionReasonOutsideEC"
        Me.tboVatExemptionReasonOutsideEC.Size = New System.Drawing.Size(220, 20)
        Me.tboVatExemptionReasonOutsideEC.TabIndex = 43
        '
        'chkWithReverseCharge
        '
        Me.chkWithReverseCharge.AutoSize = True
        Me.chkWithReverseCharge.Location = New System.Drawing.Point(530, 323)
        Me.chkWithReverseCharge.Name = "chkWithReverseCharge"
        Me.chkWithReverseCharge.Size = New System.Drawing.Size(220, 17)
        Me.chkWithReverseCharge.TabIndex = 44
        Me.chkWithReverseCharge.Text = "Umkehr der Steuerschuldnerschaft"
        Me.chkWithReverseCharge.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(560, 361)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(95, 27)
        Me.btnSave.TabIndex = 45
        Me.btnSave.Text = "Speichern"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(661, 361)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 27)
        Me.btnCancel.TabIndex = 46
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(768, 400)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.chkWithReverseCharge)
        Me.Controls.Add(Me.tboVatExemptionReasonOutsideEC)
        Me.Controls.Add(Me.lblVatExemptionReasonOutsideEC)
        Me.Controls.Add(Me.tboVatExemptionReasonEC)
        Me.Controls.Add(Me.lblVatExemptionReasonEC)
        Me.Controls.Add(Me.tboVatExemptionReasonDomestic)
        Me.Controls.Add(Me.lblVatExemptionReasonDomestic)
        Me.Controls.Add(Me.tboDuns)
        Me.Controls.Add(Me.lblDuns)
        Me.Controls.Add(Me.tboGln)
        Me.Controls.Add(Me.lblGln)
        Me.Controls.Add(Me.tboRegistryCourt)
        Me.Controls.Add(Me.lblRegistryCourt)
        Me.Controls.Add(Me.tboRegistryNumber)
        Me.Controls.Add(Me.lblRegistryNumber)
        Me.Controls.Add(Me.tboManagement)
        Me.Controls.Add(Me.lblManagement)
        Me.Controls.Add(Me.tboCreditorId)
        Me.Controls.Add(Me.lblCreditorId)
        Me.Controls.Add(Me.tboVatNumber)
        Me.Controls.Add(Me.lblVatNumber)
        Me.Controls.Add(Me.tboVatID)
        Me.Controls.Add(Me.lblVatID)
        Me.Controls.Add(Me.tboEmailAddress)
        Me.Controls.Add(Me.lblEmailAddress)
        Me.Controls.Add(Me.tboTelephone)
        Me.Controls.Add(Me.lblTelephone)
        Me.Controls.Add(Me.tboNameContactPerson)
        Me.Controls.Add(Me.lblNameContactPerson)
        Me.Controls.Add(Me.tboCountryCode)
        Me.Controls.Add(Me.lblCountryCode)
        Me.Controls.Add(Me.tboState)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.tboCity)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.tboPostalCode)
        Me.Controls.Add(Me.lblPostalCode)
        Me.Controls.Add(Me.tboAddressLine3)
        Me.Controls.Add(Me.lblAddressLine3)
        Me.Controls.Add(Me.tboAddressLine2)
        Me.Controls.Add(Me.lblAddressLine2)
        Me.Controls.Add(Me.tboAddressLine1)
        Me.Controls.Add(Me.lblAddressLine1)
        Me.Controls.Add(Me.tboClientName)
        Me.Controls.Add(Me.lblClientName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClient"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mandant"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblClientName As Label
    Friend WithEvents tboClientName As TextBox
    Friend WithEvents lblAddressLine1 As Label
    Friend WithEvents tboAddressLine1 As TextBox
    Friend WithEvents lblAddressLine2 As Label
    Friend WithEvents tboAddressLine2 As TextBox
    Friend WithEvents lblAddressLine3 As Label
    Friend WithEvents tboAddressLine3 As TextBox
    Friend WithEvents lblPostalCode As Label
    Friend WithEvents tboPostalCode As TextBox
    Friend WithEvents lblCity As Label
    Friend WithEvents tboCity As TextBox
    Friend WithEvents lblState As Label
    Friend WithEvents tboState As TextBox
    Friend WithEvents lblCountryCode As Label
    Friend WithEvents tboCountryCode As TextBox
    Friend WithEvents lblNameContactPerson As Label
    Friend WithEvents tboNameContactPerson As TextBox
    Friend WithEvents lblTelephone As Label
    Friend WithEvents tboTelephone As TextBox
    Friend WithEvents lblEmailAddress As Label
    Friend WithEvents tboEmailAddress As TextBox
    Friend WithEvents lblVatID As Label
    Friend WithEvents tboVatID As TextBox
    Friend WithEvents lblVatNumber As Label
    Friend WithEvents tboVatNumber As TextBox
    Friend WithEvents lblCreditorId As Label
    Friend WithEvents tboCreditorId As TextBox
    Friend WithEvents lblManagement As Label
    Friend WithEvents tboManagement As TextBox
    Friend WithEvents lblRegistryNumber As Label
    Friend WithEvents tboRegistryNumber As TextBox
    Friend WithEvents lblRegistryCourt As Label
    Friend WithEvents tboRegistryCourt As TextBox
    Friend WithEvents lblGln As Label
    Friend WithEvents tboGln As TextBox
    Friend WithEvents lblDuns As Label
    Friend WithEvents tboDuns As TextBox
    Friend WithEvents lblVatExemptionReasonDomestic As Label
    Friend WithEvents tboVatExemptionReasonDomestic As TextBox
    Friend WithEvents lblVatExemptionReasonEC As Label
    Friend WithEvents tboVatExemptionReasonEC As TextBox
    Friend WithEvents lblVatExemptionReasonOutsideEC As Label
    Friend WithEvents tboVatExemptionReasonOutsideEC As TextBox
    Friend WithEvents chkWithReverseCharge As CheckBox
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
End Class
