Partial Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblRecipientCountryID As Label
    Friend WithEvents tboRecipientName As TextBox
    Friend WithEvents lblFirstCellRecipient As Label
    Friend WithEvents tboInvoicePaymentReferenceAddress As TextBox
    Friend WithEvents btnRangeInvoicePaymentReference As Button
    Friend WithEvents tboInvoicePaymentReference As TextBox
    Friend WithEvents lbInvoicePaymentReference As Label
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
End Class
