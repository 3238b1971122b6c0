''' <summary>
''' Groups the enumerations used across the code. enZugferdDocumentType starts at 0 while the others
''' start at 1, so an unset Integer in CreateEInvoice.InvoiceType reads as Invoice.
''' </summary>
Public Class Enums
    Public Enum EnPaymentType
        Transfer = 1
        DirectDebit = 2
    End Enum
    Public Enum enDocumentFormat
        Zugferd = 1
        XRechnung = 2
    End Enum

    Public Enum enDocumentType
        Invoice = 1
        CreditorNote = 2
    End Enum
    Public Enum enLicenseState
        Demo = 1
        Valid = 2
        NotValid = 3
    End Enum
    ' range types
    Public Enum enRangeType
        Recipient = 1
        InvoiceHeader = 2
        InvoicePosition = 3
        DeliverTo = 4
        SurchargeDiscount = 5
    End Enum

    Public Enum enZugferdDocumentType
        Invoice = 0
        Credit = 1
    End Enum

End Class
