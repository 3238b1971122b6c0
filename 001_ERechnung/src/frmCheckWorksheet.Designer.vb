Partial Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.gboFormatInvoice = New System.Windows.Forms.GroupBox
        Me.rdbXrechnung = New System.Windows.Forms.RadioButton
        Me.rdbZugferd = New System.Windows.Forms.RadioButton
        Me.gboDocumentType = New System.Windows.Forms.GroupBox
        Me.rdbCreditorNote = New System.Windows.Forms.RadioButton
        Me.rdbInvoice = New System.Windows.Forms.RadioButton
        Me.gboMandant = New System.Windows.Forms.GroupBox
        Me.cboClient = New System.Windows.Forms.ComboBox
        Me.gboBank = New System.Windows.Forms.GroupBox
        Me.cboBankAccounts = New System.Windows.Forms.ComboBox
        Me.gboPaymentType = New System.Windows.Forms.GroupBox
        Me.rdbPaymentDirectDebit = New System.Windows.Forms.RadioButton
        Me.rdbPaymentTransfer = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tbcInvoice = New System.Windows.Forms.TabControl
        Me.tpRecipient = New System.Windows.Forms.TabPage
        Me.tboBuyerReference = New System.Windows.Forms.TextBox
        Me.lblBuyerReference = New System.Windows.Forms.Label
        Me.tboRecipientEmailAddress = New System.Windows.Forms.TextBox
        Me.lblRecipientEmailAddress = New System.Windows.Forms.Label
        Me.tboSupplierIDAddress = New System.Windows.Forms.TextBox
        Me.btnRangeSupplierID = New System.Windows.Forms.Button
        Me.tboSupplierID = New System.Windows.Forms.TextBox
        Me.lblSupplierID = New System.Windows.Forms.Label
        Me.lblRecipientAddress1 = New System.Windows.Forms.Label
        Me.lblRecipientValue1 = New System.Windows.Forms.Label
        Me.tboRecipientIDAddress = New System.Windows.Forms.TextBox
        Me.btnRangeRecipientID = New System.Windows.Forms.Button
        Me.tboRecipientID = New System.Windows.Forms.TextBox
        Me.lblRecipientID = New System.Windows.Forms.Label
        Me.tboRecipientIbanAddress = New System.Windows.Forms.TextBox
        Me.btnRangeRecipientIban = New System.Windows.Forms.Button
        Me.tboRecipientIban = New System.Windows.Forms.TextBox
        Me.lblRecipientIban = New System.Windows.Forms.Label
        Me.tboRecipientReferenceAddress = New System.Windows.Forms.TextBox
        Me.btnRangeRecipientReference = New System.Windows.Forms.Button
        Me.tboRecipientReference = New System.Windows.Forms.TextBox
        Me.lblRecipientReference = New System.Windows.Forms.Label
        Me.tboRecipientVatIDAddress = New System.Windows.Forms.TextBox
        Me.btnRangeRecipientVatID = New System.Windows.Forms.Button
        Me.tboRecipientVatID = New System.Windows.Forms.TextBox
        Me.lblRecipientVatID = New System.Windows.Forms.Label
        Me.tboRecipientCityAddress = New System.Windows.Forms.TextBox
        Me.btnRangeRecipientCity = New System.Windows.Forms.Button
        Me.tboRecipientCity = New System.Windows.Forms.TextBox
        Me.lblRecipientCity = New System.Windows.Forms.Label
        Me.tboRecipientPostalCodeAddress = New System.Windows.Forms.TextBox
        Me.btnRangeRecipientPostalCode = New System.Windows.Forms.Button
        Me.tboRecipientPostalCode = New System.Windows.Forms.TextBox
        Me.lblRecipientPostalCode = New System.Windows.Forms.Label
        Me.tboRecipientStreetAddress = New System.Windows.Forms.TextBox
        Me.btnRangeRecipientStreet = New System.Windows.Forms.Button
        Me.tboRecipientStreet = New System.Windows.Forms.TextBox
        Me.lblRecipientStreet = New System.Windows.Forms.Label
        Me.tboRecipientNameAddress = New System.Windows.Forms.TextBox
        Me.btnRangeFirstCellRecipient = New System.Windows.Forms.Button
        Me.tboRecipientCountryID = New System.Windows.Forms.TextBox
        Me.lblRecipientCountryID = New System.Windows.Forms.Label
        Me.tboRecipientName = New System.Windows.Forms.TextBox
        Me.lblFirstCellRecipient = New System.Windows.Forms.Label
        Me.tpDeliverTo = New System.Windows.Forms.TabPage
        Me.tboDeliverToAddressSupplementAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDeliverToAddressSupplement = New System.Windows.Forms.Button
        Me.tboDeliverToAddressSupplement = New System.Windows.Forms.TextBox
        Me.lblDeliverToAddressSupplement = New System.Windows.Forms.Label
        Me.lblDeliverToAddress = New System.Windows.Forms.Label
        Me.lblDeliverToValue = New System.Windows.Forms.Label
        Me.tboDeliverToIDAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDeliverToID = New System.Windows.Forms.Button
        Me.tboDeliverToID = New System.Windows.Forms.TextBox
        Me.lblDeliverToID = New System.Windows.Forms.Label
        Me.tboDeliverToCityAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDeliverToCity = New System.Windows.Forms.Button
        Me.tboDeliverToCity = New System.Windows.Forms.TextBox
        Me.lblDeliverToCity = New System.Windows.Forms.Label
        Me.tboDeliverToPostalCodeAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDeliverToPostalCode = New System.Windows.Forms.Button
        Me.tboDeliverToPostalCode = New System.Windows.Forms.TextBox
        Me.lblDeliverToPostalCode = New System.Windows.Forms.Label
        Me.tboDeliverToStreetAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDeliverToStreet = New System.Windows.Forms.Button
        Me.tboDeliverToStreet = New System.Windows.Forms.TextBox
        Me.lblDeliverToStreet = New System.Windows.Forms.Label
        Me.tboDeliverToNameAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDeliverToName = New System.Windows.Forms.Button
        Me.tboDeliverToCountryID = New System.Windows.Forms.TextBox
        Me.lblDeliverToCountryID = New System.Windows.Forms.Label
        Me.tboDeliverToName = New System.Windows.Forms.TextBox
        Me.lblDeliverToName = New System.Windows.Forms.Label
        Me.tpInvoiceHeader = New System.Windows.Forms.TabPage
        Me.tboInvoiceRemarkAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceRemark = New System.Windows.Forms.Button
        Me.tboInvoiceRemark = New System.Windows.Forms.TextBox
        Me.lblInvoiceRemark = New System.Windows.Forms.Label
        Me.tboInvoiceOriginalInvoiceDateAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceOriginalInvoiceDate = New System.Windows.Forms.Button
        Me.tboInvoiceOriginalInvoiceDate = New System.Windows.Forms.TextBox
        Me.lblInvoiceOriginalInvoiceDate = New System.Windows.Forms.Label
        Me.tboInvoiceOriginalInvoiceNumberAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceOriginalInvoiceNumber = New System.Windows.Forms.Button
        Me.tboInvoiceOriginalInvoiceNumber = New System.Windows.Forms.TextBox
        Me.lblInvoiceOriginalInvoiceNumber = New System.Windows.Forms.Label
        Me.lblInvoiceHeaderAddress1 = New System.Windows.Forms.Label
        Me.lblInvoiceHeaderValue1 = New System.Windows.Forms.Label
        Me.tboInvoiceDueDateAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceDueDate = New System.Windows.Forms.Button
        Me.tboInvoiceDueDate = New System.Windows.Forms.TextBox
        Me.lblInvoiceDueDate = New System.Windows.Forms.Label
        Me.tboInvoicePaymentTermAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoicePaymentTerm = New System.Windows.Forms.Button
        Me.tboInvoicePaymentTerm = New System.Windows.Forms.TextBox
        Me.lblInvoicePaymentTerm = New System.Windows.Forms.Label
        Me.tboInvoiceDeliveryEndDateAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceDeliveryEndDate = New System.Windows.Forms.Button
        Me.tboInvoiceDeliveryEndDate = New System.Windows.Forms.TextBox
        Me.lblInvoiceDeliveryEndDate = New System.Windows.Forms.Label
        Me.tboInvoiceDeliveryStartDateAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceDeliveryStartDate = New System.Windows.Forms.Button
        Me.tboInvoiceDeliveryStartDate = New System.Windows.Forms.TextBox
        Me.lblInvoiceDeliveryStartDate = New System.Windows.Forms.Label
        Me.tboInvoicePaymentReferenceAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoicePaymentReference = New System.Windows.Forms.Button
        Me.tboInvoicePaymentReference = New System.Windows.Forms.TextBox
        Me.lblInvoicePaymentReference = New System.Windows.Forms.Label
        Me.tboInvoiceOrderNumberAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceOrderNumber = New System.Windows.Forms.Button
        Me.tboInvoiceOrderNumber = New System.Windows.Forms.TextBox
        Me.lblInvoiceOrderNumber = New System.Windows.Forms.Label
        Me.tboInvoiceDateAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceDate = New System.Windows.Forms.Button
        Me.tboInvoiceDate = New System.Windows.Forms.TextBox
        Me.lblInvoiceDate = New System.Windows.Forms.Label
        Me.tboInvoiceNumberAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceNumber = New System.Windows.Forms.Button
        Me.tboInvoiceNumber = New System.Windows.Forms.TextBox
        Me.lblInvoiceNumber = New System.Windows.Forms.Label
        Me.tpInvoicePositions = New System.Windows.Forms.TabPage
        Me.gboAssignmentsInvoicePositions = New System.Windows.Forms.GroupBox
        Me.nudDiscountPercent = New System.Windows.Forms.NumericUpDown
        Me.lblDiscountPercent = New System.Windows.Forms.Label
        Me.nudDiscountValue = New System.Windows.Forms.NumericUpDown
        Me.lblDiscountValue = New System.Windows.Forms.Label
        Me.nudListPrice = New System.Windows.Forms.NumericUpDown
        Me.lblListPrice = New System.Windows.Forms.Label
        Me.cboInvoicePositionUnit = New System.Windows.Forms.ComboBox
        Me.lblCaptionColumn = New System.Windows.Forms.Label
        Me.nudTaxPercentage = New System.Windows.Forms.NumericUpDown
        Me.nudTaxNumber = New System.Windows.Forms.NumericUpDown
        Me.lblTaxPercentage = New System.Windows.Forms.Label
        Me.nudPositionNumber = New System.Windows.Forms.NumericUpDown
        Me.lblTaxNumber = New System.Windows.Forms.Label
        Me.lblPositionNumber = New System.Windows.Forms.Label
        Me.tboCountColumns = New System.Windows.Forms.TextBox
        Me.lblCountColumns = New System.Windows.Forms.Label
        Me.nudPositionValue = New System.Windows.Forms.NumericUpDown
        Me.btnRangeFirstCellInvoicePosition = New System.Windows.Forms.Button
        Me.lblPositionValue = New System.Windows.Forms.Label
        Me.tboCountRowsPerPosition = New System.Windows.Forms.TextBox
        Me.nudUnitPrice = New System.Windows.Forms.NumericUpDown
        Me.lblCountRowsPerPosition = New System.Windows.Forms.Label
        Me.lblUnitPrice = New System.Windows.Forms.Label
        Me.tboInvoicePositionsCellArea = New System.Windows.Forms.TextBox
        Me.nudCount = New System.Windows.Forms.NumericUpDown
        Me.lblInvoicePositionsCellArea = New System.Windows.Forms.Label
        Me.lblProductDescription = New System.Windows.Forms.Label
        Me.nudProductNumber = New System.Windows.Forms.NumericUpDown
        Me.nudProductDescription = New System.Windows.Forms.NumericUpDown
        Me.lblProductNumber = New System.Windows.Forms.Label
        Me.gboDifferences = New System.Windows.Forms.GroupBox
        Me.tboDifferenceTotalValue = New System.Windows.Forms.TextBox
        Me.lblDifferenceTotalValue = New System.Windows.Forms.Label
        Me.tboDifferenceTaxValue = New System.Windows.Forms.TextBox
        Me.lblDifferenceTaxValue = New System.Windows.Forms.Label
        Me.tboDifferenceNetValue = New System.Windows.Forms.TextBox
        Me.lblDifferenceNetValue = New System.Windows.Forms.Label
        Me.gboCalculatedValuesInvoicePositions = New System.Windows.Forms.GroupBox
        Me.tboValue9 = New System.Windows.Forms.TextBox
        Me.lblValue9 = New System.Windows.Forms.Label
        Me.tboValue8 = New System.Windows.Forms.TextBox
        Me.lblValue8 = New System.Windows.Forms.Label
        Me.tboValue7 = New System.Windows.Forms.TextBox
        Me.lblValue7 = New System.Windows.Forms.Label
        Me.tboValue6 = New System.Windows.Forms.TextBox
        Me.lblValue6 = New System.Windows.Forms.Label
        Me.tboValue5 = New System.Windows.Forms.TextBox
        Me.lblValue5 = New System.Windows.Forms.Label
        Me.tboValue4 = New System.Windows.Forms.TextBox
        Me.lblValue4 = New System.Windows.Forms.Label
        Me.tboValue3 = New System.Windows.Forms.TextBox
        Me.lblValue3 = New System.Windows.Forms.Label
        Me.tboValue2 = New System.Windows.Forms.TextBox
        Me.lblValue2 = New System.Windows.Forms.Label
        Me.tboValue1 = New System.Windows.Forms.TextBox
        Me.lblValue1 = New System.Windows.Forms.Label
        Me.gboTotalWorksheetValues = New System.Windows.Forms.GroupBox
        Me.lblInvoiceHeaderAddress2 = New System.Windows.Forms.Label
        Me.lblInvoiceHeaderValue2 = New System.Windows.Forms.Label
        Me.tboInvoiceTotalValueAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceTotalValue = New System.Windows.Forms.Button
        Me.tboInvoiceTotalValue = New System.Windows.Forms.TextBox
        Me.lblInvoiceTotalValue = New System.Windows.Forms.Label
        Me.tboInvoiceTaxValueAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceVatValue = New System.Windows.Forms.Button
        Me.tboInvoiceTaxValue = New System.Windows.Forms.TextBox
        Me.lblInvoiceTaxValue = New System.Windows.Forms.Label
        Me.tboInvoiceNetValueAddress = New System.Windows.Forms.TextBox
        Me.btnRangeInvoiceNetValue = New System.Windows.Forms.Button
        Me.tboInvoiceNetValue = New System.Windows.Forms.TextBox
        Me.lblInvoiceNetValue = New System.Windows.Forms.Label
        Me.tpSurchargeDiscount = New System.Windows.Forms.TabPage
        Me.gboDiscount2 = New System.Windows.Forms.GroupBox
        Me.cboDiscount2TaxNumber = New System.Windows.Forms.ComboBox
        Me.lblDiscount2TaxNumber = New System.Windows.Forms.Label
        Me.tboDiscount2AmountAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDiscount2Amount = New System.Windows.Forms.Button
        Me.tboDiscount2Amount = New System.Windows.Forms.TextBox
        Me.lblDiscount2Amount = New System.Windows.Forms.Label
        Me.tboDiscount2BasisAmountAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDiscount2BasisAmount = New System.Windows.Forms.Button
        Me.tboDiscount2BasisAmount = New System.Windows.Forms.TextBox
        Me.lblDiscount2BasisAmount = New System.Windows.Forms.Label
        Me.lblDiscount2Address = New System.Windows.Forms.Label
        Me.lblDiscount2Value = New System.Windows.Forms.Label
        Me.tboDiscount2DescriptionAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDiscount2Description = New System.Windows.Forms.Button
        Me.tboDiscount2Description = New System.Windows.Forms.TextBox
        Me.lblDiscount2Description = New System.Windows.Forms.Label
        Me.gboDiscount1 = New System.Windows.Forms.GroupBox
        Me.cboDiscount1TaxNumber = New System.Windows.Forms.ComboBox
        Me.lblDiscount1TaxNumber = New System.Windows.Forms.Label
        Me.tboDiscount1AmountAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDiscount1Amount = New System.Windows.Forms.Button
        Me.tboDiscount1Amount = New System.Windows.Forms.TextBox
        Me.lblDiscount1Amount = New System.Windows.Forms.Label
        Me.tboDiscount1BasisAmountAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDiscount1BasisAmount = New System.Windows.Forms.Button
        Me.tboDiscount1BasisAmount = New System.Windows.Forms.TextBox
        Me.lblDiscount1BasisAmount = New System.Windows.Forms.Label
        Me.lblDiscount1Address = New System.Windows.Forms.Label
        Me.lblDiscount1Value = New System.Windows.Forms.Label
        Me.tboDiscount1DescriptionAddress = New System.Windows.Forms.TextBox
        Me.btnRangeDiscount1Description = New System.Windows.Forms.Button
        Me.tboDiscount1Description = New System.Windows.Forms.TextBox
        Me.lblDiscount1Description = New System.Windows.Forms.Label
        Me.gboSurcharge2 = New System.Windows.Forms.GroupBox
        Me.cboSurcharge2TaxNumber = New System.Windows.Forms.ComboBox
        Me.lblSurcharge2TaxNumber = New System.Windows.Forms.Label
        Me.tboSurcharge2AmountAddress = New System.Windows.Forms.TextBox
        Me.btnRangeSurcharge2Amount = New System.Windows.Forms.Button
        Me.tboSurcharge2Amount = New System.Windows.Forms.TextBox
        Me.lblSurcharge2Amount = New System.Windows.Forms.Label
        Me.tboSurcharge2BasisAmountAddress = New System.Windows.Forms.TextBox
        Me.btnRangeSurcharge2BasisAmount = New System.Windows.Forms.Button
        Me.tboSurcharge2BasisAmount = New System.Windows.Forms.TextBox
        Me.lblSurcharge2BasisAmount = New System.Windows.Forms.Label
        Me.lblSurcharge2Address = New System.Windows.Forms.Label
        Me.lblSurcharge2Value = New System.Windows.Forms.Label
        Me.tboSurcharge2DescriptionAddress = New System.Windows.Forms.TextBox
        Me.btnRangeSurcharge2Description = New System.Windows.Forms.Button
        Me.tboSurcharge2Description = New System.Windows.Forms.TextBox
        Me.lblSurcharge2Description = New System.Windows.Forms.Label
        Me.gboSurcharge1 = New System.Windows.Forms.GroupBox
        Me.cboSurcharge1TaxNumber = New System.Windows.Forms.ComboBox
        Me.lblSurcharge1TaxNumber = New System.Windows.Forms.Label
        Me.tboSurcharge1AmountAddress = New System.Windows.Forms.TextBox
        Me.btnRangeSurcharge1Amount = New System.Windows.Forms.Button
        Me.tboSurcharge1Amount = New System.Windows.Forms.TextBox
        Me.lblSurcharge1Amount = New System.Windows.Forms.Label
        Me.tboSurcharge1BasisAmountAddress = New System.Windows.Forms.TextBox
        Me.btnRangeSurcharge1BasisAmount = New System.Windows.Forms.Button
        Me.tboSurcharge1BasisAmount = New System.Windows.Forms.TextBox
        Me.lblSurcharge1BasisAmount = New System.Windows.Forms.Label
        Me.lblSurcharge1Address = New System.Windows.Forms.Label
        Me.lblSurcharge1Value = New System.Windows.Forms.Label
        Me.tboSurcharge1DescriptionAddress = New System.Windows.Forms.TextBox
        Me.btnRangeSurcharge1Description = New System.Windows.Forms.Button
        Me.tboSurcharge1Description = New System.Windows.Forms.TextBox
        Me.lblSurcharge1Description = New System.Windows.Forms.Label
        Me.btnCheckInvoice = New System.Windows.Forms.Button
        Me.btnCreateInvoice = New System.Windows.Forms.Button
        Me.gboWorksheetName = New System.Windows.Forms.GroupBox
        Me.tboWorksheetName = New System.Windows.Forms.TextBox
        Me.gboTaxPercentages = New System.Windows.Forms.GroupBox
        Me.tboTaxPercent3 = New System.Windows.Forms.TextBox
        Me.lblTaxPercent3 = New System.Windows.Forms.Label
        Me.tboTaxPercent2 = New System.Windows.Forms.TextBox
        Me.lblTaxPercent2 = New System.Windows.Forms.Label
        Me.tboTaxPercent1 = New System.Windows.Forms.TextBox
        Me.lblTaxPercent1 = New System.Windows.Forms.Label
        Me.nudCountTaxPercentages = New System.Windows.Forms.NumericUpDown
        Me.lblCountTaxPercentages = New System.Windows.Forms.Label
        Me.ttCheckWorksheet = New System.Windows.Forms.ToolTip(Me.components)
        Me.gboFormatInvoice.SuspendLayout()
        Me.gboDocumentType.SuspendLayout()
        Me.gboMandant.SuspendLayout()
        Me.gboBank.SuspendLayout()
        Me.gboPaymentType.SuspendLayout()
        Me.tbcInvoice.SuspendLayout()
        Me.tpRecipient.SuspendLayout()
        Me.tpDeliverTo.SuspendLayout()
        Me.tpInvoiceHeader.SuspendLayout()
        Me.tpInvoicePositions.SuspendLayout()
        Me.gboAssignmentsInvoicePositions.SuspendLayout()
        CType(Me.nudDiscountPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDiscountValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudListPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTaxPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTaxNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPositionNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPositionValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudProductNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudProductDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboDifferences.SuspendLayout()
        Me.gboCalculatedValuesInvoicePositions.SuspendLayout()
        Me.gboTotalWorksheetValues.SuspendLayout()
        Me.tpSurchargeDiscount.SuspendLayout()
        Me.gboDiscount2.SuspendLayout()
        Me.gboDiscount1.SuspendLayout()
        Me.gboSurcharge2.SuspendLayout()
        Me.gboSurcharge1.SuspendLayout()
        Me.gboWorksheetName.SuspendLayout()
        Me.gboTaxPercentages.SuspendLayout()
        CType(Me.nudCountTaxPercentages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'gboFormatInvoice
        Me.gboFormatInvoice.Controls.Add(Me.rdbXrechnung)
        Me.gboFormatInvoice.Controls.Add(Me.rdbZugferd)
        Me.gboFormatInvoice.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboFormatInvoice.Location = New System.Drawing.Point(521, 12)
        Me.gboFormatInvoice.Name = "gboFormatInvoice"
        Me.gboFormatInvoice.Size = New System.Drawing.Size(237, 56)
        Me.gboFormatInvoice.TabIndex = 3
        Me.gboFormatInvoice.TabStop = False
        Me.gboFormatInvoice.Text = "Format E-Rechnung"
        'rdbXrechnung
        Me.rdbXrechnung.AutoSize = True
        Me.rdbXrechnung.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rdbXrechnung.Location = New System.Drawing.Point(127, 22)
        Me.rdbXrechnung.Name = "rdbXrechnung"
        Me.rdbXrechnung.Size = New System.Drawing.Size(94, 20)
        Me.rdbXrechnung.TabIndex = 1
        Me.rdbXrechnung.Text = _cXRechnung
        Me.rdbXrechnung.UseVisualStyleBackColor = True
        'rdbZugferd
        Me.rdbZugferd.AutoSize = True
        Me.rdbZugferd.Checked = True
        Me.rdbZugferd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rdbZugferd.Location = New System.Drawing.Point(7, 22)
        Me.rdbZugferd.Name = "rdbZugferd"
        Me.rdbZugferd.Size = New System.Drawing.Size(89, 20)
        Me.rdbZugferd.TabIndex = 0
        Me.rdbZugferd.TabStop = True
        Me.rdbZugferd.Text = "ZUGFeRD"
        Me.rdbZugferd.UseVisualStyleBackColor = True
        'gboDocumentType
        Me.gboDocumentType.Controls.Add(Me.rdbCreditorNote)
        Me.gboDocumentType.Controls.Add(Me.rdbInvoice)
        Me.gboDocumentType.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboDocumentType.Location = New System.Drawing.Point(521, 75)
        Me.gboDocumentType.Name = "gboDocumentType"
        Me.gboDocumentType.Size = New System.Drawing.Size(237, 56)
        Me.gboDocumentType.TabIndex = 4
        Me.gboDocumentType.TabStop = False
        Me.gboDocumentType.Text = "Belegart"
        'rdbCreditorNote
        Me.rdbCreditorNote.AutoSize = True
        Me.rdbCreditorNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rdbCreditorNote.Location = New System.Drawing.Point(127, 21)
        Me.rdbCreditorNote.Name = "rdbCreditorNote"
        Me.rdbCreditorNote.Size = New System.Drawing.Size(79, 20)
        Me.rdbCreditorNote.TabIndex = 1
        Me.rdbCreditorNote.Text = _cGutschrift
        Me.rdbCreditorNote.UseVisualStyleBackColor = True
        'rdbInvoice
        Me.rdbInvoice.AutoSize = True
        Me.rdbInvoice.Checked = True
        Me.rdbInvoice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rdbInvoice.Location = New System.Drawing.Point(7, 22)
        Me.rdbInvoice.Name = "rdbInvoice"
        Me.rdbInvoice.Size = New System.Drawing.Size(86, 20)
        Me.rdbInvoice.TabIndex = 0
        Me.rdbInvoice.TabStop = True
        Me.rdbInvoice.Text = "Rechnung"
        Me.rdbInvoice.UseVisualStyleBackColor = True
        'gboMandant
        Me.gboMandant.Controls.Add(Me.cboClient)
        Me.gboMandant.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboMandant.Location = New System.Drawing.Point(13, 75)
        Me.gboMandant.Name = "gboMandant"
        Me.gboMandant.Size = New System.Drawing.Size(481, 63)
        Me.gboMandant.TabIndex = 1
        Me.gboMandant.TabStop = False
        Me.gboMandant.Text = "Mandant"
        'cboClient
        Me.cboClient.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClient.FormattingEnabled = True
        Me.cboClient.Location = New System.Drawing.Point(7, 22)
        Me.cboClient.Name = "cboClient"
        Me.cboClient.Size = New System.Drawing.Size(462, 24)
        Me.cboClient.TabIndex = 0
        'gboBank
        Me.gboBank.Controls.Add(Me.cboBankAccounts)
        Me.gboBank.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboBank.Location = New System.Drawing.Point(13, 144)
        Me.gboBank.Name = "gboBank"
        Me.gboBank.Size = New System.Drawing.Size(481, 63)
        Me.gboBank.TabIndex = 2
        Me.gboBank.TabStop = False
        Me.gboBank.Text = "Bankverbindung"
        'cboBankAccounts
        Me.cboBankAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBankAccounts.FormattingEnabled = True
        Me.cboBankAccounts.Location = New System.Drawing.Point(7, 22)
        Me.cboBankAccounts.Name = "cboBankAccounts"
        Me.cboBankAccounts.Size = New System.Drawing.Size(462, 24)
        Me.cboBankAccounts.TabIndex = 0
        'gboPaymentType
        Me.gboPaymentType.Controls.Add(Me.rdbPaymentDirectDebit)
        Me.gboPaymentType.Controls.Add(Me.rdbPaymentTransfer)
        Me.gboPaymentType.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboPaymentType.Location = New System.Drawing.Point(521, 144)
        Me.gboPaymentType.Name = "gboPaymentType"
        Me.gboPaymentType.Size = New System.Drawing.Size(237, 56)
        Me.gboPaymentType.TabIndex = 5
        Me.gboPaymentType.TabStop = False
        Me.gboPaymentType.Text = "Zahlungsart"
        'rdbPaymentDirectDebit
        Me.rdbPaymentDirectDebit.AutoSize = True
        Me.rdbPaymentDirectDebit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rdbPaymentDirectDebit.Location = New System.Drawing.Point(127, 22)
        Me.rdbPaymentDirectDebit.Name = "rdbPaymentDirectDebit"
        Me.rdbPaymentDirectDebit.Size = New System.Drawing.Size(84, 20)
        Me.rdbPaymentDirectDebit.TabIndex = 1
        Me.rdbPaymentDirectDebit.Text = _cLastschrift
        Me.rdbPaymentDirectDebit.UseVisualStyleBackColor = True
        'rdbPaymentTransfer
        Me.rdbPaymentTransfer.AutoSize = True
        Me.rdbPaymentTransfer.Checked = True
        Me.rdbPaymentTransfer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rdbPaymentTransfer.Location = New System.Drawing.Point(7, 22)
        Me.rdbPaymentTransfer.Name = "rdbPaymentTransfer"
        Me.rdbPaymentTransfer.Size = New System.Drawing.Size(104, 20)
        Me.rdbPaymentTransfer.TabIndex = 0
        Me.rdbPaymentTransfer.TabStop = True
        Me.rdbPaymentTransfer.Text = "Überweisung"
        Me.rdbPaymentTransfer.UseVisualStyleBackColor = True
        'btnCancel
        Me.btnCancel.Location = New System.Drawing.Point(650, 722)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(157, 25)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        'tbcInvoice
        Me.tbcInvoice.Controls.Add(Me.tpRecipient)
        Me.tbcInvoice.Controls.Add(Me.tpDeliverTo)
        Me.tbcInvoice.Controls.Add(Me.tpInvoiceHeader)
        Me.tbcInvoice.Controls.Add(Me.tpInvoicePositions)
        Me.tbcInvoice.Controls.Add(Me.tpSurchargeDiscount)
        Me.tbcInvoice.Location = New System.Drawing.Point(13, 213)
        Me.tbcInvoice.Name = "tbcInvoice"
        Me.tbcInvoice.SelectedIndex = 0
        Me.tbcInvoice.Size = New System.Drawing.Size(990, 503)
        Me.tbcInvoice.TabIndex = 0
        'tpRecipient
        Me.tpRecipient.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tpRecipient.Controls.Add(Me.tboBuyerReference)
        Me.tpRecipient.Controls.Add(Me.lblBuyerReference)
        Me.tpRecipient.Controls.Add(Me.tboRecipientEmailAddress)
        Me.tpRecipient.Controls.Add(Me.lblRecipientEmailAddress)
        Me.tpRecipient.Controls.Add(Me.tboSupplierIDAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeSupplierID)
        Me.tpRecipient.Controls.Add(Me.tboSupplierID)
        Me.tpRecipient.Controls.Add(Me.lblSupplierID)
        Me.tpRecipient.Controls.Add(Me.lblRecipientAddress1)
        Me.tpRecipient.Controls.Add(Me.lblRecipientValue1)
        Me.tpRecipient.Controls.Add(Me.tboRecipientIDAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeRecipientID)
        Me.tpRecipient.Controls.Add(Me.tboRecipientID)
        Me.tpRecipient.Controls.Add(Me.lblRecipientID)
        Me.tpRecipient.Controls.Add(Me.tboRecipientIbanAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeRecipientIban)
        Me.tpRecipient.Controls.Add(Me.tboRecipientIban)
        Me.tpRecipient.Controls.Add(Me.lblRecipientIban)
        Me.tpRecipient.Controls.Add(Me.tboRecipientReferenceAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeRecipientReference)
        Me.tpRecipient.Controls.Add(Me.tboRecipientReference)
        Me.tpRecipient.Controls.Add(Me.lblRecipientReference)
        Me.tpRecipient.Controls.Add(Me.tboRecipientVatIDAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeRecipientVatID)
        Me.tpRecipient.Controls.Add(Me.tboRecipientVatID)
        Me.tpRecipient.Controls.Add(Me.lblRecipientVatID)
        Me.tpRecipient.Controls.Add(Me.tboRecipientCityAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeRecipientCity)
        Me.tpRecipient.Controls.Add(Me.tboRecipientCity)
        Me.tpRecipient.Controls.Add(Me.lblRecipientCity)
        Me.tpRecipient.Controls.Add(Me.tboRecipientPostalCodeAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeRecipientPostalCode)
        Me.tpRecipient.Controls.Add(Me.tboRecipientPostalCode)
        Me.tpRecipient.Controls.Add(Me.lblRecipientPostalCode)
        Me.tpRecipient.Controls.Add(Me.tboRecipientStreetAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeRecipientStreet)
        Me.tpRecipient.Controls.Add(Me.tboRecipientStreet)
        Me.tpRecipient.Controls.Add(Me.lblRecipientStreet)
        Me.tpRecipient.Controls.Add(Me.tboRecipientNameAddress)
        Me.tpRecipient.Controls.Add(Me.btnRangeFirstCellRecipient)
        Me.tpRecipient.Controls.Add(Me.tboRecipientCountryID)
        Me.tpRecipient.Controls.Add(Me.lblRecipientCountryID)
        Me.tpRecipient.Controls.Add(Me.tboRecipientName)
        Me.tpRecipient.Controls.Add(Me.lblFirstCellRecipient)
        Me.tpRecipient.Location = New System.Drawing.Point(4, 25)
        Me.tpRecipient.Name = "tpRecipient"
        Me.tpRecipient.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRecipient.Size = New System.Drawing.Size(982, 474)
        Me.tpRecipient.TabIndex = 0
        Me.tpRecipient.Text = "Empfänger"
        'tboBuyerReference
        Me.tboBuyerReference.Enabled = False
        Me.tboBuyerReference.Location = New System.Drawing.Point(140, 296)
        Me.tboBuyerReference.Name = "tboBuyerReference"
        Me.tboBuyerReference.Size = New System.Drawing.Size(290, 22)
        Me.tboBuyerReference.TabIndex = 33
        'lblBuyerReference
        Me.lblBuyerReference.AutoSize = True
        Me.lblBuyerReference.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblBuyerReference.Location = New System.Drawing.Point(11, 296)
        Me.lblBuyerReference.Name = "lblBuyerReference"
        Me.lblBuyerReference.Size = New System.Drawing.Size(70, 16)
        Me.lblBuyerReference.TabIndex = 32
        Me.lblBuyerReference.Text = "Leitweg-ID"
        'tboRecipientEmailAddress
        Me.tboRecipientEmailAddress.Location = New System.Drawing.Point(140, 240)
        Me.tboRecipientEmailAddress.Name = "tboRecipientEmailAddress"
        Me.tboRecipientEmailAddress.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientEmailAddress.TabIndex = 27
        'lblRecipientEmailAddress
        Me.lblRecipientEmailAddress.AutoSize = True
        Me.lblRecipientEmailAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientEmailAddress.Location = New System.Drawing.Point(11, 240)
        Me.lblRecipientEmailAddress.Name = "lblRecipientEmailAddress"
        Me.lblRecipientEmailAddress.Size = New System.Drawing.Size(100, 16)
        Me.lblRecipientEmailAddress.TabIndex = 26
        Me.lblRecipientEmailAddress.Text = "E-Mail-Adresse"
        'tboSupplierIDAddress
        Me.tboSupplierIDAddress.Location = New System.Drawing.Point(437, 211)
        Me.tboSupplierIDAddress.Name = "tboSupplierIDAddress"
        Me.tboSupplierIDAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboSupplierIDAddress.TabIndex = 24
        'btnRangeSupplierID
        Me.btnRangeSupplierID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeSupplierID.Location = New System.Drawing.Point(526, 211)
        Me.btnRangeSupplierID.Name = "btnRangeSupplierID"
        Me.btnRangeSupplierID.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeSupplierID.TabIndex = 25
        Me.btnRangeSupplierID.Text = "*"
        Me.btnRangeSupplierID.UseVisualStyleBackColor = True
        'tboSupplierID
        Me.tboSupplierID.Location = New System.Drawing.Point(140, 211)
        Me.tboSupplierID.Name = "tboSupplierID"
        Me.tboSupplierID.Size = New System.Drawing.Size(290, 22)
        Me.tboSupplierID.TabIndex = 23
        'lblSupplierID
        Me.lblSupplierID.AutoSize = True
        Me.lblSupplierID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSupplierID.Location = New System.Drawing.Point(11, 211)
        Me.lblSupplierID.Name = "lblSupplierID"
        Me.lblSupplierID.Size = New System.Drawing.Size(124, 16)
        Me.lblSupplierID.TabIndex = 22
        Me.lblSupplierID.Text = "Lieferantenkennung"
        'lblRecipientAddress1
        Me.lblRecipientAddress1.AutoSize = True
        Me.lblRecipientAddress1.Location = New System.Drawing.Point(436, 14)
        Me.lblRecipientAddress1.Name = "lblRecipientAddress1"
        Me.lblRecipientAddress1.Size = New System.Drawing.Size(58, 16)
        Me.lblRecipientAddress1.TabIndex = 87
        Me.lblRecipientAddress1.Text = "Adresse"
        'lblRecipientValue1
        Me.lblRecipientValue1.AutoSize = True
        Me.lblRecipientValue1.Location = New System.Drawing.Point(137, 14)
        Me.lblRecipientValue1.Name = "lblRecipientValue1"
        Me.lblRecipientValue1.Size = New System.Drawing.Size(35, 16)
        Me.lblRecipientValue1.TabIndex = 86
        Me.lblRecipientValue1.Text = "Wert"
        'tboRecipientIDAddress
        Me.tboRecipientIDAddress.Location = New System.Drawing.Point(437, 183)
        Me.tboRecipientIDAddress.Name = "tboRecipientIDAddress"
        Me.tboRecipientIDAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboRecipientIDAddress.TabIndex = 20
        'btnRangeRecipientID
        Me.btnRangeRecipientID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeRecipientID.Location = New System.Drawing.Point(526, 183)
        Me.btnRangeRecipientID.Name = "btnRangeRecipientID"
        Me.btnRangeRecipientID.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeRecipientID.TabIndex = 21
        Me.btnRangeRecipientID.Text = "*"
        Me.btnRangeRecipientID.UseVisualStyleBackColor = True
        'tboRecipientID
        Me.tboRecipientID.Location = New System.Drawing.Point(140, 183)
        Me.tboRecipientID.Name = "tboRecipientID"
        Me.tboRecipientID.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientID.TabIndex = 19
        'lblRecipientID
        Me.lblRecipientID.AutoSize = True
        Me.lblRecipientID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientID.Location = New System.Drawing.Point(11, 183)
        Me.lblRecipientID.Name = "lblRecipientID"
        Me.lblRecipientID.Size = New System.Drawing.Size(59, 16)
        Me.lblRecipientID.TabIndex = 18
        Me.lblRecipientID.Text = "Kennung"
        'tboRecipientIbanAddress
        Me.tboRecipientIbanAddress.Enabled = False
        Me.tboRecipientIbanAddress.Location = New System.Drawing.Point(437, 352)
        Me.tboRecipientIbanAddress.Name = "tboRecipientIbanAddress"
        Me.tboRecipientIbanAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboRecipientIbanAddress.TabIndex = 40
        'btnRangeRecipientIban
        Me.btnRangeRecipientIban.Enabled = False
        Me.btnRangeRecipientIban.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeRecipientIban.Location = New System.Drawing.Point(526, 352)
        Me.btnRangeRecipientIban.Name = "btnRangeRecipientIban"
        Me.btnRangeRecipientIban.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeRecipientIban.TabIndex = 41
        Me.btnRangeRecipientIban.Text = "*"
        Me.btnRangeRecipientIban.UseVisualStyleBackColor = True
        'tboRecipientIban
        Me.tboRecipientIban.Enabled = False
        Me.tboRecipientIban.Location = New System.Drawing.Point(140, 352)
        Me.tboRecipientIban.Name = "tboRecipientIban"
        Me.tboRecipientIban.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientIban.TabIndex = 39
        'lblRecipientIban
        Me.lblRecipientIban.AutoSize = True
        Me.lblRecipientIban.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientIban.Location = New System.Drawing.Point(11, 352)
        Me.lblRecipientIban.Name = "lblRecipientIban"
        Me.lblRecipientIban.Size = New System.Drawing.Size(38, 16)
        Me.lblRecipientIban.TabIndex = 38
        Me.lblRecipientIban.Text = "IBAN"
        'tboRecipientReferenceAddress
        Me.tboRecipientReferenceAddress.Enabled = False
        Me.tboRecipientReferenceAddress.Location = New System.Drawing.Point(437, 324)
        Me.tboRecipientReferenceAddress.Name = "tboRecipientReferenceAddress"
        Me.tboRecipientReferenceAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboRecipientReferenceAddress.TabIndex = 36
        'btnRangeRecipientReference
        Me.btnRangeRecipientReference.Enabled = False
        Me.btnRangeRecipientReference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeRecipientReference.Location = New System.Drawing.Point(526, 324)
        Me.btnRangeRecipientReference.Name = "btnRangeRecipientReference"
        Me.btnRangeRecipientReference.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeRecipientReference.TabIndex = 37
        Me.btnRangeRecipientReference.Text = "*"
        Me.btnRangeRecipientReference.UseVisualStyleBackColor = True
        'tboRecipientReference
        Me.tboRecipientReference.Enabled = False
        Me.tboRecipientReference.Location = New System.Drawing.Point(140, 324)
        Me.tboRecipientReference.Name = "tboRecipientReference"
        Me.tboRecipientReference.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientReference.TabIndex = 35
        'lblRecipientReference
        Me.lblRecipientReference.AutoSize = True
        Me.lblRecipientReference.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientReference.Location = New System.Drawing.Point(11, 324)
        Me.lblRecipientReference.Name = "lblRecipientReference"
        Me.lblRecipientReference.Size = New System.Drawing.Size(107, 16)
        Me.lblRecipientReference.TabIndex = 34
        Me.lblRecipientReference.Text = "Mandatsreferenz"
        'tboRecipientVatIDAddress
        Me.tboRecipientVatIDAddress.Location = New System.Drawing.Point(437, 268)
        Me.tboRecipientVatIDAddress.Name = "tboRecipientVatIDAddress"
        Me.tboRecipientVatIDAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboRecipientVatIDAddress.TabIndex = 30
        'btnRangeRecipientVatID
        Me.btnRangeRecipientVatID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeRecipientVatID.Location = New System.Drawing.Point(526, 268)
        Me.btnRangeRecipientVatID.Name = "btnRangeRecipientVatID"
        Me.btnRangeRecipientVatID.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeRecipientVatID.TabIndex = 31
        Me.btnRangeRecipientVatID.Text = "*"
        Me.btnRangeRecipientVatID.UseVisualStyleBackColor = True
        'tboRecipientVatID
        Me.tboRecipientVatID.Location = New System.Drawing.Point(140, 268)
        Me.tboRecipientVatID.Name = "tboRecipientVatID"
        Me.tboRecipientVatID.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientVatID.TabIndex = 29
        'lblRecipientVatID
        Me.lblRecipientVatID.AutoSize = True
        Me.lblRecipientVatID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientVatID.Location = New System.Drawing.Point(11, 268)
        Me.lblRecipientVatID.Name = "lblRecipientVatID"
        Me.lblRecipientVatID.Size = New System.Drawing.Size(106, 16)
        Me.lblRecipientVatID.TabIndex = 28
        Me.lblRecipientVatID.Text = "Umsatzsteuer-ID"
        'tboRecipientCityAddress
        Me.tboRecipientCityAddress.Location = New System.Drawing.Point(437, 127)
        Me.tboRecipientCityAddress.Name = "tboRecipientCityAddress"
        Me.tboRecipientCityAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboRecipientCityAddress.TabIndex = 14
        'btnRangeRecipientCity
        Me.btnRangeRecipientCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeRecipientCity.Location = New System.Drawing.Point(526, 127)
        Me.btnRangeRecipientCity.Name = "btnRangeRecipientCity"
        Me.btnRangeRecipientCity.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeRecipientCity.TabIndex = 15
        Me.btnRangeRecipientCity.Text = "*"
        Me.btnRangeRecipientCity.UseVisualStyleBackColor = True
        'tboRecipientCity
        Me.tboRecipientCity.Location = New System.Drawing.Point(140, 127)
        Me.tboRecipientCity.Name = "tboRecipientCity"
        Me.tboRecipientCity.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientCity.TabIndex = 13
        'lblRecipientCity
        Me.lblRecipientCity.AutoSize = True
        Me.lblRecipientCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientCity.Location = New System.Drawing.Point(11, 127)
        Me.lblRecipientCity.Name = "lblRecipientCity"
        Me.lblRecipientCity.Size = New System.Drawing.Size(24, 16)
        Me.lblRecipientCity.TabIndex = 12
        Me.lblRecipientCity.Text = "Ort"
        'tboRecipientPostalCodeAddress
        Me.tboRecipientPostalCodeAddress.Location = New System.Drawing.Point(437, 99)
        Me.tboRecipientPostalCodeAddress.Name = "tboRecipientPostalCodeAddress"
        Me.tboRecipientPostalCodeAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboRecipientPostalCodeAddress.TabIndex = 10
        'btnRangeRecipientPostalCode
        Me.btnRangeRecipientPostalCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeRecipientPostalCode.Location = New System.Drawing.Point(526, 99)
        Me.btnRangeRecipientPostalCode.Name = "btnRangeRecipientPostalCode"
        Me.btnRangeRecipientPostalCode.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeRecipientPostalCode.TabIndex = 11
        Me.btnRangeRecipientPostalCode.Text = "*"
        Me.btnRangeRecipientPostalCode.UseVisualStyleBackColor = True
        'tboRecipientPostalCode
        Me.tboRecipientPostalCode.Location = New System.Drawing.Point(140, 99)
        Me.tboRecipientPostalCode.Name = "tboRecipientPostalCode"
        Me.tboRecipientPostalCode.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientPostalCode.TabIndex = 9
        'lblRecipientPostalCode
        Me.lblRecipientPostalCode.AutoSize = True
        Me.lblRecipientPostalCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientPostalCode.Location = New System.Drawing.Point(11, 99)
        Me.lblRecipientPostalCode.Name = "lblRecipientPostalCode"
        Me.lblRecipientPostalCode.Size = New System.Drawing.Size(31, 16)
        Me.lblRecipientPostalCode.TabIndex = 8
        Me.lblRecipientPostalCode.Text = "PLZ"
        'tboRecipientStreetAddress
        Me.tboRecipientStreetAddress.Location = New System.Drawing.Point(437, 71)
        Me.tboRecipientStreetAddress.Name = "tboRecipientStreetAddress"
        Me.tboRecipientStreetAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboRecipientStreetAddress.TabIndex = 6
        'btnRangeRecipientStreet
        Me.btnRangeRecipientStreet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeRecipientStreet.Location = New System.Drawing.Point(526, 71)
        Me.btnRangeRecipientStreet.Name = "btnRangeRecipientStreet"
        Me.btnRangeRecipientStreet.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeRecipientStreet.TabIndex = 7
        Me.btnRangeRecipientStreet.Text = "*"
        Me.btnRangeRecipientStreet.UseVisualStyleBackColor = True
        'tboRecipientStreet
        Me.tboRecipientStreet.Location = New System.Drawing.Point(140, 71)
        Me.tboRecipientStreet.Name = "tboRecipientStreet"
        Me.tboRecipientStreet.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientStreet.TabIndex = 5
        'lblRecipientStreet
        Me.lblRecipientStreet.AutoSize = True
        Me.lblRecipientStreet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientStreet.Location = New System.Drawing.Point(11, 71)
        Me.lblRecipientStreet.Name = "lblRecipientStreet"
        Me.lblRecipientStreet.Size = New System.Drawing.Size(47, 16)
        Me.lblRecipientStreet.TabIndex = 4
        Me.lblRecipientStreet.Text = "Straße"
        'tboRecipientNameAddress
        Me.tboRecipientNameAddress.Location = New System.Drawing.Point(437, 43)
        Me.tboRecipientNameAddress.Name = "tboRecipientNameAddress"
        Me.tboRecipientNameAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboRecipientNameAddress.TabIndex = 2
        'btnRangeFirstCellRecipient
        Me.btnRangeFirstCellRecipient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeFirstCellRecipient.Location = New System.Drawing.Point(526, 43)
        Me.btnRangeFirstCellRecipient.Name = "btnRangeFirstCellRecipient"
        Me.btnRangeFirstCellRecipient.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeFirstCellRecipient.TabIndex = 3
        Me.btnRangeFirstCellRecipient.Text = "*"
        Me.btnRangeFirstCellRecipient.UseVisualStyleBackColor = True
        'tboRecipientCountryID
        Me.tboRecipientCountryID.Location = New System.Drawing.Point(140, 155)
        Me.tboRecipientCountryID.Name = "tboRecipientCountryID"
        Me.tboRecipientCountryID.Size = New System.Drawing.Size(47, 22)
        Me.tboRecipientCountryID.TabIndex = 17
        'lblRecipientCountryID
        Me.lblRecipientCountryID.AutoSize = True
        Me.lblRecipientCountryID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRecipientCountryID.Location = New System.Drawing.Point(11, 155)
        Me.lblRecipientCountryID.Name = "lblRecipientCountryID"
        Me.lblRecipientCountryID.Size = New System.Drawing.Size(100, 16)
        Me.lblRecipientCountryID.TabIndex = 16
        Me.lblRecipientCountryID.Text = "Länderkennung"
        'tboRecipientName
        Me.tboRecipientName.Location = New System.Drawing.Point(140, 43)
        Me.tboRecipientName.Name = "tboRecipientName"
        Me.tboRecipientName.Size = New System.Drawing.Size(290, 22)
        Me.tboRecipientName.TabIndex = 1
        'lblFirstCellRecipient
        Me.lblFirstCellRecipient.AutoSize = True
        Me.lblFirstCellRecipient.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFirstCellRecipient.Location = New System.Drawing.Point(11, 43)
        Me.lblFirstCellRecipient.Name = "lblFirstCellRecipient"
        Me.lblFirstCellRecipient.Size = New System.Drawing.Size(44, 16)
        Me.lblFirstCellRecipient.TabIndex = 0
        Me.lblFirstCellRecipient.Text = "Name"
        'tpDeliverTo
        Me.tpDeliverTo.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToAddressSupplementAddress)
        Me.tpDeliverTo.Controls.Add(Me.btnRangeDeliverToAddressSupplement)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToAddressSupplement)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToAddressSupplement)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToAddress)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToValue)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToIDAddress)
        Me.tpDeliverTo.Controls.Add(Me.btnRangeDeliverToID)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToID)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToID)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToCityAddress)
        Me.tpDeliverTo.Controls.Add(Me.btnRangeDeliverToCity)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToCity)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToCity)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToPostalCodeAddress)
        Me.tpDeliverTo.Controls.Add(Me.btnRangeDeliverToPostalCode)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToPostalCode)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToPostalCode)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToStreetAddress)
        Me.tpDeliverTo.Controls.Add(Me.btnRangeDeliverToStreet)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToStreet)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToStreet)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToNameAddress)
        Me.tpDeliverTo.Controls.Add(Me.btnRangeDeliverToName)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToCountryID)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToCountryID)
        Me.tpDeliverTo.Controls.Add(Me.tboDeliverToName)
        Me.tpDeliverTo.Controls.Add(Me.lblDeliverToName)
        Me.tpDeliverTo.Location = New System.Drawing.Point(4, 25)
        Me.tpDeliverTo.Name = "tpDeliverTo"
        Me.tpDeliverTo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDeliverTo.Size = New System.Drawing.Size(982, 474)
        Me.tpDeliverTo.TabIndex = 3
        Me.tpDeliverTo.Text = "Lieferung an"
        'tboDeliverToAddressSupplementAddress
        Me.tboDeliverToAddressSupplementAddress.Location = New System.Drawing.Point(437, 99)
        Me.tboDeliverToAddressSupplementAddress.Name = "tboDeliverToAddressSupplementAddress"
        Me.tboDeliverToAddressSupplementAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDeliverToAddressSupplementAddress.TabIndex = 98
        Me.tboDeliverToAddressSupplementAddress.Visible = False
        'btnRangeDeliverToAddressSupplement
        Me.btnRangeDeliverToAddressSupplement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDeliverToAddressSupplement.Location = New System.Drawing.Point(526, 99)
        Me.btnRangeDeliverToAddressSupplement.Name = "btnRangeDeliverToAddressSupplement"
        Me.btnRangeDeliverToAddressSupplement.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDeliverToAddressSupplement.TabIndex = 99
        Me.btnRangeDeliverToAddressSupplement.Text = "*"
        Me.btnRangeDeliverToAddressSupplement.UseVisualStyleBackColor = True
        Me.btnRangeDeliverToAddressSupplement.Visible = False
        'tboDeliverToAddressSupplement
        Me.tboDeliverToAddressSupplement.Location = New System.Drawing.Point(140, 99)
        Me.tboDeliverToAddressSupplement.Name = "tboDeliverToAddressSupplement"
        Me.tboDeliverToAddressSupplement.Size = New System.Drawing.Size(290, 22)
        Me.tboDeliverToAddressSupplement.TabIndex = 97
        'lblDeliverToAddressSupplement
        Me.lblDeliverToAddressSupplement.AutoSize = True
        Me.lblDeliverToAddressSupplement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeliverToAddressSupplement.Location = New System.Drawing.Point(11, 99)
        Me.lblDeliverToAddressSupplement.Name = "lblDeliverToAddressSupplement"
        Me.lblDeliverToAddressSupplement.Size = New System.Drawing.Size(87, 16)
        Me.lblDeliverToAddressSupplement.TabIndex = 96
        Me.lblDeliverToAddressSupplement.Text = "Adresszusatz"
        'lblDeliverToAddress
        Me.lblDeliverToAddress.AutoSize = True
        Me.lblDeliverToAddress.Location = New System.Drawing.Point(437, 14)
        Me.lblDeliverToAddress.Name = "lblDeliverToAddress"
        Me.lblDeliverToAddress.Size = New System.Drawing.Size(58, 16)
        Me.lblDeliverToAddress.TabIndex = 131
        Me.lblDeliverToAddress.Text = "Adresse"
        'lblDeliverToValue
        Me.lblDeliverToValue.AutoSize = True
        Me.lblDeliverToValue.Location = New System.Drawing.Point(137, 14)
        Me.lblDeliverToValue.Name = "lblDeliverToValue"
        Me.lblDeliverToValue.Size = New System.Drawing.Size(35, 16)
        Me.lblDeliverToValue.TabIndex = 130
        Me.lblDeliverToValue.Text = "Wert"
        'tboDeliverToIDAddress
        Me.tboDeliverToIDAddress.Location = New System.Drawing.Point(437, 211)
        Me.tboDeliverToIDAddress.Name = "tboDeliverToIDAddress"
        Me.tboDeliverToIDAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDeliverToIDAddress.TabIndex = 112
        'btnRangeDeliverToID
        Me.btnRangeDeliverToID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDeliverToID.Location = New System.Drawing.Point(526, 211)
        Me.btnRangeDeliverToID.Name = "btnRangeDeliverToID"
        Me.btnRangeDeliverToID.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDeliverToID.TabIndex = 113
        Me.btnRangeDeliverToID.Text = "*"
        Me.btnRangeDeliverToID.UseVisualStyleBackColor = True
        'tboDeliverToID
        Me.tboDeliverToID.Location = New System.Drawing.Point(140, 211)
        Me.tboDeliverToID.Name = "tboDeliverToID"
        Me.tboDeliverToID.Size = New System.Drawing.Size(290, 22)
        Me.tboDeliverToID.TabIndex = 111
        'lblDeliverToID
        Me.lblDeliverToID.AutoSize = True
        Me.lblDeliverToID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeliverToID.Location = New System.Drawing.Point(11, 211)
        Me.lblDeliverToID.Name = "lblDeliverToID"
        Me.lblDeliverToID.Size = New System.Drawing.Size(59, 16)
        Me.lblDeliverToID.TabIndex = 110
        Me.lblDeliverToID.Text = "Kennung"
        'tboDeliverToCityAddress
        Me.tboDeliverToCityAddress.Location = New System.Drawing.Point(437, 155)
        Me.tboDeliverToCityAddress.Name = "tboDeliverToCityAddress"
        Me.tboDeliverToCityAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDeliverToCityAddress.TabIndex = 106
        Me.tboDeliverToCityAddress.Visible = False
        'btnRangeDeliverToCity
        Me.btnRangeDeliverToCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDeliverToCity.Location = New System.Drawing.Point(526, 155)
        Me.btnRangeDeliverToCity.Name = "btnRangeDeliverToCity"
        Me.btnRangeDeliverToCity.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDeliverToCity.TabIndex = 107
        Me.btnRangeDeliverToCity.Text = "*"
        Me.btnRangeDeliverToCity.UseVisualStyleBackColor = True
        Me.btnRangeDeliverToCity.Visible = False
        'tboDeliverToCity
        Me.tboDeliverToCity.Location = New System.Drawing.Point(140, 155)
        Me.tboDeliverToCity.Name = "tboDeliverToCity"
        Me.tboDeliverToCity.Size = New System.Drawing.Size(290, 22)
        Me.tboDeliverToCity.TabIndex = 105
        'lblDeliverToCity
        Me.lblDeliverToCity.AutoSize = True
        Me.lblDeliverToCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeliverToCity.Location = New System.Drawing.Point(11, 155)
        Me.lblDeliverToCity.Name = "lblDeliverToCity"
        Me.lblDeliverToCity.Size = New System.Drawing.Size(24, 16)
        Me.lblDeliverToCity.TabIndex = 104
        Me.lblDeliverToCity.Text = "Ort"
        'tboDeliverToPostalCodeAddress
        Me.tboDeliverToPostalCodeAddress.Location = New System.Drawing.Point(437, 127)
        Me.tboDeliverToPostalCodeAddress.Name = "tboDeliverToPostalCodeAddress"
        Me.tboDeliverToPostalCodeAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDeliverToPostalCodeAddress.TabIndex = 102
        Me.tboDeliverToPostalCodeAddress.Visible = False
        'btnRangeDeliverToPostalCode
        Me.btnRangeDeliverToPostalCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDeliverToPostalCode.Location = New System.Drawing.Point(526, 127)
        Me.btnRangeDeliverToPostalCode.Name = "btnRangeDeliverToPostalCode"
        Me.btnRangeDeliverToPostalCode.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDeliverToPostalCode.TabIndex = 103
        Me.btnRangeDeliverToPostalCode.Text = "*"
        Me.btnRangeDeliverToPostalCode.UseVisualStyleBackColor = True
        Me.btnRangeDeliverToPostalCode.Visible = False
        'tboDeliverToPostalCode
        Me.tboDeliverToPostalCode.Location = New System.Drawing.Point(140, 127)
        Me.tboDeliverToPostalCode.Name = "tboDeliverToPostalCode"
        Me.tboDeliverToPostalCode.Size = New System.Drawing.Size(290, 22)
        Me.tboDeliverToPostalCode.TabIndex = 101
        'lblDeliverToPostalCode
        Me.lblDeliverToPostalCode.AutoSize = True
        Me.lblDeliverToPostalCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeliverToPostalCode.Location = New System.Drawing.Point(11, 127)
        Me.lblDeliverToPostalCode.Name = "lblDeliverToPostalCode"
        Me.lblDeliverToPostalCode.Size = New System.Drawing.Size(31, 16)
        Me.lblDeliverToPostalCode.TabIndex = 100
        Me.lblDeliverToPostalCode.Text = "PLZ"
        'tboDeliverToStreetAddress
        Me.tboDeliverToStreetAddress.Location = New System.Drawing.Point(437, 71)
        Me.tboDeliverToStreetAddress.Name = "tboDeliverToStreetAddress"
        Me.tboDeliverToStreetAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDeliverToStreetAddress.TabIndex = 94
        'btnRangeDeliverToStreet
        Me.btnRangeDeliverToStreet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDeliverToStreet.Location = New System.Drawing.Point(526, 71)
        Me.btnRangeDeliverToStreet.Name = "btnRangeDeliverToStreet"
        Me.btnRangeDeliverToStreet.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDeliverToStreet.TabIndex = 95
        Me.btnRangeDeliverToStreet.Text = "*"
        Me.btnRangeDeliverToStreet.UseVisualStyleBackColor = True
        'tboDeliverToStreet
        Me.tboDeliverToStreet.Location = New System.Drawing.Point(140, 71)
        Me.tboDeliverToStreet.Name = "tboDeliverToStreet"
        Me.tboDeliverToStreet.Size = New System.Drawing.Size(290, 22)
        Me.tboDeliverToStreet.TabIndex = 93
        'lblDeliverToStreet
        Me.lblDeliverToStreet.AutoSize = True
        Me.lblDeliverToStreet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeliverToStreet.Location = New System.Drawing.Point(11, 71)
        Me.lblDeliverToStreet.Name = "lblDeliverToStreet"
        Me.lblDeliverToStreet.Size = New System.Drawing.Size(47, 16)
        Me.lblDeliverToStreet.TabIndex = 92
        Me.lblDeliverToStreet.Text = "Straße"
        'tboDeliverToNameAddress
        Me.tboDeliverToNameAddress.Location = New System.Drawing.Point(437, 43)
        Me.tboDeliverToNameAddress.Name = "tboDeliverToNameAddress"
        Me.tboDeliverToNameAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDeliverToNameAddress.TabIndex = 90
        'btnRangeDeliverToName
        Me.btnRangeDeliverToName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDeliverToName.Location = New System.Drawing.Point(526, 43)
        Me.btnRangeDeliverToName.Name = "btnRangeDeliverToName"
        Me.btnRangeDeliverToName.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDeliverToName.TabIndex = 91
        Me.btnRangeDeliverToName.Text = "*"
        Me.btnRangeDeliverToName.UseVisualStyleBackColor = True
        'tboDeliverToCountryID
        Me.tboDeliverToCountryID.Location = New System.Drawing.Point(140, 183)
        Me.tboDeliverToCountryID.Name = "tboDeliverToCountryID"
        Me.tboDeliverToCountryID.Size = New System.Drawing.Size(47, 22)
        Me.tboDeliverToCountryID.TabIndex = 109
        'lblDeliverToCountryID
        Me.lblDeliverToCountryID.AutoSize = True
        Me.lblDeliverToCountryID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeliverToCountryID.Location = New System.Drawing.Point(11, 183)
        Me.lblDeliverToCountryID.Name = "lblDeliverToCountryID"
        Me.lblDeliverToCountryID.Size = New System.Drawing.Size(100, 16)
        Me.lblDeliverToCountryID.TabIndex = 108
        Me.lblDeliverToCountryID.Text = "Länderkennung"
        'tboDeliverToName
        Me.tboDeliverToName.Location = New System.Drawing.Point(140, 43)
        Me.tboDeliverToName.Name = "tboDeliverToName"
        Me.tboDeliverToName.Size = New System.Drawing.Size(290, 22)
        Me.tboDeliverToName.TabIndex = 89
        'lblDeliverToName
        Me.lblDeliverToName.AutoSize = True
        Me.lblDeliverToName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDeliverToName.Location = New System.Drawing.Point(11, 43)
        Me.lblDeliverToName.Name = "lblDeliverToName"
        Me.lblDeliverToName.Size = New System.Drawing.Size(44, 16)
        Me.lblDeliverToName.TabIndex = 88
        Me.lblDeliverToName.Text = "Name"
        'tpInvoiceHeader
        Me.tpInvoiceHeader.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceRemarkAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceRemark)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceRemark)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceRemark)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceOriginalInvoiceDateAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceOriginalInvoiceDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceOriginalInvoiceDate)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceOriginalInvoiceDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceOriginalInvoiceNumberAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceOriginalInvoiceNumber)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceOriginalInvoiceNumber)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceOriginalInvoiceNumber)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceHeaderAddress1)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceHeaderValue1)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceDueDateAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceDueDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceDueDate)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceDueDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoicePaymentTermAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoicePaymentTerm)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoicePaymentTerm)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoicePaymentTerm)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceDeliveryEndDateAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceDeliveryEndDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceDeliveryEndDate)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceDeliveryEndDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceDeliveryStartDateAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceDeliveryStartDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceDeliveryStartDate)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceDeliveryStartDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoicePaymentReferenceAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoicePaymentReference)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoicePaymentReference)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoicePaymentReference)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceOrderNumberAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceOrderNumber)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceOrderNumber)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceOrderNumber)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceDateAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceDate)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceDate)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceNumberAddress)
        Me.tpInvoiceHeader.Controls.Add(Me.btnRangeInvoiceNumber)
        Me.tpInvoiceHeader.Controls.Add(Me.tboInvoiceNumber)
        Me.tpInvoiceHeader.Controls.Add(Me.lblInvoiceNumber)
        Me.tpInvoiceHeader.Location = New System.Drawing.Point(4, 25)
        Me.tpInvoiceHeader.Name = "tpInvoiceHeader"
        Me.tpInvoiceHeader.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInvoiceHeader.Size = New System.Drawing.Size(982, 474)
        Me.tpInvoiceHeader.TabIndex = 1
        Me.tpInvoiceHeader.Text = "Rechnungskopf"
        'tboInvoiceRemarkAddress
        Me.tboInvoiceRemarkAddress.Location = New System.Drawing.Point(386, 143)
        Me.tboInvoiceRemarkAddress.Name = "tboInvoiceRemarkAddress"
        Me.tboInvoiceRemarkAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceRemarkAddress.TabIndex = 57
        'btnRangeInvoiceRemark
        Me.btnRangeInvoiceRemark.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceRemark.Location = New System.Drawing.Point(475, 143)
        Me.btnRangeInvoiceRemark.Name = "btnRangeInvoiceRemark"
        Me.btnRangeInvoiceRemark.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceRemark.TabIndex = 58
        Me.btnRangeInvoiceRemark.Text = "*"
        Me.btnRangeInvoiceRemark.UseVisualStyleBackColor = True
        'tboInvoiceRemark
        Me.tboInvoiceRemark.Location = New System.Drawing.Point(177, 143)
        Me.tboInvoiceRemark.Name = "tboInvoiceRemark"
        Me.tboInvoiceRemark.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceRemark.TabIndex = 56
        'lblInvoiceRemark
        Me.lblInvoiceRemark.AutoSize = True
        Me.lblInvoiceRemark.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceRemark.Location = New System.Drawing.Point(12, 143)
        Me.lblInvoiceRemark.Name = "lblInvoiceRemark"
        Me.lblInvoiceRemark.Size = New System.Drawing.Size(76, 16)
        Me.lblInvoiceRemark.TabIndex = 55
        Me.lblInvoiceRemark.Text = "Bemerkung"
        'tboInvoiceOriginalInvoiceDateAddress
        Me.tboInvoiceOriginalInvoiceDateAddress.Enabled = False
        Me.tboInvoiceOriginalInvoiceDateAddress.Location = New System.Drawing.Point(386, 357)
        Me.tboInvoiceOriginalInvoiceDateAddress.Name = "tboInvoiceOriginalInvoiceDateAddress"
        Me.tboInvoiceOriginalInvoiceDateAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceOriginalInvoiceDateAddress.TabIndex = 81
        'btnRangeInvoiceOriginalInvoiceDate
        Me.btnRangeInvoiceOriginalInvoiceDate.Enabled = False
        Me.btnRangeInvoiceOriginalInvoiceDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceOriginalInvoiceDate.Location = New System.Drawing.Point(475, 357)
        Me.btnRangeInvoiceOriginalInvoiceDate.Name = "btnRangeInvoiceOriginalInvoiceDate"
        Me.btnRangeInvoiceOriginalInvoiceDate.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceOriginalInvoiceDate.TabIndex = 82
        Me.btnRangeInvoiceOriginalInvoiceDate.Text = "*"
        Me.btnRangeInvoiceOriginalInvoiceDate.UseVisualStyleBackColor = True
        'tboInvoiceOriginalInvoiceDate
        Me.tboInvoiceOriginalInvoiceDate.Enabled = False
        Me.tboInvoiceOriginalInvoiceDate.Location = New System.Drawing.Point(177, 357)
        Me.tboInvoiceOriginalInvoiceDate.Name = "tboInvoiceOriginalInvoiceDate"
        Me.tboInvoiceOriginalInvoiceDate.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceOriginalInvoiceDate.TabIndex = 80
        'lblInvoiceOriginalInvoiceDate
        Me.lblInvoiceOriginalInvoiceDate.AutoSize = True
        Me.lblInvoiceOriginalInvoiceDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceOriginalInvoiceDate.Location = New System.Drawing.Point(12, 357)
        Me.lblInvoiceOriginalInvoiceDate.Name = "lblInvoiceOriginalInvoiceDate"
        Me.lblInvoiceOriginalInvoiceDate.Size = New System.Drawing.Size(156, 16)
        Me.lblInvoiceOriginalInvoiceDate.TabIndex = 79
        Me.lblInvoiceOriginalInvoiceDate.Text = "Ursprüngl. Rechn.-Datum"
        'tboInvoiceOriginalInvoiceNumberAddress
        Me.tboInvoiceOriginalInvoiceNumberAddress.Enabled = False
        Me.tboInvoiceOriginalInvoiceNumberAddress.Location = New System.Drawing.Point(386, 329)
        Me.tboInvoiceOriginalInvoiceNumberAddress.Name = "tboInvoiceOriginalInvoiceNumberAddress"
        Me.tboInvoiceOriginalInvoiceNumberAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceOriginalInvoiceNumberAddress.TabIndex = 77
        'btnRangeInvoiceOriginalInvoiceNumber
        Me.btnRangeInvoiceOriginalInvoiceNumber.Enabled = False
        Me.btnRangeInvoiceOriginalInvoiceNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceOriginalInvoiceNumber.Location = New System.Drawing.Point(475, 329)
        Me.btnRangeInvoiceOriginalInvoiceNumber.Name = "btnRangeInvoiceOriginalInvoiceNumber"
        Me.btnRangeInvoiceOriginalInvoiceNumber.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceOriginalInvoiceNumber.TabIndex = 78
        Me.btnRangeInvoiceOriginalInvoiceNumber.Text = "*"
        Me.btnRangeInvoiceOriginalInvoiceNumber.UseVisualStyleBackColor = True
        'tboInvoiceOriginalInvoiceNumber
        Me.tboInvoiceOriginalInvoiceNumber.Enabled = False
        Me.tboInvoiceOriginalInvoiceNumber.Location = New System.Drawing.Point(177, 329)
        Me.tboInvoiceOriginalInvoiceNumber.Name = "tboInvoiceOriginalInvoiceNumber"
        Me.tboInvoiceOriginalInvoiceNumber.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceOriginalInvoiceNumber.TabIndex = 76
        'lblInvoiceOriginalInvoiceNumber
        Me.lblInvoiceOriginalInvoiceNumber.AutoSize = True
        Me.lblInvoiceOriginalInvoiceNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceOriginalInvoiceNumber.Location = New System.Drawing.Point(12, 329)
        Me.lblInvoiceOriginalInvoiceNumber.Name = "lblInvoiceOriginalInvoiceNumber"
        Me.lblInvoiceOriginalInvoiceNumber.Size = New System.Drawing.Size(134, 16)
        Me.lblInvoiceOriginalInvoiceNumber.TabIndex = 75
        Me.lblInvoiceOriginalInvoiceNumber.Text = "Ursprüngl. Rechn.-Nr."
        'lblInvoiceHeaderAddress1
        Me.lblInvoiceHeaderAddress1.AutoSize = True
        Me.lblInvoiceHeaderAddress1.Location = New System.Drawing.Point(384, 7)
        Me.lblInvoiceHeaderAddress1.Name = "lblInvoiceHeaderAddress1"
        Me.lblInvoiceHeaderAddress1.Size = New System.Drawing.Size(58, 16)
        Me.lblInvoiceHeaderAddress1.TabIndex = 85
        Me.lblInvoiceHeaderAddress1.Text = "Adresse"
        'lblInvoiceHeaderValue1
        Me.lblInvoiceHeaderValue1.AutoSize = True
        Me.lblInvoiceHeaderValue1.Location = New System.Drawing.Point(177, 7)
        Me.lblInvoiceHeaderValue1.Name = "lblInvoiceHeaderValue1"
        Me.lblInvoiceHeaderValue1.Size = New System.Drawing.Size(35, 16)
        Me.lblInvoiceHeaderValue1.TabIndex = 83
        Me.lblInvoiceHeaderValue1.Text = "Wert"
        'tboInvoiceDueDateAddress
        Me.tboInvoiceDueDateAddress.Location = New System.Drawing.Point(386, 227)
        Me.tboInvoiceDueDateAddress.Name = "tboInvoiceDueDateAddress"
        Me.tboInvoiceDueDateAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceDueDateAddress.TabIndex = 69
        'btnRangeInvoiceDueDate
        Me.btnRangeInvoiceDueDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceDueDate.Location = New System.Drawing.Point(475, 227)
        Me.btnRangeInvoiceDueDate.Name = "btnRangeInvoiceDueDate"
        Me.btnRangeInvoiceDueDate.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceDueDate.TabIndex = 70
        Me.btnRangeInvoiceDueDate.Text = "*"
        Me.btnRangeInvoiceDueDate.UseVisualStyleBackColor = True
        'tboInvoiceDueDate
        Me.tboInvoiceDueDate.Location = New System.Drawing.Point(177, 227)
        Me.tboInvoiceDueDate.Name = "tboInvoiceDueDate"
        Me.tboInvoiceDueDate.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceDueDate.TabIndex = 68
        'lblInvoiceDueDate
        Me.lblInvoiceDueDate.AutoSize = True
        Me.lblInvoiceDueDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceDueDate.Location = New System.Drawing.Point(12, 227)
        Me.lblInvoiceDueDate.Name = "lblInvoiceDueDate"
        Me.lblInvoiceDueDate.Size = New System.Drawing.Size(105, 16)
        Me.lblInvoiceDueDate.TabIndex = 67
        Me.lblInvoiceDueDate.Text = "Fälligkeitsdatum"
        'tboInvoicePaymentTermAddress
        Me.tboInvoicePaymentTermAddress.Location = New System.Drawing.Point(386, 255)
        Me.tboInvoicePaymentTermAddress.Name = "tboInvoicePaymentTermAddress"
        Me.tboInvoicePaymentTermAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoicePaymentTermAddress.TabIndex = 73
        'btnRangeInvoicePaymentTerm
        Me.btnRangeInvoicePaymentTerm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoicePaymentTerm.Location = New System.Drawing.Point(475, 255)
        Me.btnRangeInvoicePaymentTerm.Name = "btnRangeInvoicePaymentTerm"
        Me.btnRangeInvoicePaymentTerm.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoicePaymentTerm.TabIndex = 74
        Me.btnRangeInvoicePaymentTerm.Text = "*"
        Me.btnRangeInvoicePaymentTerm.UseVisualStyleBackColor = True
        'tboInvoicePaymentTerm
        Me.tboInvoicePaymentTerm.Location = New System.Drawing.Point(177, 255)
        Me.tboInvoicePaymentTerm.Multiline = True
        Me.tboInvoicePaymentTerm.Name = "tboInvoicePaymentTerm"
        Me.tboInvoicePaymentTerm.Size = New System.Drawing.Size(198, 68)
        Me.tboInvoicePaymentTerm.TabIndex = 72
        'lblInvoicePaymentTerm
        Me.lblInvoicePaymentTerm.AutoSize = True
        Me.lblInvoicePaymentTerm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoicePaymentTerm.Location = New System.Drawing.Point(12, 255)
        Me.lblInvoicePaymentTerm.Name = "lblInvoicePaymentTerm"
        Me.lblInvoicePaymentTerm.Size = New System.Drawing.Size(116, 16)
        Me.lblInvoicePaymentTerm.TabIndex = 71
        Me.lblInvoicePaymentTerm.Text = "Zahlungskondition"
        'tboInvoiceDeliveryEndDateAddress
        Me.tboInvoiceDeliveryEndDateAddress.Location = New System.Drawing.Point(386, 199)
        Me.tboInvoiceDeliveryEndDateAddress.Name = "tboInvoiceDeliveryEndDateAddress"
        Me.tboInvoiceDeliveryEndDateAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceDeliveryEndDateAddress.TabIndex = 65
        'btnRangeInvoiceDeliveryEndDate
        Me.btnRangeInvoiceDeliveryEndDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceDeliveryEndDate.Location = New System.Drawing.Point(475, 199)
        Me.btnRangeInvoiceDeliveryEndDate.Name = "btnRangeInvoiceDeliveryEndDate"
        Me.btnRangeInvoiceDeliveryEndDate.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceDeliveryEndDate.TabIndex = 66
        Me.btnRangeInvoiceDeliveryEndDate.Text = "*"
        Me.btnRangeInvoiceDeliveryEndDate.UseVisualStyleBackColor = True
        'tboInvoiceDeliveryEndDate
        Me.tboInvoiceDeliveryEndDate.Location = New System.Drawing.Point(177, 199)
        Me.tboInvoiceDeliveryEndDate.Name = "tboInvoiceDeliveryEndDate"
        Me.tboInvoiceDeliveryEndDate.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceDeliveryEndDate.TabIndex = 64
        'lblInvoiceDeliveryEndDate
        Me.lblInvoiceDeliveryEndDate.AutoSize = True
        Me.lblInvoiceDeliveryEndDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceDeliveryEndDate.Location = New System.Drawing.Point(12, 199)
        Me.lblInvoiceDeliveryEndDate.Name = "lblInvoiceDeliveryEndDate"
        Me.lblInvoiceDeliveryEndDate.Size = New System.Drawing.Size(95, 16)
        Me.lblInvoiceDeliveryEndDate.TabIndex = 63
        Me.lblInvoiceDeliveryEndDate.Text = "Leistungsende"
        'tboInvoiceDeliveryStartDateAddress
        Me.tboInvoiceDeliveryStartDateAddress.Location = New System.Drawing.Point(386, 171)
        Me.tboInvoiceDeliveryStartDateAddress.Name = "tboInvoiceDeliveryStartDateAddress"
        Me.tboInvoiceDeliveryStartDateAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceDeliveryStartDateAddress.TabIndex = 61
        'btnRangeInvoiceDeliveryStartDate
        Me.btnRangeInvoiceDeliveryStartDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceDeliveryStartDate.Location = New System.Drawing.Point(475, 171)
        Me.btnRangeInvoiceDeliveryStartDate.Name = "btnRangeInvoiceDeliveryStartDate"
        Me.btnRangeInvoiceDeliveryStartDate.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceDeliveryStartDate.TabIndex = 62
        Me.btnRangeInvoiceDeliveryStartDate.Text = "*"
        Me.btnRangeInvoiceDeliveryStartDate.UseVisualStyleBackColor = True
        'tboInvoiceDeliveryStartDate
        Me.tboInvoiceDeliveryStartDate.Location = New System.Drawing.Point(177, 171)
        Me.tboInvoiceDeliveryStartDate.Name = "tboInvoiceDeliveryStartDate"
        Me.tboInvoiceDeliveryStartDate.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceDeliveryStartDate.TabIndex = 60
        'lblInvoiceDeliveryStartDate
        Me.lblInvoiceDeliveryStartDate.AutoSize = True
        Me.lblInvoiceDeliveryStartDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceDeliveryStartDate.Location = New System.Drawing.Point(12, 171)
        Me.lblInvoiceDeliveryStartDate.Name = "lblInvoiceDeliveryStartDate"
        Me.lblInvoiceDeliveryStartDate.Size = New System.Drawing.Size(105, 16)
        Me.lblInvoiceDeliveryStartDate.TabIndex = 59
        Me.lblInvoiceDeliveryStartDate.Text = "Leistungsbeginn"
        'tboInvoicePaymentReferenceAddress
        Me.tboInvoicePaymentReferenceAddress.Location = New System.Drawing.Point(386, 115)
        Me.tboInvoicePaymentReferenceAddress.Name = "tboInvoicePaymentReferenceAddress"
        Me.tboInvoicePaymentReferenceAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoicePaymentReferenceAddress.TabIndex = 53
        'btnRangeInvoicePaymentReference
        Me.btnRangeInvoicePaymentReference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoicePaymentReference.Location = New System.Drawing.Point(475, 115)
        Me.btnRangeInvoicePaymentReference.Name = "btnRangeInvoicePaymentReference"
        Me.btnRangeInvoicePaymentReference.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoicePaymentReference.TabIndex = 54
        Me.btnRangeInvoicePaymentReference.Text = "*"
        Me.btnRangeInvoicePaymentReference.UseVisualStyleBackColor = True
        'tboInvoicePaymentReference
        Me.tboInvoicePaymentReference.Location = New System.Drawing.Point(177, 115)
        Me.tboInvoicePaymentReference.Name = "tboInvoicePaymentReference"
        Me.tboInvoicePaymentReference.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoicePaymentReference.TabIndex = 52
        'lblInvoicePaymentReference
        Me.lblInvoicePaymentReference.AutoSize = True
        Me.lblInvoicePaymentReference.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoicePaymentReference.Location = New System.Drawing.Point(12, 115)
        Me.lblInvoicePaymentReference.Name = "lblInvoicePaymentReference"
        Me.lblInvoicePaymentReference.Size = New System.Drawing.Size(126, 16)
        Me.lblInvoicePaymentReference.TabIndex = 51
        Me.lblInvoicePaymentReference.Text = "Verwendungszweck"
        'tboInvoiceOrderNumberAddress
        Me.tboInvoiceOrderNumberAddress.Location = New System.Drawing.Point(386, 87)
        Me.tboInvoiceOrderNumberAddress.Name = "tboInvoiceOrderNumberAddress"
        Me.tboInvoiceOrderNumberAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceOrderNumberAddress.TabIndex = 48
        'btnRangeInvoiceOrderNumber
        Me.btnRangeInvoiceOrderNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceOrderNumber.Location = New System.Drawing.Point(475, 87)
        Me.btnRangeInvoiceOrderNumber.Name = "btnRangeInvoiceOrderNumber"
        Me.btnRangeInvoiceOrderNumber.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceOrderNumber.TabIndex = 49
        Me.btnRangeInvoiceOrderNumber.Text = "*"
        Me.btnRangeInvoiceOrderNumber.UseVisualStyleBackColor = True
        'tboInvoiceOrderNumber
        Me.tboInvoiceOrderNumber.Location = New System.Drawing.Point(177, 87)
        Me.tboInvoiceOrderNumber.Name = "tboInvoiceOrderNumber"
        Me.tboInvoiceOrderNumber.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceOrderNumber.TabIndex = 47
        'lblInvoiceOrderNumber
        Me.lblInvoiceOrderNumber.AutoSize = True
        Me.lblInvoiceOrderNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceOrderNumber.Location = New System.Drawing.Point(12, 87)
        Me.lblInvoiceOrderNumber.Name = "lblInvoiceOrderNumber"
        Me.lblInvoiceOrderNumber.Size = New System.Drawing.Size(96, 16)
        Me.lblInvoiceOrderNumber.TabIndex = 46
        Me.lblInvoiceOrderNumber.Text = "Bestellnummer"
        'tboInvoiceDateAddress
        Me.tboInvoiceDateAddress.Location = New System.Drawing.Point(386, 59)
        Me.tboInvoiceDateAddress.Name = "tboInvoiceDateAddress"
        Me.tboInvoiceDateAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceDateAddress.TabIndex = 44
        'btnRangeInvoiceDate
        Me.btnRangeInvoiceDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceDate.Location = New System.Drawing.Point(475, 59)
        Me.btnRangeInvoiceDate.Name = "btnRangeInvoiceDate"
        Me.btnRangeInvoiceDate.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceDate.TabIndex = 45
        Me.btnRangeInvoiceDate.Text = "*"
        Me.btnRangeInvoiceDate.UseVisualStyleBackColor = True
        'tboInvoiceDate
        Me.tboInvoiceDate.Location = New System.Drawing.Point(177, 59)
        Me.tboInvoiceDate.Name = "tboInvoiceDate"
        Me.tboInvoiceDate.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceDate.TabIndex = 43
        'lblInvoiceDate
        Me.lblInvoiceDate.AutoSize = True
        Me.lblInvoiceDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceDate.Location = New System.Drawing.Point(12, 59)
        Me.lblInvoiceDate.Name = "lblInvoiceDate"
        Me.lblInvoiceDate.Size = New System.Drawing.Size(46, 16)
        Me.lblInvoiceDate.TabIndex = 42
        Me.lblInvoiceDate.Text = "Datum"
        'tboInvoiceNumberAddress
        Me.tboInvoiceNumberAddress.Location = New System.Drawing.Point(386, 31)
        Me.tboInvoiceNumberAddress.Name = "tboInvoiceNumberAddress"
        Me.tboInvoiceNumberAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceNumberAddress.TabIndex = 41
        'btnRangeInvoiceNumber
        Me.btnRangeInvoiceNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceNumber.Location = New System.Drawing.Point(475, 31)
        Me.btnRangeInvoiceNumber.Name = "btnRangeInvoiceNumber"
        Me.btnRangeInvoiceNumber.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceNumber.TabIndex = 42
        Me.btnRangeInvoiceNumber.Text = "*"
        Me.btnRangeInvoiceNumber.UseVisualStyleBackColor = True
        'tboInvoiceNumber
        Me.tboInvoiceNumber.Location = New System.Drawing.Point(177, 31)
        Me.tboInvoiceNumber.Name = "tboInvoiceNumber"
        Me.tboInvoiceNumber.Size = New System.Drawing.Size(198, 22)
        Me.tboInvoiceNumber.TabIndex = 40
        'lblInvoiceNumber
        Me.lblInvoiceNumber.AutoSize = True
        Me.lblInvoiceNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceNumber.Location = New System.Drawing.Point(12, 31)
        Me.lblInvoiceNumber.Name = "lblInvoiceNumber"
        Me.lblInvoiceNumber.Size = New System.Drawing.Size(58, 16)
        Me.lblInvoiceNumber.TabIndex = 39
        Me.lblInvoiceNumber.Text = "Nummer"
        'tpInvoicePositions
        Me.tpInvoicePositions.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tpInvoicePositions.Controls.Add(Me.gboAssignmentsInvoicePositions)
        Me.tpInvoicePositions.Controls.Add(Me.gboDifferences)
        Me.tpInvoicePositions.Controls.Add(Me.gboCalculatedValuesInvoicePositions)
        Me.tpInvoicePositions.Controls.Add(Me.gboTotalWorksheetValues)
        Me.tpInvoicePositions.Location = New System.Drawing.Point(4, 25)
        Me.tpInvoicePositions.Name = "tpInvoicePositions"
        Me.tpInvoicePositions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInvoicePositions.Size = New System.Drawing.Size(982, 474)
        Me.tpInvoicePositions.TabIndex = 2
        Me.tpInvoicePositions.Text = "Rechnungspositionen"
        'gboAssignmentsInvoicePositions
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudDiscountPercent)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblDiscountPercent)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudDiscountValue)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblDiscountValue)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudListPrice)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblListPrice)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.cboInvoicePositionUnit)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblCaptionColumn)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudTaxPercentage)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudTaxNumber)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblTaxPercentage)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudPositionNumber)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblTaxNumber)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblPositionNumber)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.tboCountColumns)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblCountColumns)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudPositionValue)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.btnRangeFirstCellInvoicePosition)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblPositionValue)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.tboCountRowsPerPosition)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudUnitPrice)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblCountRowsPerPosition)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblUnitPrice)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.tboInvoicePositionsCellArea)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudCount)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblInvoicePositionsCellArea)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblProductDescription)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudProductNumber)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.nudProductDescription)
        Me.gboAssignmentsInvoicePositions.Controls.Add(Me.lblProductNumber)
        Me.gboAssignmentsInvoicePositions.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboAssignmentsInvoicePositions.Location = New System.Drawing.Point(7, 13)
        Me.gboAssignmentsInvoicePositions.Name = "gboAssignmentsInvoicePositions"
        Me.gboAssignmentsInvoicePositions.Size = New System.Drawing.Size(281, 455)
        Me.gboAssignmentsInvoicePositions.TabIndex = 0
        Me.gboAssignmentsInvoicePositions.TabStop = False
        Me.gboAssignmentsInvoicePositions.Text = "Zuordnungen"
        'nudDiscountPercent
        Me.nudDiscountPercent.Location = New System.Drawing.Point(134, 301)
        Me.nudDiscountPercent.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudDiscountPercent.Name = "nudDiscountPercent"
        Me.nudDiscountPercent.Size = New System.Drawing.Size(31, 22)
        Me.nudDiscountPercent.TabIndex = 64
        'lblDiscountPercent
        Me.lblDiscountPercent.AutoSize = True
        Me.lblDiscountPercent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscountPercent.Location = New System.Drawing.Point(6, 301)
        Me.lblDiscountPercent.Name = "lblDiscountPercent"
        Me.lblDiscountPercent.Size = New System.Drawing.Size(115, 16)
        Me.lblDiscountPercent.TabIndex = 63
        Me.lblDiscountPercent.Text = "Rabattprozentsatz"
        'nudDiscountValue
        Me.nudDiscountValue.Location = New System.Drawing.Point(134, 274)
        Me.nudDiscountValue.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudDiscountValue.Name = "nudDiscountValue"
        Me.nudDiscountValue.Size = New System.Drawing.Size(31, 22)
        Me.nudDiscountValue.TabIndex = 62
        'lblDiscountValue
        Me.lblDiscountValue.AutoSize = True
        Me.lblDiscountValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscountValue.Location = New System.Drawing.Point(6, 274)
        Me.lblDiscountValue.Name = "lblDiscountValue"
        Me.lblDiscountValue.Size = New System.Drawing.Size(86, 16)
        Me.lblDiscountValue.TabIndex = 61
        Me.lblDiscountValue.Text = "Rabattbetrag"
        'nudListPrice
        Me.nudListPrice.Location = New System.Drawing.Point(134, 247)
        Me.nudListPrice.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudListPrice.Name = "nudListPrice"
        Me.nudListPrice.Size = New System.Drawing.Size(31, 22)
        Me.nudListPrice.TabIndex = 60
        'lblListPrice
        Me.lblListPrice.AutoSize = True
        Me.lblListPrice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblListPrice.Location = New System.Drawing.Point(6, 247)
        Me.lblListPrice.Name = "lblListPrice"
        Me.lblListPrice.Size = New System.Drawing.Size(72, 16)
        Me.lblListPrice.TabIndex = 59
        Me.lblListPrice.Text = "Listenpreis"
        'cboInvoicePositionUnit
        Me.cboInvoicePositionUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInvoicePositionUnit.FormattingEnabled = True
        Me.cboInvoicePositionUnit.Location = New System.Drawing.Point(8, 220)
        Me.cboInvoicePositionUnit.Name = "cboInvoicePositionUnit"
        Me.cboInvoicePositionUnit.Size = New System.Drawing.Size(119, 24)
        Me.cboInvoicePositionUnit.TabIndex = 57
        'lblCaptionColumn
        Me.lblCaptionColumn.AutoSize = True
        Me.lblCaptionColumn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCaptionColumn.Location = New System.Drawing.Point(130, 120)
        Me.lblCaptionColumn.Name = "lblCaptionColumn"
        Me.lblCaptionColumn.Size = New System.Drawing.Size(46, 16)
        Me.lblCaptionColumn.TabIndex = 0
        Me.lblCaptionColumn.Text = "Spalte"
        'nudTaxPercentage
        Me.nudTaxPercentage.Location = New System.Drawing.Point(133, 409)
        Me.nudTaxPercentage.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudTaxPercentage.Name = "nudTaxPercentage"
        Me.nudTaxPercentage.Size = New System.Drawing.Size(31, 22)
        Me.nudTaxPercentage.TabIndex = 72
        'nudTaxNumber
        Me.nudTaxNumber.Location = New System.Drawing.Point(133, 382)
        Me.nudTaxNumber.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudTaxNumber.Name = "nudTaxNumber"
        Me.nudTaxNumber.Size = New System.Drawing.Size(31, 22)
        Me.nudTaxNumber.TabIndex = 70
        'lblTaxPercentage
        Me.lblTaxPercentage.AutoSize = True
        Me.lblTaxPercentage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTaxPercentage.Location = New System.Drawing.Point(5, 409)
        Me.lblTaxPercentage.Name = "lblTaxPercentage"
        Me.lblTaxPercentage.Size = New System.Drawing.Size(62, 16)
        Me.lblTaxPercentage.TabIndex = 71
        Me.lblTaxPercentage.Text = "USt.-Satz"
        'nudPositionNumber
        Me.nudPositionNumber.Location = New System.Drawing.Point(133, 139)
        Me.nudPositionNumber.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudPositionNumber.Name = "nudPositionNumber"
        Me.nudPositionNumber.Size = New System.Drawing.Size(31, 22)
        Me.nudPositionNumber.TabIndex = 52
        'lblTaxNumber
        Me.lblTaxNumber.AutoSize = True
        Me.lblTaxNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTaxNumber.Location = New System.Drawing.Point(5, 382)
        Me.lblTaxNumber.Name = "lblTaxNumber"
        Me.lblTaxNumber.Size = New System.Drawing.Size(87, 16)
        Me.lblTaxNumber.TabIndex = 69
        Me.lblTaxNumber.Text = "USt.-Satz--Nr."
        'lblPositionNumber
        Me.lblPositionNumber.AutoSize = True
        Me.lblPositionNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPositionNumber.Location = New System.Drawing.Point(5, 139)
        Me.lblPositionNumber.Name = "lblPositionNumber"
        Me.lblPositionNumber.Size = New System.Drawing.Size(86, 16)
        Me.lblPositionNumber.TabIndex = 51
        Me.lblPositionNumber.Text = "Positions.-Nr."
        'tboCountColumns
        Me.tboCountColumns.Location = New System.Drawing.Point(133, 84)
        Me.tboCountColumns.Name = "tboCountColumns"
        Me.tboCountColumns.Size = New System.Drawing.Size(43, 22)
        Me.tboCountColumns.TabIndex = 50
        'lblCountColumns
        Me.lblCountColumns.AutoSize = True
        Me.lblCountColumns.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCountColumns.Location = New System.Drawing.Point(5, 84)
        Me.lblCountColumns.Name = "lblCountColumns"
        Me.lblCountColumns.Size = New System.Drawing.Size(81, 16)
        Me.lblCountColumns.TabIndex = 49
        Me.lblCountColumns.Text = "Anz. Spalten"
        'nudPositionValue
        Me.nudPositionValue.Location = New System.Drawing.Point(133, 355)
        Me.nudPositionValue.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudPositionValue.Name = "nudPositionValue"
        Me.nudPositionValue.Size = New System.Drawing.Size(31, 22)
        Me.nudPositionValue.TabIndex = 68
        'btnRangeFirstCellInvoicePosition
        Me.btnRangeFirstCellInvoicePosition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeFirstCellInvoicePosition.Location = New System.Drawing.Point(108, 26)
        Me.btnRangeFirstCellInvoicePosition.Name = "btnRangeFirstCellInvoicePosition"
        Me.btnRangeFirstCellInvoicePosition.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeFirstCellInvoicePosition.TabIndex = 40
        Me.btnRangeFirstCellInvoicePosition.Text = "*"
        Me.btnRangeFirstCellInvoicePosition.UseVisualStyleBackColor = True
        'lblPositionValue
        Me.lblPositionValue.AutoSize = True
        Me.lblPositionValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPositionValue.Location = New System.Drawing.Point(5, 355)
        Me.lblPositionValue.Name = "lblPositionValue"
        Me.lblPositionValue.Size = New System.Drawing.Size(84, 16)
        Me.lblPositionValue.TabIndex = 67
        Me.lblPositionValue.Text = "Gesamtpreis"
        'tboCountRowsPerPosition
        Me.tboCountRowsPerPosition.Location = New System.Drawing.Point(133, 56)
        Me.tboCountRowsPerPosition.Name = "tboCountRowsPerPosition"
        Me.tboCountRowsPerPosition.Size = New System.Drawing.Size(43, 22)
        Me.tboCountRowsPerPosition.TabIndex = 45
        'nudUnitPrice
        Me.nudUnitPrice.Location = New System.Drawing.Point(133, 328)
        Me.nudUnitPrice.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudUnitPrice.Name = "nudUnitPrice"
        Me.nudUnitPrice.Size = New System.Drawing.Size(31, 22)
        Me.nudUnitPrice.TabIndex = 66
        'lblCountRowsPerPosition
        Me.lblCountRowsPerPosition.AutoSize = True
        Me.lblCountRowsPerPosition.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCountRowsPerPosition.Location = New System.Drawing.Point(5, 56)
        Me.lblCountRowsPerPosition.Name = "lblCountRowsPerPosition"
        Me.lblCountRowsPerPosition.Size = New System.Drawing.Size(125, 16)
        Me.lblCountRowsPerPosition.TabIndex = 43
        Me.lblCountRowsPerPosition.Text = "Anz. Zeilen pro Pos."
        'lblUnitPrice
        Me.lblUnitPrice.AutoSize = True
        Me.lblUnitPrice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblUnitPrice.Location = New System.Drawing.Point(5, 328)
        Me.lblUnitPrice.Name = "lblUnitPrice"
        Me.lblUnitPrice.Size = New System.Drawing.Size(104, 16)
        Me.lblUnitPrice.TabIndex = 65
        Me.lblUnitPrice.Text = "Preis pro Einheit"
        'tboInvoicePositionsCellArea
        Me.tboInvoicePositionsCellArea.BackColor = System.Drawing.Color.AliceBlue
        Me.tboInvoicePositionsCellArea.Location = New System.Drawing.Point(133, 26)
        Me.tboInvoicePositionsCellArea.Name = "tboInvoicePositionsCellArea"
        Me.tboInvoicePositionsCellArea.ReadOnly = True
        Me.tboInvoicePositionsCellArea.Size = New System.Drawing.Size(142, 22)
        Me.tboInvoicePositionsCellArea.TabIndex = 41
        'nudCount
        Me.nudCount.Location = New System.Drawing.Point(133, 220)
        Me.nudCount.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudCount.Name = "nudCount"
        Me.nudCount.Size = New System.Drawing.Size(31, 22)
        Me.nudCount.TabIndex = 58
        'lblInvoicePositionsCellArea
        Me.lblInvoicePositionsCellArea.AutoSize = True
        Me.lblInvoicePositionsCellArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoicePositionsCellArea.Location = New System.Drawing.Point(5, 26)
        Me.lblInvoicePositionsCellArea.Name = "lblInvoicePositionsCellArea"
        Me.lblInvoicePositionsCellArea.Size = New System.Drawing.Size(74, 16)
        Me.lblInvoicePositionsCellArea.TabIndex = 39
        Me.lblInvoicePositionsCellArea.Text = "Zellbereich"
        'lblProductDescription
        Me.lblProductDescription.AutoSize = True
        Me.lblProductDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProductDescription.Location = New System.Drawing.Point(5, 166)
        Me.lblProductDescription.Name = "lblProductDescription"
        Me.lblProductDescription.Size = New System.Drawing.Size(90, 16)
        Me.lblProductDescription.TabIndex = 53
        Me.lblProductDescription.Text = "Beschreibung"
        'nudProductNumber
        Me.nudProductNumber.Location = New System.Drawing.Point(133, 193)
        Me.nudProductNumber.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudProductNumber.Name = "nudProductNumber"
        Me.nudProductNumber.Size = New System.Drawing.Size(31, 22)
        Me.nudProductNumber.TabIndex = 56
        'nudProductDescription
        Me.nudProductDescription.Location = New System.Drawing.Point(133, 166)
        Me.nudProductDescription.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudProductDescription.Name = "nudProductDescription"
        Me.nudProductDescription.Size = New System.Drawing.Size(31, 22)
        Me.nudProductDescription.TabIndex = 54
        'lblProductNumber
        Me.lblProductNumber.AutoSize = True
        Me.lblProductNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProductNumber.Location = New System.Drawing.Point(5, 193)
        Me.lblProductNumber.Name = "lblProductNumber"
        Me.lblProductNumber.Size = New System.Drawing.Size(95, 16)
        Me.lblProductNumber.TabIndex = 55
        Me.lblProductNumber.Text = "Artikelkennung"
        'gboDifferences
        Me.gboDifferences.Controls.Add(Me.tboDifferenceTotalValue)
        Me.gboDifferences.Controls.Add(Me.lblDifferenceTotalValue)
        Me.gboDifferences.Controls.Add(Me.tboDifferenceTaxValue)
        Me.gboDifferences.Controls.Add(Me.lblDifferenceTaxValue)
        Me.gboDifferences.Controls.Add(Me.tboDifferenceNetValue)
        Me.gboDifferences.Controls.Add(Me.lblDifferenceNetValue)
        Me.gboDifferences.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboDifferences.Location = New System.Drawing.Point(613, 161)
        Me.gboDifferences.Name = "gboDifferences"
        Me.gboDifferences.Size = New System.Drawing.Size(363, 114)
        Me.gboDifferences.TabIndex = 115
        Me.gboDifferences.TabStop = False
        Me.gboDifferences.Text = "Abweichungen"
        'tboDifferenceTotalValue
        Me.tboDifferenceTotalValue.BackColor = System.Drawing.Color.AliceBlue
        Me.tboDifferenceTotalValue.Location = New System.Drawing.Point(109, 81)
        Me.tboDifferenceTotalValue.Name = "tboDifferenceTotalValue"
        Me.tboDifferenceTotalValue.ReadOnly = True
        Me.tboDifferenceTotalValue.Size = New System.Drawing.Size(124, 22)
        Me.tboDifferenceTotalValue.TabIndex = 110
        Me.tboDifferenceTotalValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblDifferenceTotalValue
        Me.lblDifferenceTotalValue.AutoSize = True
        Me.lblDifferenceTotalValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDifferenceTotalValue.Location = New System.Drawing.Point(11, 81)
        Me.lblDifferenceTotalValue.Name = "lblDifferenceTotalValue"
        Me.lblDifferenceTotalValue.Size = New System.Drawing.Size(80, 16)
        Me.lblDifferenceTotalValue.TabIndex = 109
        Me.lblDifferenceTotalValue.Text = _cBruttobetrag
        'tboDifferenceTaxValue
        Me.tboDifferenceTaxValue.BackColor = System.Drawing.Color.AliceBlue
        Me.tboDifferenceTaxValue.Location = New System.Drawing.Point(109, 53)
        Me.tboDifferenceTaxValue.Name = "tboDifferenceTaxValue"
        Me.tboDifferenceTaxValue.ReadOnly = True
        Me.tboDifferenceTaxValue.Size = New System.Drawing.Size(124, 22)
        Me.tboDifferenceTaxValue.TabIndex = 106
        Me.tboDifferenceTaxValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblDifferenceTaxValue
        Me.lblDifferenceTaxValue.AutoSize = True
        Me.lblDifferenceTaxValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDifferenceTaxValue.Location = New System.Drawing.Point(11, 53)
        Me.lblDifferenceTaxValue.Name = "lblDifferenceTaxValue"
        Me.lblDifferenceTaxValue.Size = New System.Drawing.Size(86, 16)
        Me.lblDifferenceTaxValue.TabIndex = 105
        Me.lblDifferenceTaxValue.Text = "MwSt.-Betrag"
        'tboDifferenceNetValue
        Me.tboDifferenceNetValue.BackColor = System.Drawing.Color.AliceBlue
        Me.tboDifferenceNetValue.Location = New System.Drawing.Point(109, 25)
        Me.tboDifferenceNetValue.Name = "tboDifferenceNetValue"
        Me.tboDifferenceNetValue.ReadOnly = True
        Me.tboDifferenceNetValue.Size = New System.Drawing.Size(124, 22)
        Me.tboDifferenceNetValue.TabIndex = 102
        Me.tboDifferenceNetValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblDifferenceNetValue
        Me.lblDifferenceNetValue.AutoSize = True
        Me.lblDifferenceNetValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDifferenceNetValue.Location = New System.Drawing.Point(11, 25)
        Me.lblDifferenceNetValue.Name = "lblDifferenceNetValue"
        Me.lblDifferenceNetValue.Size = New System.Drawing.Size(78, 16)
        Me.lblDifferenceNetValue.TabIndex = 101
        Me.lblDifferenceNetValue.Text = _cNettobetrag
        'gboCalculatedValuesInvoicePositions
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue9)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue9)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue8)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue8)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue7)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue7)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue6)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue6)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue5)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue5)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue4)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue4)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue3)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue3)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue2)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue2)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.tboValue1)
        Me.gboCalculatedValuesInvoicePositions.Controls.Add(Me.lblValue1)
        Me.gboCalculatedValuesInvoicePositions.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboCalculatedValuesInvoicePositions.Location = New System.Drawing.Point(294, 13)
        Me.gboCalculatedValuesInvoicePositions.Name = "gboCalculatedValuesInvoicePositions"
        Me.gboCalculatedValuesInvoicePositions.Size = New System.Drawing.Size(306, 291)
        Me.gboCalculatedValuesInvoicePositions.TabIndex = 1
        Me.gboCalculatedValuesInvoicePositions.TabStop = False
        Me.gboCalculatedValuesInvoicePositions.Text = "Errechnete Werte aus Rechnungspositionen"
        'tboValue9
        Me.tboValue9.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tboValue9.Location = New System.Drawing.Point(161, 259)
        Me.tboValue9.Name = "tboValue9"
        Me.tboValue9.ReadOnly = True
        Me.tboValue9.Size = New System.Drawing.Size(139, 22)
        Me.tboValue9.TabIndex = 75
        Me.tboValue9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue9
        Me.lblValue9.AutoSize = True
        Me.lblValue9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue9.Location = New System.Drawing.Point(7, 259)
        Me.lblValue9.Name = "lblValue9"
        Me.lblValue9.Size = New System.Drawing.Size(92, 16)
        Me.lblValue9.TabIndex = 74
        Me.lblValue9.Text = _cBruttobetrag
        'tboValue8
        Me.tboValue8.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tboValue8.Location = New System.Drawing.Point(161, 231)
        Me.tboValue8.Name = "tboValue8"
        Me.tboValue8.ReadOnly = True
        Me.tboValue8.Size = New System.Drawing.Size(139, 22)
        Me.tboValue8.TabIndex = 73
        Me.tboValue8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue8
        Me.lblValue8.AutoSize = True
        Me.lblValue8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue8.Location = New System.Drawing.Point(7, 231)
        Me.lblValue8.Name = "lblValue8"
        Me.lblValue8.Size = New System.Drawing.Size(102, 16)
        Me.lblValue8.TabIndex = 72
        Me.lblValue8.Text = "MwSt. gesamt"
        'tboValue7
        Me.tboValue7.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue7.Location = New System.Drawing.Point(161, 203)
        Me.tboValue7.Name = "tboValue7"
        Me.tboValue7.ReadOnly = True
        Me.tboValue7.Size = New System.Drawing.Size(139, 22)
        Me.tboValue7.TabIndex = 71
        Me.tboValue7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue7
        Me.lblValue7.AutoSize = True
        Me.lblValue7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue7.Location = New System.Drawing.Point(7, 203)
        Me.lblValue7.Name = "lblValue7"
        Me.lblValue7.Size = New System.Drawing.Size(50, 16)
        Me.lblValue7.TabIndex = 70
        Me.lblValue7.Text = "Mwst. 3"
        'tboValue6
        Me.tboValue6.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue6.Location = New System.Drawing.Point(161, 175)
        Me.tboValue6.Name = "tboValue6"
        Me.tboValue6.ReadOnly = True
        Me.tboValue6.Size = New System.Drawing.Size(139, 22)
        Me.tboValue6.TabIndex = 69
        Me.tboValue6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue6
        Me.lblValue6.AutoSize = True
        Me.lblValue6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue6.Location = New System.Drawing.Point(7, 175)
        Me.lblValue6.Name = "lblValue6"
        Me.lblValue6.Size = New System.Drawing.Size(52, 16)
        Me.lblValue6.TabIndex = 68
        Me.lblValue6.Text = "MwSt. 2"
        'tboValue5
        Me.tboValue5.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue5.Location = New System.Drawing.Point(161, 145)
        Me.tboValue5.Name = "tboValue5"
        Me.tboValue5.ReadOnly = True
        Me.tboValue5.Size = New System.Drawing.Size(139, 22)
        Me.tboValue5.TabIndex = 67
        Me.tboValue5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue5
        Me.lblValue5.AutoSize = True
        Me.lblValue5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue5.Location = New System.Drawing.Point(7, 145)
        Me.lblValue5.Name = "lblValue5"
        Me.lblValue5.Size = New System.Drawing.Size(50, 16)
        Me.lblValue5.TabIndex = 66
        Me.lblValue5.Text = "Mwst. 1"
        'tboValue4
        Me.tboValue4.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tboValue4.Location = New System.Drawing.Point(161, 117)
        Me.tboValue4.Name = "tboValue4"
        Me.tboValue4.ReadOnly = True
        Me.tboValue4.Size = New System.Drawing.Size(139, 22)
        Me.tboValue4.TabIndex = 65
        Me.tboValue4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue4
        Me.lblValue4.AutoSize = True
        Me.lblValue4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue4.Location = New System.Drawing.Point(7, 117)
        Me.lblValue4.Name = "lblValue4"
        Me.lblValue4.Size = New System.Drawing.Size(144, 16)
        Me.lblValue4.TabIndex = 64
        Me.lblValue4.Text = "Nettobetrag gesamt"
        'tboValue3
        Me.tboValue3.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue3.Location = New System.Drawing.Point(161, 87)
        Me.tboValue3.Name = "tboValue3"
        Me.tboValue3.ReadOnly = True
        Me.tboValue3.Size = New System.Drawing.Size(139, 22)
        Me.tboValue3.TabIndex = 63
        Me.tboValue3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue3
        Me.lblValue3.AutoSize = True
        Me.lblValue3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue3.Location = New System.Drawing.Point(7, 87)
        Me.lblValue3.Name = "lblValue3"
        Me.lblValue3.Size = New System.Drawing.Size(88, 16)
        Me.lblValue3.TabIndex = 62
        Me.lblValue3.Text = "Nettobetrag 3"
        'tboValue2
        Me.tboValue2.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue2.Location = New System.Drawing.Point(161, 59)
        Me.tboValue2.Name = "tboValue2"
        Me.tboValue2.ReadOnly = True
        Me.tboValue2.Size = New System.Drawing.Size(139, 22)
        Me.tboValue2.TabIndex = 61
        Me.tboValue2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue2
        Me.lblValue2.AutoSize = True
        Me.lblValue2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue2.Location = New System.Drawing.Point(7, 59)
        Me.lblValue2.Name = "lblValue2"
        Me.lblValue2.Size = New System.Drawing.Size(88, 16)
        Me.lblValue2.TabIndex = 60
        Me.lblValue2.Text = "Nettobetrag 2"
        'tboValue1
        Me.tboValue1.BackColor = System.Drawing.Color.AliceBlue
        Me.tboValue1.Location = New System.Drawing.Point(161, 31)
        Me.tboValue1.Name = "tboValue1"
        Me.tboValue1.ReadOnly = True
        Me.tboValue1.Size = New System.Drawing.Size(139, 22)
        Me.tboValue1.TabIndex = 59
        Me.tboValue1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblValue1
        Me.lblValue1.AutoSize = True
        Me.lblValue1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblValue1.Location = New System.Drawing.Point(7, 31)
        Me.lblValue1.Name = "lblValue1"
        Me.lblValue1.Size = New System.Drawing.Size(88, 16)
        Me.lblValue1.TabIndex = 58
        Me.lblValue1.Text = "Nettobetrag 1"
        'gboTotalWorksheetValues
        Me.gboTotalWorksheetValues.Controls.Add(Me.lblInvoiceHeaderAddress2)
        Me.gboTotalWorksheetValues.Controls.Add(Me.lblInvoiceHeaderValue2)
        Me.gboTotalWorksheetValues.Controls.Add(Me.tboInvoiceTotalValueAddress)
        Me.gboTotalWorksheetValues.Controls.Add(Me.btnRangeInvoiceTotalValue)
        Me.gboTotalWorksheetValues.Controls.Add(Me.tboInvoiceTotalValue)
        Me.gboTotalWorksheetValues.Controls.Add(Me.lblInvoiceTotalValue)
        Me.gboTotalWorksheetValues.Controls.Add(Me.tboInvoiceTaxValueAddress)
        Me.gboTotalWorksheetValues.Controls.Add(Me.btnRangeInvoiceVatValue)
        Me.gboTotalWorksheetValues.Controls.Add(Me.tboInvoiceTaxValue)
        Me.gboTotalWorksheetValues.Controls.Add(Me.lblInvoiceTaxValue)
        Me.gboTotalWorksheetValues.Controls.Add(Me.tboInvoiceNetValueAddress)
        Me.gboTotalWorksheetValues.Controls.Add(Me.btnRangeInvoiceNetValue)
        Me.gboTotalWorksheetValues.Controls.Add(Me.tboInvoiceNetValue)
        Me.gboTotalWorksheetValues.Controls.Add(Me.lblInvoiceNetValue)
        Me.gboTotalWorksheetValues.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboTotalWorksheetValues.Location = New System.Drawing.Point(613, 13)
        Me.gboTotalWorksheetValues.Name = "gboTotalWorksheetValues"
        Me.gboTotalWorksheetValues.Size = New System.Drawing.Size(363, 142)
        Me.gboTotalWorksheetValues.TabIndex = 2
        Me.gboTotalWorksheetValues.TabStop = False
        Me.gboTotalWorksheetValues.Text = "Gesamtwerte aus Tabellenblatt"
        'lblInvoiceHeaderAddress2
        Me.lblInvoiceHeaderAddress2.AutoSize = True
        Me.lblInvoiceHeaderAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceHeaderAddress2.Location = New System.Drawing.Point(234, 29)
        Me.lblInvoiceHeaderAddress2.Name = "lblInvoiceHeaderAddress2"
        Me.lblInvoiceHeaderAddress2.Size = New System.Drawing.Size(58, 16)
        Me.lblInvoiceHeaderAddress2.TabIndex = 114
        Me.lblInvoiceHeaderAddress2.Text = "Adresse"
        'lblInvoiceHeaderValue2
        Me.lblInvoiceHeaderValue2.AutoSize = True
        Me.lblInvoiceHeaderValue2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceHeaderValue2.Location = New System.Drawing.Point(104, 29)
        Me.lblInvoiceHeaderValue2.Name = "lblInvoiceHeaderValue2"
        Me.lblInvoiceHeaderValue2.Size = New System.Drawing.Size(35, 16)
        Me.lblInvoiceHeaderValue2.TabIndex = 113
        Me.lblInvoiceHeaderValue2.Text = "Wert"
        'tboInvoiceTotalValueAddress
        Me.tboInvoiceTotalValueAddress.Location = New System.Drawing.Point(237, 110)
        Me.tboInvoiceTotalValueAddress.Name = "tboInvoiceTotalValueAddress"
        Me.tboInvoiceTotalValueAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceTotalValueAddress.TabIndex = 111
        'btnRangeInvoiceTotalValue
        Me.btnRangeInvoiceTotalValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceTotalValue.Location = New System.Drawing.Point(326, 110)
        Me.btnRangeInvoiceTotalValue.Name = "btnRangeInvoiceTotalValue"
        Me.btnRangeInvoiceTotalValue.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceTotalValue.TabIndex = 112
        Me.btnRangeInvoiceTotalValue.Text = "*"
        Me.btnRangeInvoiceTotalValue.UseVisualStyleBackColor = True
        'tboInvoiceTotalValue
        Me.tboInvoiceTotalValue.Location = New System.Drawing.Point(107, 110)
        Me.tboInvoiceTotalValue.Name = "tboInvoiceTotalValue"
        Me.tboInvoiceTotalValue.Size = New System.Drawing.Size(124, 22)
        Me.tboInvoiceTotalValue.TabIndex = 110
        Me.tboInvoiceTotalValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblInvoiceTotalValue
        Me.lblInvoiceTotalValue.AutoSize = True
        Me.lblInvoiceTotalValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceTotalValue.Location = New System.Drawing.Point(9, 110)
        Me.lblInvoiceTotalValue.Name = "lblInvoiceTotalValue"
        Me.lblInvoiceTotalValue.Size = New System.Drawing.Size(80, 16)
        Me.lblInvoiceTotalValue.TabIndex = 109
        Me.lblInvoiceTotalValue.Text = _cBruttobetrag
        'tboInvoiceTaxValueAddress
        Me.tboInvoiceTaxValueAddress.Location = New System.Drawing.Point(237, 82)
        Me.tboInvoiceTaxValueAddress.Name = "tboInvoiceTaxValueAddress"
        Me.tboInvoiceTaxValueAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceTaxValueAddress.TabIndex = 107
        'btnRangeInvoiceVatValue
        Me.btnRangeInvoiceVatValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceVatValue.Location = New System.Drawing.Point(326, 82)
        Me.btnRangeInvoiceVatValue.Name = "btnRangeInvoiceVatValue"
        Me.btnRangeInvoiceVatValue.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceVatValue.TabIndex = 108
        Me.btnRangeInvoiceVatValue.Text = "*"
        Me.btnRangeInvoiceVatValue.UseVisualStyleBackColor = True
        'tboInvoiceTaxValue
        Me.tboInvoiceTaxValue.Location = New System.Drawing.Point(107, 82)
        Me.tboInvoiceTaxValue.Name = "tboInvoiceTaxValue"
        Me.tboInvoiceTaxValue.Size = New System.Drawing.Size(124, 22)
        Me.tboInvoiceTaxValue.TabIndex = 106
        Me.tboInvoiceTaxValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblInvoiceTaxValue
        Me.lblInvoiceTaxValue.AutoSize = True
        Me.lblInvoiceTaxValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceTaxValue.Location = New System.Drawing.Point(9, 82)
        Me.lblInvoiceTaxValue.Name = "lblInvoiceTaxValue"
        Me.lblInvoiceTaxValue.Size = New System.Drawing.Size(86, 16)
        Me.lblInvoiceTaxValue.TabIndex = 105
        Me.lblInvoiceTaxValue.Text = "MwSt.-Betrag"
        'tboInvoiceNetValueAddress
        Me.tboInvoiceNetValueAddress.Location = New System.Drawing.Point(237, 54)
        Me.tboInvoiceNetValueAddress.Name = "tboInvoiceNetValueAddress"
        Me.tboInvoiceNetValueAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboInvoiceNetValueAddress.TabIndex = 103
        'btnRangeInvoiceNetValue
        Me.btnRangeInvoiceNetValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeInvoiceNetValue.Location = New System.Drawing.Point(326, 54)
        Me.btnRangeInvoiceNetValue.Name = "btnRangeInvoiceNetValue"
        Me.btnRangeInvoiceNetValue.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeInvoiceNetValue.TabIndex = 104
        Me.btnRangeInvoiceNetValue.Text = "*"
        Me.btnRangeInvoiceNetValue.UseVisualStyleBackColor = True
        'tboInvoiceNetValue
        Me.tboInvoiceNetValue.Location = New System.Drawing.Point(107, 54)
        Me.tboInvoiceNetValue.Name = "tboInvoiceNetValue"
        Me.tboInvoiceNetValue.Size = New System.Drawing.Size(124, 22)
        Me.tboInvoiceNetValue.TabIndex = 102
        Me.tboInvoiceNetValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblInvoiceNetValue
        Me.lblInvoiceNetValue.AutoSize = True
        Me.lblInvoiceNetValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInvoiceNetValue.Location = New System.Drawing.Point(9, 54)
        Me.lblInvoiceNetValue.Name = "lblInvoiceNetValue"
        Me.lblInvoiceNetValue.Size = New System.Drawing.Size(78, 16)
        Me.lblInvoiceNetValue.TabIndex = 101
        Me.lblInvoiceNetValue.Text = _cNettobetrag
        'tpSurchargeDiscount
        Me.tpSurchargeDiscount.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tpSurchargeDiscount.Controls.Add(Me.gboDiscount2)
        Me.tpSurchargeDiscount.Controls.Add(Me.gboDiscount1)
        Me.tpSurchargeDiscount.Controls.Add(Me.gboSurcharge2)
        Me.tpSurchargeDiscount.Controls.Add(Me.gboSurcharge1)
        Me.tpSurchargeDiscount.Location = New System.Drawing.Point(4, 25)
        Me.tpSurchargeDiscount.Name = "tpSurchargeDiscount"
        Me.tpSurchargeDiscount.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSurchargeDiscount.Size = New System.Drawing.Size(982, 474)
        Me.tpSurchargeDiscount.TabIndex = 4
        Me.tpSurchargeDiscount.Text = "Zu- und Abschläge"
        'gboDiscount2
        Me.gboDiscount2.Controls.Add(Me.cboDiscount2TaxNumber)
        Me.gboDiscount2.Controls.Add(Me.lblDiscount2TaxNumber)
        Me.gboDiscount2.Controls.Add(Me.tboDiscount2AmountAddress)
        Me.gboDiscount2.Controls.Add(Me.btnRangeDiscount2Amount)
        Me.gboDiscount2.Controls.Add(Me.tboDiscount2Amount)
        Me.gboDiscount2.Controls.Add(Me.lblDiscount2Amount)
        Me.gboDiscount2.Controls.Add(Me.tboDiscount2BasisAmountAddress)
        Me.gboDiscount2.Controls.Add(Me.btnRangeDiscount2BasisAmount)
        Me.gboDiscount2.Controls.Add(Me.tboDiscount2BasisAmount)
        Me.gboDiscount2.Controls.Add(Me.lblDiscount2BasisAmount)
        Me.gboDiscount2.Controls.Add(Me.lblDiscount2Address)
        Me.gboDiscount2.Controls.Add(Me.lblDiscount2Value)
        Me.gboDiscount2.Controls.Add(Me.tboDiscount2DescriptionAddress)
        Me.gboDiscount2.Controls.Add(Me.btnRangeDiscount2Description)
        Me.gboDiscount2.Controls.Add(Me.tboDiscount2Description)
        Me.gboDiscount2.Controls.Add(Me.lblDiscount2Description)
        Me.gboDiscount2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboDiscount2.Location = New System.Drawing.Point(493, 186)
        Me.gboDiscount2.Name = "gboDiscount2"
        Me.gboDiscount2.Size = New System.Drawing.Size(456, 162)
        Me.gboDiscount2.TabIndex = 104
        Me.gboDiscount2.TabStop = False
        Me.gboDiscount2.Text = "Abschlag 2"
        'cboDiscount2TaxNumber
        Me.cboDiscount2TaxNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDiscount2TaxNumber.FormattingEnabled = True
        Me.cboDiscount2TaxNumber.Location = New System.Drawing.Point(120, 122)
        Me.cboDiscount2TaxNumber.Name = "cboDiscount2TaxNumber"
        Me.cboDiscount2TaxNumber.Size = New System.Drawing.Size(66, 24)
        Me.cboDiscount2TaxNumber.TabIndex = 101
        'lblDiscount2TaxNumber
        Me.lblDiscount2TaxNumber.AutoSize = True
        Me.lblDiscount2TaxNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscount2TaxNumber.Location = New System.Drawing.Point(6, 122)
        Me.lblDiscount2TaxNumber.Name = "lblDiscount2TaxNumber"
        Me.lblDiscount2TaxNumber.Size = New System.Drawing.Size(70, 16)
        Me.lblDiscount2TaxNumber.TabIndex = 100
        Me.lblDiscount2TaxNumber.Text = "Steuersatz"
        'tboDiscount2AmountAddress
        Me.tboDiscount2AmountAddress.Location = New System.Drawing.Point(329, 94)
        Me.tboDiscount2AmountAddress.Name = "tboDiscount2AmountAddress"
        Me.tboDiscount2AmountAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDiscount2AmountAddress.TabIndex = 98
        'btnRangeDiscount2Amount
        Me.btnRangeDiscount2Amount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDiscount2Amount.Location = New System.Drawing.Point(417, 94)
        Me.btnRangeDiscount2Amount.Name = "btnRangeDiscount2Amount"
        Me.btnRangeDiscount2Amount.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDiscount2Amount.TabIndex = 99
        Me.btnRangeDiscount2Amount.Text = "*"
        Me.btnRangeDiscount2Amount.UseVisualStyleBackColor = True
        'tboDiscount2Amount
        Me.tboDiscount2Amount.Location = New System.Drawing.Point(120, 94)
        Me.tboDiscount2Amount.Name = "tboDiscount2Amount"
        Me.tboDiscount2Amount.Size = New System.Drawing.Size(198, 22)
        Me.tboDiscount2Amount.TabIndex = 97
        'lblDiscount2Amount
        Me.lblDiscount2Amount.AutoSize = True
        Me.lblDiscount2Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscount2Amount.Location = New System.Drawing.Point(6, 94)
        Me.lblDiscount2Amount.Name = "lblDiscount2Amount"
        Me.lblDiscount2Amount.Size = New System.Drawing.Size(107, 16)
        Me.lblDiscount2Amount.TabIndex = 96
        Me.lblDiscount2Amount.Text = "Betrag Abschlag"
        'tboDiscount2BasisAmountAddress
        Me.tboDiscount2BasisAmountAddress.Location = New System.Drawing.Point(328, 66)
        Me.tboDiscount2BasisAmountAddress.Name = "tboDiscount2BasisAmountAddress"
        Me.tboDiscount2BasisAmountAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDiscount2BasisAmountAddress.TabIndex = 94
        'btnRangeDiscount2BasisAmount
        Me.btnRangeDiscount2BasisAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDiscount2BasisAmount.Location = New System.Drawing.Point(417, 66)
        Me.btnRangeDiscount2BasisAmount.Name = "btnRangeDiscount2BasisAmount"
        Me.btnRangeDiscount2BasisAmount.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDiscount2BasisAmount.TabIndex = 95
        Me.btnRangeDiscount2BasisAmount.Text = "*"
        Me.btnRangeDiscount2BasisAmount.UseVisualStyleBackColor = True
        'tboDiscount2BasisAmount
        Me.tboDiscount2BasisAmount.Location = New System.Drawing.Point(119, 66)
        Me.tboDiscount2BasisAmount.Name = "tboDiscount2BasisAmount"
        Me.tboDiscount2BasisAmount.Size = New System.Drawing.Size(198, 22)
        Me.tboDiscount2BasisAmount.TabIndex = 93
        'lblDiscount2BasisAmount
        Me.lblDiscount2BasisAmount.AutoSize = True
        Me.lblDiscount2BasisAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscount2BasisAmount.Location = New System.Drawing.Point(6, 66)
        Me.lblDiscount2BasisAmount.Name = "lblDiscount2BasisAmount"
        Me.lblDiscount2BasisAmount.Size = New System.Drawing.Size(80, 16)
        Me.lblDiscount2BasisAmount.TabIndex = 92
        Me.lblDiscount2BasisAmount.Text = "Basisbetrag"
        'lblDiscount2Address
        Me.lblDiscount2Address.AutoSize = True
        Me.lblDiscount2Address.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscount2Address.Location = New System.Drawing.Point(328, 14)
        Me.lblDiscount2Address.Name = "lblDiscount2Address"
        Me.lblDiscount2Address.Size = New System.Drawing.Size(58, 16)
        Me.lblDiscount2Address.TabIndex = 91
        Me.lblDiscount2Address.Text = "Adresse"
        'lblDiscount2Value
        Me.lblDiscount2Value.AutoSize = True
        Me.lblDiscount2Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscount2Value.Location = New System.Drawing.Point(119, 14)
        Me.lblDiscount2Value.Name = "lblDiscount2Value"
        Me.lblDiscount2Value.Size = New System.Drawing.Size(35, 16)
        Me.lblDiscount2Value.TabIndex = 90
        Me.lblDiscount2Value.Text = "Wert"
        'tboDiscount2DescriptionAddress
        Me.tboDiscount2DescriptionAddress.Location = New System.Drawing.Point(328, 38)
        Me.tboDiscount2DescriptionAddress.Name = "tboDiscount2DescriptionAddress"
        Me.tboDiscount2DescriptionAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDiscount2DescriptionAddress.TabIndex = 88
        'btnRangeDiscount2Description
        Me.btnRangeDiscount2Description.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDiscount2Description.Location = New System.Drawing.Point(417, 38)
        Me.btnRangeDiscount2Description.Name = "btnRangeDiscount2Description"
        Me.btnRangeDiscount2Description.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDiscount2Description.TabIndex = 89
        Me.btnRangeDiscount2Description.Text = "*"
        Me.btnRangeDiscount2Description.UseVisualStyleBackColor = True
        'tboDiscount2Description
        Me.tboDiscount2Description.Location = New System.Drawing.Point(119, 38)
        Me.tboDiscount2Description.Name = "tboDiscount2Description"
        Me.tboDiscount2Description.Size = New System.Drawing.Size(198, 22)
        Me.tboDiscount2Description.TabIndex = 87
        'lblDiscount2Description
        Me.lblDiscount2Description.AutoSize = True
        Me.lblDiscount2Description.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscount2Description.Location = New System.Drawing.Point(6, 38)
        Me.lblDiscount2Description.Name = "lblDiscount2Description"
        Me.lblDiscount2Description.Size = New System.Drawing.Size(77, 16)
        Me.lblDiscount2Description.TabIndex = 86
        Me.lblDiscount2Description.Text = "Bezeichung"
        'gboDiscount1
        Me.gboDiscount1.Controls.Add(Me.cboDiscount1TaxNumber)
        Me.gboDiscount1.Controls.Add(Me.lblDiscount1TaxNumber)
        Me.gboDiscount1.Controls.Add(Me.tboDiscount1AmountAddress)
        Me.gboDiscount1.Controls.Add(Me.btnRangeDiscount1Amount)
        Me.gboDiscount1.Controls.Add(Me.tboDiscount1Amount)
        Me.gboDiscount1.Controls.Add(Me.lblDiscount1Amount)
        Me.gboDiscount1.Controls.Add(Me.tboDiscount1BasisAmountAddress)
        Me.gboDiscount1.Controls.Add(Me.btnRangeDiscount1BasisAmount)
        Me.gboDiscount1.Controls.Add(Me.tboDiscount1BasisAmount)
        Me.gboDiscount1.Controls.Add(Me.lblDiscount1BasisAmount)
        Me.gboDiscount1.Controls.Add(Me.lblDiscount1Address)
        Me.gboDiscount1.Controls.Add(Me.lblDiscount1Value)
        Me.gboDiscount1.Controls.Add(Me.tboDiscount1DescriptionAddress)
        Me.gboDiscount1.Controls.Add(Me.btnRangeDiscount1Description)
        Me.gboDiscount1.Controls.Add(Me.tboDiscount1Description)
        Me.gboDiscount1.Controls.Add(Me.lblDiscount1Description)
        Me.gboDiscount1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboDiscount1.Location = New System.Drawing.Point(493, 18)
        Me.gboDiscount1.Name = "gboDiscount1"
        Me.gboDiscount1.Size = New System.Drawing.Size(456, 162)
        Me.gboDiscount1.TabIndex = 103
        Me.gboDiscount1.TabStop = False
        Me.gboDiscount1.Text = "Abschlag 1"
        'cboDiscount1TaxNumber
        Me.cboDiscount1TaxNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDiscount1TaxNumber.FormattingEnabled = True
        Me.cboDiscount1TaxNumber.Location = New System.Drawing.Point(120, 122)
        Me.cboDiscount1TaxNumber.Name = "cboDiscount1TaxNumber"
        Me.cboDiscount1TaxNumber.Size = New System.Drawing.Size(66, 24)
        Me.cboDiscount1TaxNumber.TabIndex = 101
        'lblDiscount1TaxNumber
        Me.lblDiscount1TaxNumber.AutoSize = True
        Me.lblDiscount1TaxNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscount1TaxNumber.Location = New System.Drawing.Point(6, 122)
        Me.lblDiscount1TaxNumber.Name = "lblDiscount1TaxNumber"
        Me.lblDiscount1TaxNumber.Size = New System.Drawing.Size(70, 16)
        Me.lblDiscount1TaxNumber.TabIndex = 100
        Me.lblDiscount1TaxNumber.Text = "Steuersatz"
        'tboDiscount1AmountAddress
        Me.tboDiscount1AmountAddress.Location = New System.Drawing.Point(329, 94)
        Me.tboDiscount1AmountAddress.Name = "tboDiscount1AmountAddress"
        Me.tboDiscount1AmountAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDiscount1AmountAddress.TabIndex = 98
        'btnRangeDiscount1Amount
        Me.btnRangeDiscount1Amount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDiscount1Amount.Location = New System.Drawing.Point(417, 94)
        Me.btnRangeDiscount1Amount.Name = "btnRangeDiscount1Amount"
        Me.btnRangeDiscount1Amount.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDiscount1Amount.TabIndex = 99
        Me.btnRangeDiscount1Amount.Text = "*"
        Me.btnRangeDiscount1Amount.UseVisualStyleBackColor = True
        'tboDiscount1Amount
        Me.tboDiscount1Amount.Location = New System.Drawing.Point(120, 94)
        Me.tboDiscount1Amount.Name = "tboDiscount1Amount"
        Me.tboDiscount1Amount.Size = New System.Drawing.Size(198, 22)
        Me.tboDiscount1Amount.TabIndex = 97
        'lblDiscount1Amount
        Me.lblDiscount1Amount.AutoSize = True
        Me.lblDiscount1Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscount1Amount.Location = New System.Drawing.Point(6, 94)
        Me.lblDiscount1Amount.Name = "lblDiscount1Amount"
        Me.lblDiscount1Amount.Size = New System.Drawing.Size(107, 16)
        Me.lblDiscount1Amount.TabIndex = 96
        Me.lblDiscount1Amount.Text = "Betrag Abschlag"
        'tboDiscount1BasisAmountAddress
        Me.tboDiscount1BasisAmountAddress.Location = New System.Drawing.Point(328, 66)
        Me.tboDiscount1BasisAmountAddress.Name = "tboDiscount1BasisAmountAddress"
        Me.tboDiscount1BasisAmountAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDiscount1BasisAmountAddress.TabIndex = 94
        'btnRangeDiscount1BasisAmount
        Me.btnRangeDiscount1BasisAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDiscount1BasisAmount.Location = New System.Drawing.Point(417, 66)
        Me.btnRangeDiscount1BasisAmount.Name = "btnRangeDiscount1BasisAmount"
        Me.btnRangeDiscount1BasisAmount.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDiscount1BasisAmount.TabIndex = 95
        Me.btnRangeDiscount1BasisAmount.Text = "*"
        Me.btnRangeDiscount1BasisAmount.UseVisualStyleBackColor = True
        'tboDiscount1BasisAmount
        Me.tboDiscount1BasisAmount.Location = New System.Drawing.Point(119, 66)
        Me.tboDiscount1BasisAmount.Name = "tboDiscount1BasisAmount"
        Me.tboDiscount1BasisAmount.Size = New System.Drawing.Size(198, 22)
        Me.tboDiscount1BasisAmount.TabIndex = 93
        'lblDiscount1BasisAmount
        Me.lblDiscount1BasisAmount.AutoSize = True
        Me.lblDiscount1BasisAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscount1BasisAmount.Location = New System.Drawing.Point(6, 66)
        Me.lblDiscount1BasisAmount.Name = "lblDiscount1BasisAmount"
        Me.lblDiscount1BasisAmount.Size = New System.Drawing.Size(80, 16)
        Me.lblDiscount1BasisAmount.TabIndex = 92
        Me.lblDiscount1BasisAmount.Text = "Basisbetrag"
        'lblDiscount1Address
        Me.lblDiscount1Address.AutoSize = True
        Me.lblDiscount1Address.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscount1Address.Location = New System.Drawing.Point(328, 14)
        Me.lblDiscount1Address.Name = "lblDiscount1Address"
        Me.lblDiscount1Address.Size = New System.Drawing.Size(58, 16)
        Me.lblDiscount1Address.TabIndex = 91
        Me.lblDiscount1Address.Text = "Adresse"
        'lblDiscount1Value
        Me.lblDiscount1Value.AutoSize = True
        Me.lblDiscount1Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscount1Value.Location = New System.Drawing.Point(119, 14)
        Me.lblDiscount1Value.Name = "lblDiscount1Value"
        Me.lblDiscount1Value.Size = New System.Drawing.Size(35, 16)
        Me.lblDiscount1Value.TabIndex = 90
        Me.lblDiscount1Value.Text = "Wert"
        'tboDiscount1DescriptionAddress
        Me.tboDiscount1DescriptionAddress.Location = New System.Drawing.Point(328, 38)
        Me.tboDiscount1DescriptionAddress.Name = "tboDiscount1DescriptionAddress"
        Me.tboDiscount1DescriptionAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboDiscount1DescriptionAddress.TabIndex = 88
        'btnRangeDiscount1Description
        Me.btnRangeDiscount1Description.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeDiscount1Description.Location = New System.Drawing.Point(417, 38)
        Me.btnRangeDiscount1Description.Name = "btnRangeDiscount1Description"
        Me.btnRangeDiscount1Description.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeDiscount1Description.TabIndex = 89
        Me.btnRangeDiscount1Description.Text = "*"
        Me.btnRangeDiscount1Description.UseVisualStyleBackColor = True
        'tboDiscount1Description
        Me.tboDiscount1Description.Location = New System.Drawing.Point(119, 38)
        Me.tboDiscount1Description.Name = "tboDiscount1Description"
        Me.tboDiscount1Description.Size = New System.Drawing.Size(198, 22)
        Me.tboDiscount1Description.TabIndex = 87
        'lblDiscount1Description
        Me.lblDiscount1Description.AutoSize = True
        Me.lblDiscount1Description.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDiscount1Description.Location = New System.Drawing.Point(6, 38)
        Me.lblDiscount1Description.Name = "lblDiscount1Description"
        Me.lblDiscount1Description.Size = New System.Drawing.Size(77, 16)
        Me.lblDiscount1Description.TabIndex = 86
        Me.lblDiscount1Description.Text = "Bezeichung"
        'gboSurcharge2
        Me.gboSurcharge2.Controls.Add(Me.cboSurcharge2TaxNumber)
        Me.gboSurcharge2.Controls.Add(Me.lblSurcharge2TaxNumber)
        Me.gboSurcharge2.Controls.Add(Me.tboSurcharge2AmountAddress)
        Me.gboSurcharge2.Controls.Add(Me.btnRangeSurcharge2Amount)
        Me.gboSurcharge2.Controls.Add(Me.tboSurcharge2Amount)
        Me.gboSurcharge2.Controls.Add(Me.lblSurcharge2Amount)
        Me.gboSurcharge2.Controls.Add(Me.tboSurcharge2BasisAmountAddress)
        Me.gboSurcharge2.Controls.Add(Me.btnRangeSurcharge2BasisAmount)
        Me.gboSurcharge2.Controls.Add(Me.tboSurcharge2BasisAmount)
        Me.gboSurcharge2.Controls.Add(Me.lblSurcharge2BasisAmount)
        Me.gboSurcharge2.Controls.Add(Me.lblSurcharge2Address)
        Me.gboSurcharge2.Controls.Add(Me.lblSurcharge2Value)
        Me.gboSurcharge2.Controls.Add(Me.tboSurcharge2DescriptionAddress)
        Me.gboSurcharge2.Controls.Add(Me.btnRangeSurcharge2Description)
        Me.gboSurcharge2.Controls.Add(Me.tboSurcharge2Description)
        Me.gboSurcharge2.Controls.Add(Me.lblSurcharge2Description)
        Me.gboSurcharge2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboSurcharge2.Location = New System.Drawing.Point(21, 186)
        Me.gboSurcharge2.Name = "gboSurcharge2"
        Me.gboSurcharge2.Size = New System.Drawing.Size(456, 162)
        Me.gboSurcharge2.TabIndex = 102
        Me.gboSurcharge2.TabStop = False
        Me.gboSurcharge2.Text = "Zuschlag 2"
        'cboSurcharge2TaxNumber
        Me.cboSurcharge2TaxNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurcharge2TaxNumber.FormattingEnabled = True
        Me.cboSurcharge2TaxNumber.Location = New System.Drawing.Point(120, 122)
        Me.cboSurcharge2TaxNumber.Name = "cboSurcharge2TaxNumber"
        Me.cboSurcharge2TaxNumber.Size = New System.Drawing.Size(66, 24)
        Me.cboSurcharge2TaxNumber.TabIndex = 101
        'lblSurcharge2TaxNumber
        Me.lblSurcharge2TaxNumber.AutoSize = True
        Me.lblSurcharge2TaxNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSurcharge2TaxNumber.Location = New System.Drawing.Point(6, 122)
        Me.lblSurcharge2TaxNumber.Name = "lblSurcharge2TaxNumber"
        Me.lblSurcharge2TaxNumber.Size = New System.Drawing.Size(70, 16)
        Me.lblSurcharge2TaxNumber.TabIndex = 100
        Me.lblSurcharge2TaxNumber.Text = "Steuersatz"
        'tboSurcharge2AmountAddress
        Me.tboSurcharge2AmountAddress.Location = New System.Drawing.Point(329, 94)
        Me.tboSurcharge2AmountAddress.Name = "tboSurcharge2AmountAddress"
        Me.tboSurcharge2AmountAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboSurcharge2AmountAddress.TabIndex = 98
        'btnRangeSurcharge2Amount
        Me.btnRangeSurcharge2Amount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeSurcharge2Amount.Location = New System.Drawing.Point(417, 94)
        Me.btnRangeSurcharge2Amount.Name = "btnRangeSurcharge2Amount"
        Me.btnRangeSurcharge2Amount.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeSurcharge2Amount.TabIndex = 99
        Me.btnRangeSurcharge2Amount.Text = "*"
        Me.btnRangeSurcharge2Amount.UseVisualStyleBackColor = True
        'tboSurcharge2Amount
        Me.tboSurcharge2Amount.Location = New System.Drawing.Point(120, 94)
        Me.tboSurcharge2Amount.Name = "tboSurcharge2Amount"
        Me.tboSurcharge2Amount.Size = New System.Drawing.Size(198, 22)
        Me.tboSurcharge2Amount.TabIndex = 97
        'lblSurcharge2Amount
        Me.lblSurcharge2Amount.AutoSize = True
        Me.lblSurcharge2Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSurcharge2Amount.Location = New System.Drawing.Point(6, 94)
        Me.lblSurcharge2Amount.Name = "lblSurcharge2Amount"
        Me.lblSurcharge2Amount.Size = New System.Drawing.Size(105, 16)
        Me.lblSurcharge2Amount.TabIndex = 96
        Me.lblSurcharge2Amount.Text = "Betrag Zuschlag"
        'tboSurcharge2BasisAmountAddress
        Me.tboSurcharge2BasisAmountAddress.Location = New System.Drawing.Point(328, 66)
        Me.tboSurcharge2BasisAmountAddress.Name = "tboSurcharge2BasisAmountAddress"
        Me.tboSurcharge2BasisAmountAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboSurcharge2BasisAmountAddress.TabIndex = 94
        'btnRangeSurcharge2BasisAmount
        Me.btnRangeSurcharge2BasisAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeSurcharge2BasisAmount.Location = New System.Drawing.Point(417, 66)
        Me.btnRangeSurcharge2BasisAmount.Name = "btnRangeSurcharge2BasisAmount"
        Me.btnRangeSurcharge2BasisAmount.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeSurcharge2BasisAmount.TabIndex = 95
        Me.btnRangeSurcharge2BasisAmount.Text = "*"
        Me.btnRangeSurcharge2BasisAmount.UseVisualStyleBackColor = True
        'tboSurcharge2BasisAmount
        Me.tboSurcharge2BasisAmount.Location = New System.Drawing.Point(119, 66)
        Me.tboSurcharge2BasisAmount.Name = "tboSurcharge2BasisAmount"
        Me.tboSurcharge2BasisAmount.Size = New System.Drawing.Size(198, 22)
        Me.tboSurcharge2BasisAmount.TabIndex = 93
        'lblSurcharge2BasisAmount
        Me.lblSurcharge2BasisAmount.AutoSize = True
        Me.lblSurcharge2BasisAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSurcharge2BasisAmount.Location = New System.Drawing.Point(6, 66)
        Me.lblSurcharge2BasisAmount.Name = "lblSurcharge2BasisAmount"
        Me.lblSurcharge2BasisAmount.Size = New System.Drawing.Size(80, 16)
        Me.lblSurcharge2BasisAmount.TabIndex = 92
        Me.lblSurcharge2BasisAmount.Text = "Basisbetrag"
        'lblSurcharge2Address
        Me.lblSurcharge2Address.AutoSize = True
        Me.lblSurcharge2Address.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSurcharge2Address.Location = New System.Drawing.Point(328, 14)
        Me.lblSurcharge2Address.Name = "lblSurcharge2Address"
        Me.lblSurcharge2Address.Size = New System.Drawing.Size(58, 16)
        Me.lblSurcharge2Address.TabIndex = 91
        Me.lblSurcharge2Address.Text = "Adresse"
        'lblSurcharge2Value
        Me.lblSurcharge2Value.AutoSize = True
        Me.lblSurcharge2Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSurcharge2Value.Location = New System.Drawing.Point(119, 14)
        Me.lblSurcharge2Value.Name = "lblSurcharge2Value"
        Me.lblSurcharge2Value.Size = New System.Drawing.Size(35, 16)
        Me.lblSurcharge2Value.TabIndex = 90
        Me.lblSurcharge2Value.Text = "Wert"
        'tboSurcharge2DescriptionAddress
        Me.tboSurcharge2DescriptionAddress.Location = New System.Drawing.Point(328, 38)
        Me.tboSurcharge2DescriptionAddress.Name = "tboSurcharge2DescriptionAddress"
        Me.tboSurcharge2DescriptionAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboSurcharge2DescriptionAddress.TabIndex = 88
        'btnRangeSurcharge2Description
        Me.btnRangeSurcharge2Description.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeSurcharge2Description.Location = New System.Drawing.Point(417, 38)
        Me.btnRangeSurcharge2Description.Name = "btnRangeSurcharge2Description"
        Me.btnRangeSurcharge2Description.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeSurcharge2Description.TabIndex = 89
        Me.btnRangeSurcharge2Description.Text = "*"
        Me.btnRangeSurcharge2Description.UseVisualStyleBackColor = True
        'tboSurcharge2Description
        Me.tboSurcharge2Description.Location = New System.Drawing.Point(119, 38)
        Me.tboSurcharge2Description.Name = "tboSurcharge2Description"
        Me.tboSurcharge2Description.Size = New System.Drawing.Size(198, 22)
        Me.tboSurcharge2Description.TabIndex = 87
        'lblSurcharge2Description
        Me.lblSurcharge2Description.AutoSize = True
        Me.lblSurcharge2Description.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSurcharge2Description.Location = New System.Drawing.Point(6, 38)
        Me.lblSurcharge2Description.Name = "lblSurcharge2Description"
        Me.lblSurcharge2Description.Size = New System.Drawing.Size(77, 16)
        Me.lblSurcharge2Description.TabIndex = 86
        Me.lblSurcharge2Description.Text = "Bezeichung"
        'gboSurcharge1
        Me.gboSurcharge1.Controls.Add(Me.cboSurcharge1TaxNumber)
        Me.gboSurcharge1.Controls.Add(Me.lblSurcharge1TaxNumber)
        Me.gboSurcharge1.Controls.Add(Me.tboSurcharge1AmountAddress)
        Me.gboSurcharge1.Controls.Add(Me.btnRangeSurcharge1Amount)
        Me.gboSurcharge1.Controls.Add(Me.tboSurcharge1Amount)
        Me.gboSurcharge1.Controls.Add(Me.lblSurcharge1Amount)
        Me.gboSurcharge1.Controls.Add(Me.tboSurcharge1BasisAmountAddress)
        Me.gboSurcharge1.Controls.Add(Me.btnRangeSurcharge1BasisAmount)
        Me.gboSurcharge1.Controls.Add(Me.tboSurcharge1BasisAmount)
        Me.gboSurcharge1.Controls.Add(Me.lblSurcharge1BasisAmount)
        Me.gboSurcharge1.Controls.Add(Me.lblSurcharge1Address)
        Me.gboSurcharge1.Controls.Add(Me.lblSurcharge1Value)
        Me.gboSurcharge1.Controls.Add(Me.tboSurcharge1DescriptionAddress)
        Me.gboSurcharge1.Controls.Add(Me.btnRangeSurcharge1Description)
        Me.gboSurcharge1.Controls.Add(Me.tboSurcharge1Description)
        Me.gboSurcharge1.Controls.Add(Me.lblSurcharge1Description)
        Me.gboSurcharge1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboSurcharge1.Location = New System.Drawing.Point(21, 18)
        Me.gboSurcharge1.Name = "gboSurcharge1"
        Me.gboSurcharge1.Size = New System.Drawing.Size(456, 162)
        Me.gboSurcharge1.TabIndex = 0
        Me.gboSurcharge1.TabStop = False
        Me.gboSurcharge1.Text = "Zuschlag 1"
        'cboSurcharge1TaxNumber
        Me.cboSurcharge1TaxNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurcharge1TaxNumber.FormattingEnabled = True
        Me.cboSurcharge1TaxNumber.Location = New System.Drawing.Point(120, 122)
        Me.cboSurcharge1TaxNumber.Name = "cboSurcharge1TaxNumber"
        Me.cboSurcharge1TaxNumber.Size = New System.Drawing.Size(66, 24)
        Me.cboSurcharge1TaxNumber.TabIndex = 101
        'lblSurcharge1TaxNumber
        Me.lblSurcharge1TaxNumber.AutoSize = True
        Me.lblSurcharge1TaxNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSurcharge1TaxNumber.Location = New System.Drawing.Point(6, 122)
        Me.lblSurcharge1TaxNumber.Name = "lblSurcharge1TaxNumber"
        Me.lblSurcharge1TaxNumber.Size = New System.Drawing.Size(70, 16)
        Me.lblSurcharge1TaxNumber.TabIndex = 100
        Me.lblSurcharge1TaxNumber.Text = "Steuersatz"
        'tboSurcharge1AmountAddress
        Me.tboSurcharge1AmountAddress.Location = New System.Drawing.Point(329, 94)
        Me.tboSurcharge1AmountAddress.Name = "tboSurcharge1AmountAddress"
        Me.tboSurcharge1AmountAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboSurcharge1AmountAddress.TabIndex = 98
        'btnRangeSurcharge1Amount
        Me.btnRangeSurcharge1Amount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeSurcharge1Amount.Location = New System.Drawing.Point(417, 94)
        Me.btnRangeSurcharge1Amount.Name = "btnRangeSurcharge1Amount"
        Me.btnRangeSurcharge1Amount.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeSurcharge1Amount.TabIndex = 99
        Me.btnRangeSurcharge1Amount.Text = "*"
        Me.btnRangeSurcharge1Amount.UseVisualStyleBackColor = True
        'tboSurcharge1Amount
        Me.tboSurcharge1Amount.Location = New System.Drawing.Point(120, 94)
        Me.tboSurcharge1Amount.Name = "tboSurcharge1Amount"
        Me.tboSurcharge1Amount.Size = New System.Drawing.Size(198, 22)
        Me.tboSurcharge1Amount.TabIndex = 97
        'lblSurcharge1Amount
        Me.lblSurcharge1Amount.AutoSize = True
        Me.lblSurcharge1Amount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSurcharge1Amount.Location = New System.Drawing.Point(6, 94)
        Me.lblSurcharge1Amount.Name = "lblSurcharge1Amount"
        Me.lblSurcharge1Amount.Size = New System.Drawing.Size(105, 16)
        Me.lblSurcharge1Amount.TabIndex = 96
        Me.lblSurcharge1Amount.Text = "Betrag Zuschlag"
        'tboSurcharge1BasisAmountAddress
        Me.tboSurcharge1BasisAmountAddress.Location = New System.Drawing.Point(328, 66)
        Me.tboSurcharge1BasisAmountAddress.Name = "tboSurcharge1BasisAmountAddress"
        Me.tboSurcharge1BasisAmountAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboSurcharge1BasisAmountAddress.TabIndex = 94
        'btnRangeSurcharge1BasisAmount
        Me.btnRangeSurcharge1BasisAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeSurcharge1BasisAmount.Location = New System.Drawing.Point(417, 66)
        Me.btnRangeSurcharge1BasisAmount.Name = "btnRangeSurcharge1BasisAmount"
        Me.btnRangeSurcharge1BasisAmount.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeSurcharge1BasisAmount.TabIndex = 95
        Me.btnRangeSurcharge1BasisAmount.Text = "*"
        Me.btnRangeSurcharge1BasisAmount.UseVisualStyleBackColor = True
        'tboSurcharge1BasisAmount
        Me.tboSurcharge1BasisAmount.Location = New System.Drawing.Point(119, 66)
        Me.tboSurcharge1BasisAmount.Name = "tboSurcharge1BasisAmount"
        Me.tboSurcharge1BasisAmount.Size = New System.Drawing.Size(198, 22)
        Me.tboSurcharge1BasisAmount.TabIndex = 93
        'lblSurcharge1BasisAmount
        Me.lblSurcharge1BasisAmount.AutoSize = True
        Me.lblSurcharge1BasisAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSurcharge1BasisAmount.Location = New System.Drawing.Point(6, 66)
        Me.lblSurcharge1BasisAmount.Name = "lblSurcharge1BasisAmount"
        Me.lblSurcharge1BasisAmount.Size = New System.Drawing.Size(80, 16)
        Me.lblSurcharge1BasisAmount.TabIndex = 92
        Me.lblSurcharge1BasisAmount.Text = "Basisbetrag"
        'lblSurcharge1Address
        Me.lblSurcharge1Address.AutoSize = True
        Me.lblSurcharge1Address.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSurcharge1Address.Location = New System.Drawing.Point(328, 14)
        Me.lblSurcharge1Address.Name = "lblSurcharge1Address"
        Me.lblSurcharge1Address.Size = New System.Drawing.Size(58, 16)
        Me.lblSurcharge1Address.TabIndex = 91
        Me.lblSurcharge1Address.Text = "Adresse"
        'lblSurcharge1Value
        Me.lblSurcharge1Value.AutoSize = True
        Me.lblSurcharge1Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSurcharge1Value.Location = New System.Drawing.Point(119, 14)
        Me.lblSurcharge1Value.Name = "lblSurcharge1Value"
        Me.lblSurcharge1Value.Size = New System.Drawing.Size(35, 16)
        Me.lblSurcharge1Value.TabIndex = 90
        Me.lblSurcharge1Value.Text = "Wert"
        'tboSurcharge1DescriptionAddress
        Me.tboSurcharge1DescriptionAddress.Location = New System.Drawing.Point(328, 38)
        Me.tboSurcharge1DescriptionAddress.Name = "tboSurcharge1DescriptionAddress"
        Me.tboSurcharge1DescriptionAddress.Size = New System.Drawing.Size(83, 22)
        Me.tboSurcharge1DescriptionAddress.TabIndex = 88
        'btnRangeSurcharge1Description
        Me.btnRangeSurcharge1Description.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRangeSurcharge1Description.Location = New System.Drawing.Point(417, 38)
        Me.btnRangeSurcharge1Description.Name = "btnRangeSurcharge1Description"
        Me.btnRangeSurcharge1Description.Size = New System.Drawing.Size(20, 23)
        Me.btnRangeSurcharge1Description.TabIndex = 89
        Me.btnRangeSurcharge1Description.Text = "*"
        Me.btnRangeSurcharge1Description.UseVisualStyleBackColor = True
        'tboSurcharge1Description
        Me.tboSurcharge1Description.Location = New System.Drawing.Point(119, 38)
        Me.tboSurcharge1Description.Name = "tboSurcharge1Description"
        Me.tboSurcharge1Description.Size = New System.Drawing.Size(198, 22)
        Me.tboSurcharge1Description.TabIndex = 87
        'lblSurcharge1Description
        Me.lblSurcharge1Description.AutoSize = True
        Me.lblSurcharge1Description.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSurcharge1Description.Location = New System.Drawing.Point(6, 38)
        Me.lblSurcharge1Description.Name = "lblSurcharge1Description"
        Me.lblSurcharge1Description.Size = New System.Drawing.Size(77, 16)
        Me.lblSurcharge1Description.TabIndex = 86
        Me.lblSurcharge1Description.Text = "Bezeichung"
        'btnCheckInvoice
        Me.btnCheckInvoice.Location = New System.Drawing.Point(258, 722)
        Me.btnCheckInvoice.Name = "btnCheckInvoice"
        Me.btnCheckInvoice.Size = New System.Drawing.Size(157, 25)
        Me.btnCheckInvoice.TabIndex = 8
        Me.btnCheckInvoice.Text = "&Prüfen"
        Me.ttCheckWorksheet.SetToolTip(Me.btnCheckInvoice, "Rechnungsdaten im aktuellen Tabellenblatt prüfen")
        Me.btnCheckInvoice.UseVisualStyleBackColor = True
        'btnCreateInvoice
        Me.btnCreateInvoice.Location = New System.Drawing.Point(454, 722)
        Me.btnCreateInvoice.Name = "btnCreateInvoice"
        Me.btnCreateInvoice.Size = New System.Drawing.Size(157, 25)
        Me.btnCreateInvoice.TabIndex = 10
        Me.btnCreateInvoice.Text = "&E-Rechnung erstellen"
        Me.ttCheckWorksheet.SetToolTip(Me.btnCreateInvoice, "Rechnungsdaten prüfern und E-Rechnung erzeugen")
        Me.btnCreateInvoice.UseVisualStyleBackColor = True
        'gboWorksheetName
        Me.gboWorksheetName.Controls.Add(Me.tboWorksheetName)
        Me.gboWorksheetName.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboWorksheetName.Location = New System.Drawing.Point(13, 12)
        Me.gboWorksheetName.Name = "gboWorksheetName"
        Me.gboWorksheetName.Size = New System.Drawing.Size(481, 56)
        Me.gboWorksheetName.TabIndex = 0
        Me.gboWorksheetName.TabStop = False
        Me.gboWorksheetName.Text = "Tabellenblatt"
        'tboWorksheetName
        Me.tboWorksheetName.BackColor = System.Drawing.Color.AliceBlue
        Me.tboWorksheetName.Location = New System.Drawing.Point(7, 22)
        Me.tboWorksheetName.Name = "tboWorksheetName"
        Me.tboWorksheetName.ReadOnly = True
        Me.tboWorksheetName.Size = New System.Drawing.Size(458, 22)
        Me.tboWorksheetName.TabIndex = 0
        Me.tboWorksheetName.TabStop = False
        'gboTaxPercentages
        Me.gboTaxPercentages.Controls.Add(Me.tboTaxPercent3)
        Me.gboTaxPercentages.Controls.Add(Me.lblTaxPercent3)
        Me.gboTaxPercentages.Controls.Add(Me.tboTaxPercent2)
        Me.gboTaxPercentages.Controls.Add(Me.lblTaxPercent2)
        Me.gboTaxPercentages.Controls.Add(Me.tboTaxPercent1)
        Me.gboTaxPercentages.Controls.Add(Me.lblTaxPercent1)
        Me.gboTaxPercentages.Controls.Add(Me.nudCountTaxPercentages)
        Me.gboTaxPercentages.Controls.Add(Me.lblCountTaxPercentages)
        Me.gboTaxPercentages.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.gboTaxPercentages.Location = New System.Drawing.Point(776, 12)
        Me.gboTaxPercentages.Name = "gboTaxPercentages"
        Me.gboTaxPercentages.Size = New System.Drawing.Size(200, 188)
        Me.gboTaxPercentages.TabIndex = 6
        Me.gboTaxPercentages.TabStop = False
        Me.gboTaxPercentages.Text = "Steuersätze"
        'tboTaxPercent3
        Me.tboTaxPercent3.Enabled = False
        Me.tboTaxPercent3.Location = New System.Drawing.Point(94, 106)
        Me.tboTaxPercent3.Name = "tboTaxPercent3"
        Me.tboTaxPercent3.Size = New System.Drawing.Size(64, 22)
        Me.tboTaxPercent3.TabIndex = 11
        'lblTaxPercent3
        Me.lblTaxPercent3.AutoSize = True
        Me.lblTaxPercent3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTaxPercent3.Location = New System.Drawing.Point(7, 106)
        Me.lblTaxPercent3.Name = "lblTaxPercent3"
        Me.lblTaxPercent3.Size = New System.Drawing.Size(80, 16)
        Me.lblTaxPercent3.TabIndex = 10
        Me.lblTaxPercent3.Text = "Steuersatz 3"
        'tboTaxPercent2
        Me.tboTaxPercent2.Enabled = False
        Me.tboTaxPercent2.Location = New System.Drawing.Point(94, 78)
        Me.tboTaxPercent2.Name = "tboTaxPercent2"
        Me.tboTaxPercent2.Size = New System.Drawing.Size(64, 22)
        Me.tboTaxPercent2.TabIndex = 9
        'lblTaxPercent2
        Me.lblTaxPercent2.AutoSize = True
        Me.lblTaxPercent2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTaxPercent2.Location = New System.Drawing.Point(7, 78)
        Me.lblTaxPercent2.Name = "lblTaxPercent2"
        Me.lblTaxPercent2.Size = New System.Drawing.Size(80, 16)
        Me.lblTaxPercent2.TabIndex = 8
        Me.lblTaxPercent2.Text = "Steuersatz 2"
        'tboTaxPercent1
        Me.tboTaxPercent1.Location = New System.Drawing.Point(94, 50)
        Me.tboTaxPercent1.Name = "tboTaxPercent1"
        Me.tboTaxPercent1.Size = New System.Drawing.Size(64, 22)
        Me.tboTaxPercent1.TabIndex = 7
        'lblTaxPercent1
        Me.lblTaxPercent1.AutoSize = True
        Me.lblTaxPercent1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTaxPercent1.Location = New System.Drawing.Point(7, 50)
        Me.lblTaxPercent1.Name = "lblTaxPercent1"
        Me.lblTaxPercent1.Size = New System.Drawing.Size(80, 16)
        Me.lblTaxPercent1.TabIndex = 6
        Me.lblTaxPercent1.Text = "Steuersatz 1"
        'nudCountTaxPercentages
        Me.nudCountTaxPercentages.Location = New System.Drawing.Point(94, 22)
        Me.nudCountTaxPercentages.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudCountTaxPercentages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCountTaxPercentages.Name = "nudCountTaxPercentages"
        Me.nudCountTaxPercentages.Size = New System.Drawing.Size(38, 22)
        Me.nudCountTaxPercentages.TabIndex = 1
        Me.nudCountTaxPercentages.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'lblCountTaxPercentages
        Me.lblCountTaxPercentages.AutoSize = True
        Me.lblCountTaxPercentages.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCountTaxPercentages.Location = New System.Drawing.Point(7, 22)
        Me.lblCountTaxPercentages.Name = "lblCountTaxPercentages"
        Me.lblCountTaxPercentages.Size = New System.Drawing.Size(47, 16)
        Me.lblCountTaxPercentages.TabIndex = 0
        Me.lblCountTaxPercentages.Text = "Anzahl"
        'frmCheckWorksheet
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(1015, 759)
        Me.Controls.Add(Me.gboTaxPercentages)
        Me.Controls.Add(Me.gboWorksheetName)
        Me.Controls.Add(Me.btnCreateInvoice)
        Me.Controls.Add(Me.btnCheckInvoice)
        Me.Controls.Add(Me.tbcInvoice)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gboPaymentType)
        Me.Controls.Add(Me.gboBank)
        Me.Controls.Add(Me.gboMandant)
        Me.Controls.Add(Me.gboDocumentType)
        Me.Controls.Add(Me.gboFormatInvoice)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckWorksheet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rechnungsdaten prüfen"
        Me.gboFormatInvoice.ResumeLayout(False)
        Me.gboFormatInvoice.PerformLayout()
        Me.gboDocumentType.ResumeLayout(False)
        Me.gboDocumentType.PerformLayout()
        Me.gboMandant.ResumeLayout(False)
        Me.gboBank.ResumeLayout(False)
        Me.gboPaymentType.ResumeLayout(False)
        Me.gboPaymentType.PerformLayout()
        Me.tbcInvoice.ResumeLayout(False)
        Me.tpRecipient.ResumeLayout(False)
        Me.tpRecipient.PerformLayout()
        Me.tpDeliverTo.ResumeLayout(False)
        Me.tpDeliverTo.PerformLayout()
        Me.tpInvoiceHeader.ResumeLayout(False)
        Me.tpInvoiceHeader.PerformLayout()
        Me.tpInvoicePositions.ResumeLayout(False)
        Me.gboAssignmentsInvoicePositions.ResumeLayout(False)
        Me.gboAssignmentsInvoicePositions.PerformLayout()
        CType(Me.nudDiscountPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDiscountValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudListPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTaxPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTaxNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPositionNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPositionValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUnitPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudProductNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudProductDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboDifferences.ResumeLayout(False)
        Me.gboDifferences.PerformLayout()
        Me.gboCalculatedValuesInvoicePositions.ResumeLayout(False)
        Me.gboCalculatedValuesInvoicePositions.PerformLayout()
        Me.gboTotalWorksheetValues.ResumeLayout(False)
        Me.gboTotalWorksheetValues.PerformLayout()
        Me.tpSurchargeDiscount.ResumeLayout(False)
        Me.gboDiscount2.ResumeLayout(False)
        Me.gboDiscount2.PerformLayout()
        Me.gboDiscount1.ResumeLayout(False)
        Me.gboDiscount1.PerformLayout()
        Me.gboSurcharge2.ResumeLayout(False)
        Me.gboSurcharge2.PerformLayout()
        Me.gboSurcharge1.ResumeLayout(False)
        Me.gboSurcharge1.PerformLayout()
        Me.gboWorksheetName.ResumeLayout(False)
        Me.gboWorksheetName.PerformLayout()
        Me.gboTaxPercentages.ResumeLayout(False)
        Me.gboTaxPercentages.PerformLayout()
        CType(Me.nudCountTaxPercentages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gboFormatInvoice As GroupBox
    Friend WithEvents rdbXrechnung As RadioButton
    Friend WithEvents rdbZugferd As RadioButton
    Friend WithEvents gboDocumentType As GroupBox
    Friend WithEvents rdbCreditorNote As RadioButton
    Friend WithEvents rdbInvoice As RadioButton
    Friend WithEvents gboMandant As GroupBox
    Friend WithEvents cboClient As ComboBox
    Friend WithEvents gboBank As GroupBox
    Friend WithEvents cboBankAccounts As ComboBox
    Friend WithEvents gboPaymentType As GroupBox
    Friend WithEvents rdbPaymentDirectDebit As RadioButton
    Friend WithEvents rdbPaymentTransfer As RadioButton
    Friend WithEvents btnCancel As Button
    Friend WithEvents tbcInvoice As TabControl
    Friend WithEvents tpRecipient As TabPage
    Friend WithEvents tpInvoiceHeader As TabPage
    Friend WithEvents tboRecipientIDAddress As TextBox
    Friend WithEvents btnRangeRecipientID As Button
    Friend WithEvents tboRecipientID As TextBox
    Friend WithEvents lblRecipientID As Label
    Friend WithEvents tboRecipientIbanAddress As TextBox
    Friend WithEvents btnRangeRecipientIban As Button
    Friend WithEvents tboRecipientIban As TextBox
    Friend WithEvents lblRecipientIban As Label
    Friend WithEvents tboRecipientReferenceAddress As TextBox
    Friend WithEvents btnRangeRecipientReference As Button
    Friend WithEvents tboRecipientReference As TextBox
    Friend WithEvents lblRecipientReference As Label
    Friend WithEvents tboRecipientVatIDAddress As TextBox
    Friend WithEvents btnRangeRecipientVatID As Button
    Friend WithEvents tboRecipientVatID As TextBox
    Friend WithEvents lblRecipientVatID As Label
    Friend WithEvents tboRecipientCityAddress As TextBox
    Friend WithEvents btnRangeRecipientCity As Button
    Friend WithEvents tboRecipientCity As TextBox
    Friend WithEvents lblRecipientCity As Label
    Friend WithEvents tboRecipientPostalCodeAddress As TextBox
    Friend WithEvents btnRangeRecipientPostalCode As Button
    Friend WithEvents tboRecipientPostalCode As TextBox
    Friend WithEvents lblRecipientPostalCode As Label
    Friend WithEvents tboRecipientStreetAddress As TextBox
    Friend WithEvents btnRangeRecipientStreet As Button
    Friend WithEvents tboRecipientStreet As TextBox
    Friend WithEvents lblRecipientStreet As Label
    Friend WithEvents tboRecipientNameAddress As TextBox
    Friend WithEvents btnRangeFirstCellRecipient As Button
    Friend WithEvents tboRecipientCountryID As TextBox

    Friend WithEvents lblRecipientCountryID As Label
    Friend WithEvents tboRecipientName As TextBox
    Friend WithEvents lblFirstCellRecipient As Label
    Friend WithEvents tboInvoicePaymentReferenceAddress As TextBox
    Friend WithEvents btnRangeInvoicePaymentReference As Button
    Friend WithEvents tboInvoicePaymentReference As TextBox
    Friend WithEvents lblInvoicePaymentReference As Label
    Friend WithEvents tboInvoiceOrderNumberAddress As TextBox
    Friend WithEvents btnRangeInvoiceOrderNumber As Button
    Friend WithEvents tboInvoiceOrderNumber As TextBox
    Friend WithEvents lblInvoiceOrderNumber As Label
    Friend WithEvents tboInvoiceDateAddress As TextBox
    Friend WithEvents btnRangeInvoiceDate As Button
    Friend WithEvents tboInvoiceDate As TextBox
    Friend WithEvents lblInvoiceDate As Label
    Friend WithEvents tboInvoiceNumberAddress As TextBox
    Friend WithEvents btnRangeInvoiceNumber As Button
    Friend WithEvents tboInvoiceNumber As TextBox
    Friend WithEvents lblInvoiceNumber As Label
    Friend WithEvents tpInvoicePositions As TabPage
    Friend WithEvents tboInvoiceDueDateAddress As TextBox
    Friend WithEvents btnRangeInvoiceDueDate As Button
    Friend WithEvents tboInvoiceDueDate As TextBox
    Friend WithEvents lblInvoiceDueDate As Label
    Friend WithEvents tboInvoicePaymentTermAddress As TextBox
    Friend WithEvents btnRangeInvoicePaymentTerm As Button
    Friend WithEvents tboInvoicePaymentTerm As TextBox
    Friend WithEvents lblInvoicePaymentTerm As Label
    Friend WithEvents tboInvoiceDeliveryEndDateAddress As TextBox
    Friend WithEvents btnRangeInvoiceDeliveryEndDate As Button
    Friend WithEvents tboInvoiceDeliveryEndDate As TextBox
    Friend WithEvents lblInvoiceDeliveryEndDate As Label
    Friend WithEvents tboInvoiceDeliveryStartDateAddress As TextBox
    Friend WithEvents btnRangeInvoiceDeliveryStartDate As Button
    Friend WithEvents tboInvoiceDeliveryStartDate As TextBox
    Friend WithEvents lblInvoiceDeliveryStartDate As Label
    Friend WithEvents lblRecipientAddress1 As Label
    Friend WithEvents lblRecipientValue1 As Label
    Friend WithEvents lblInvoiceHeaderAddress1 As Label
    Friend WithEvents lblInvoiceHeaderValue1 As Label
    Friend WithEvents btnCheckInvoice As Button
    Friend WithEvents btnCreateInvoice As Button
    Friend WithEvents tboInvoiceOriginalInvoiceDateAddress As TextBox

    Friend WithEvents btnRangeInvoiceOriginalInvoiceDate As Button
    Friend WithEvents tboInvoiceOriginalInvoiceDate As TextBox
    Friend WithEvents lblInvoiceOriginalInvoiceDate As Label
    Friend WithEvents tboInvoiceOriginalInvoiceNumberAddress As TextBox
    Friend WithEvents btnRangeInvoiceOriginalInvoiceNumber As Button
    Friend WithEvents tboInvoiceOriginalInvoiceNumber As TextBox
    Friend WithEvents lblInvoiceOriginalInvoiceNumber As Label
    Friend WithEvents tboSupplierIDAddress As TextBox
    Friend WithEvents btnRangeSupplierID As Button
    Friend WithEvents tboSupplierID As TextBox
    Friend WithEvents lblSupplierID As Label
    Friend WithEvents tboBuyerReference As TextBox
    Friend WithEvents lblBuyerReference As Label
    Friend WithEvents tboRecipientEmailAddress As TextBox
    Friend WithEvents lblRecipientEmailAddress As Label
    Friend WithEvents gboWorksheetName As GroupBox
    Friend WithEvents tboWorksheetName As TextBox
    Friend WithEvents gboTaxPercentages As GroupBox
    Friend WithEvents lblCountTaxPercentages As Label
    Friend WithEvents tboTaxPercent3 As TextBox
    Friend WithEvents lblTaxPercent3 As Label
    Friend WithEvents tboTaxPercent2 As TextBox
    Friend WithEvents lblTaxPercent2 As Label
    Friend WithEvents tboTaxPercent1 As TextBox
    Friend WithEvents lblTaxPercent1 As Label
    Friend WithEvents nudCountTaxPercentages As NumericUpDown
    Friend WithEvents gboTotalWorksheetValues As GroupBox
    Friend WithEvents lblInvoiceHeaderAddress2 As Label
    Friend WithEvents lblInvoiceHeaderValue2 As Label
    Friend WithEvents tboInvoiceTotalValueAddress As TextBox
    Friend WithEvents btnRangeInvoiceTotalValue As Button
    Friend WithEvents tboInvoiceTotalValue As TextBox
    Friend WithEvents lblInvoiceTotalValue As Label
    Friend WithEvents tboInvoiceTaxValueAddress As TextBox
    Friend WithEvents btnRangeInvoiceVatValue As Button
    Friend WithEvents tboInvoiceTaxValue As TextBox
    Friend WithEvents lblInvoiceTaxValue As Label
    Friend WithEvents tboInvoiceNetValueAddress As TextBox
    Friend WithEvents btnRangeInvoiceNetValue As Button
    Friend WithEvents tboInvoiceNetValue As TextBox
    Friend WithEvents lblInvoiceNetValue As Label
    Friend WithEvents gboDifferences As GroupBox
    Friend WithEvents tboDifferenceTotalValue As TextBox
    Friend WithEvents lblDifferenceTotalValue As Label
    Friend WithEvents tboDifferenceTaxValue As TextBox
    Friend WithEvents lblDifferenceTaxValue As Label
    Friend WithEvents tboDifferenceNetValue As TextBox
    Friend WithEvents lblDifferenceNetValue As Label
    Friend WithEvents gboCalculatedValuesInvoicePositions As GroupBox
    Friend WithEvents tboValue9 As TextBox
    Friend WithEvents lblValue9 As Label

    Friend WithEvents tboValue8 As TextBox
    Friend WithEvents lblValue8 As Label
    Friend WithEvents tboValue7 As TextBox
    Friend WithEvents lblValue7 As Label
    Friend WithEvents tboValue6 As TextBox
    Friend WithEvents lblValue6 As Label
    Friend WithEvents tboValue5 As TextBox
    Friend WithEvents lblValue5 As Label
    Friend WithEvents tboValue4 As TextBox
    Friend WithEvents lblValue4 As Label
    Friend WithEvents tboValue3 As TextBox
    Friend WithEvents lblValue3 As Label
    Friend WithEvents tboValue2 As TextBox
    Friend WithEvents lblValue2 As Label
    Friend WithEvents tboValue1 As TextBox
    Friend WithEvents lblValue1 As Label
    Friend WithEvents gboAssignmentsInvoicePositions As GroupBox
    Friend WithEvents lblCaptionColumn As Label
    Protected Friend WithEvents nudTaxPercentage As NumericUpDown
    Friend WithEvents nudTaxNumber As NumericUpDown
    Friend WithEvents lblTaxPercentage As Label
    Friend WithEvents nudPositionNumber As NumericUpDown
    Friend WithEvents lblTaxNumber As Label
    Friend WithEvents lblPositionNumber As Label
    Friend WithEvents tboCountColumns As TextBox
    Friend WithEvents lblCountColumns As Label
    Friend WithEvents nudPositionValue As NumericUpDown
    Friend WithEvents btnRangeFirstCellInvoicePosition As Button
    Friend WithEvents lblPositionValue As Label
    Friend WithEvents tboCountRowsPerPosition As TextBox
    Friend WithEvents nudUnitPrice As NumericUpDown
    Friend WithEvents lblCountRowsPerPosition As Label
    Friend WithEvents lblUnitPrice As Label
    Friend WithEvents tboInvoicePositionsCellArea As TextBox
    Friend WithEvents nudCount As NumericUpDown
    Friend WithEvents lblInvoicePositionsCellArea As Label
    Friend WithEvents lblProductDescription As Label
    Friend WithEvents nudProductNumber As NumericUpDown
    Friend WithEvents nudProductDescription As NumericUpDown
    Friend WithEvents lblProductNumber As Label
    Friend WithEvents ttCheckWorksheet As ToolTip
    Friend WithEvents cboInvoicePositionUnit As ComboBox
    Friend WithEvents tpDeliverTo As TabPage
    Friend WithEvents lblDeliverToAddress As Label
    Friend WithEvents lblDeliverToValue As Label
    Friend WithEvents tboDeliverToIDAddress As TextBox
    Friend WithEvents btnRangeDeliverToID As Button
    Friend WithEvents tboDeliverToID As TextBox
    Friend WithEvents lblDeliverToID As Label
    Friend WithEvents tboDeliverToCityAddress As TextBox
    Friend WithEvents btnRangeDeliverToCity As Button
    Friend WithEvents tboDeliverToCity As TextBox
    Friend WithEvents lblDeliverToCity As Label
    Friend WithEvents tboDeliverToPostalCodeAddress As TextBox
    Friend WithEvents btnRangeDeliverToPostalCode As Button
    Friend WithEvents tboDeliverToPostalCode As TextBox
    Friend WithEvents lblDeliverToPostalCode As Label
    Friend WithEvents tboDeliverToStreetAddress As TextBox
    Friend WithEvents btnRangeDeliverToStreet As Button
    Friend WithEvents tboDeliverToStreet As TextBox
    Friend WithEvents lblDeliverToStreet As Label
    Friend WithEvents tboDeliverToNameAddress As TextBox
    Friend WithEvents btnRangeDeliverToName As Button
    Friend WithEvents tboDeliverToCountryID As TextBox

    Friend WithEvents lblDeliverToCountryID As Label
    Friend WithEvents tboDeliverToName As TextBox
    Friend WithEvents lblDeliverToName As Label
    Friend WithEvents tboDeliverToAddressSupplementAddress As TextBox
    Friend WithEvents btnRangeDeliverToAddressSupplement As Button
    Friend WithEvents tboDeliverToAddressSupplement As TextBox
    Friend WithEvents lblDeliverToAddressSupplement As Label
    Friend WithEvents tboInvoiceRemarkAddress As TextBox
    Friend WithEvents btnRangeInvoiceRemark As Button
    Friend WithEvents tboInvoiceRemark As TextBox
    Friend WithEvents lblInvoiceRemark As Label
    Friend WithEvents nudDiscountPercent As NumericUpDown
    Friend WithEvents lblDiscountPercent As Label
    Friend WithEvents nudDiscountValue As NumericUpDown
    Friend WithEvents lblDiscountValue As Label
    Friend WithEvents nudListPrice As NumericUpDown
    Friend WithEvents lblListPrice As Label
    Friend WithEvents tpSurchargeDiscount As TabPage
    Friend WithEvents gboSurcharge1 As GroupBox
    Friend WithEvents lblSurcharge1TaxNumber As Label
    Friend WithEvents tboSurcharge1AmountAddress As TextBox
    Friend WithEvents btnRangeSurcharge1Amount As Button
    Friend WithEvents tboSurcharge1Amount As TextBox
    Friend WithEvents lblSurcharge1Amount As Label
    Friend WithEvents tboSurcharge1BasisAmountAddress As TextBox
    Friend WithEvents btnRangeSurcharge1BasisAmount As Button
    Friend WithEvents tboSurcharge1BasisAmount As TextBox
    Friend WithEvents lblSurcharge1BasisAmount As Label
    Friend WithEvents lblSurcharge1Address As Label
    Friend WithEvents lblSurcharge1Value As Label
    Friend WithEvents tboSurcharge1DescriptionAddress As TextBox
    Friend WithEvents btnRangeSurcharge1Description As Button
    Friend WithEvents tboSurcharge1Description As TextBox
    Friend WithEvents lblSurcharge1Description As Label
    Friend WithEvents gboDiscount2 As GroupBox
    Friend WithEvents cboDiscount2TaxNumber As ComboBox
    Friend WithEvents lblDiscount2TaxNumber As Label
    Friend WithEvents tboDiscount2AmountAddress As TextBox
    Friend WithEvents btnRangeDiscount2Amount As Button
    Friend WithEvents tboDiscount2Amount As TextBox
    Friend WithEvents lblDiscount2Amount As Label
    Friend WithEvents tboDiscount2BasisAmountAddress As TextBox
    Friend WithEvents btnRangeDiscount2BasisAmount As Button
    Friend WithEvents tboDiscount2BasisAmount As TextBox
    Friend WithEvents lblDiscount2BasisAmount As Label
    Friend WithEvents lblDiscount2Address As Label
    Friend WithEvents lblDiscount2Value As Label
    Friend WithEvents tboDiscount2DescriptionAddress As TextBox
    Friend WithEvents btnRangeDiscount2Description As Button
    Friend WithEvents tboDiscount2Description As TextBox
    Friend WithEvents lblDiscount2Description As Label
End Class
