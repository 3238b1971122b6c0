' Declares part of a Windows Forms dialog: the controls for one discount group and one surcharge
' group, plus fixed strings and the form's working state. Each group has the same layout: a
' tax-number combo box, and for amount, basis amount and description a value text box, an address
' text box, a range button and a label. The private fields hold invoice header, allowance/charge
' and position data, range values, layout heights and tax percentages for the class's other
' members to share.
Imports E_Rechnung.Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach automatically whenever a control is
    ''' assigned to one of these fields.
    ''' </summary>
    Friend WithEvents gboDiscount1 As GroupBox
    Friend WithEvents cboDiscount1TaxNumber As ComboBox
    Friend WithEvents lblDiscount1TaxNumber As Label
    Friend WithEvents tboDiscount1AmountAddress As TextBox
    Friend WithEvents btnRangeDiscount1Amount As Button
    Friend WithEvents tboDiscount1Amount As TextBox
    Friend WithEvents lblDiscount1Amount As Label
    Friend WithEvents tboDiscount1BasisAmountAddress As TextBox
    Friend WithEvents btnRangeDiscount1BasisAmount As Button
    Friend WithEvents tboDiscount1BasisAmount As TextBox
    Friend WithEvents lblDiscount1BasisAmount As Label
    Friend WithEvents lblDiscount1Address As Label
    Friend WithEvents lblDiscount1Value As Label
    Friend WithEvents tboDiscount1DescriptionAddress As TextBox
    Friend WithEvents btnRangeDiscount1Description As Button
    Friend WithEvents tboDiscount1Description As TextBox
    Friend WithEvents lblDiscount1Description As Label
    Friend WithEvents gboSurcharge2 As GroupBox
    Friend WithEvents cboSurcharge2TaxNumber As ComboBox
    Friend WithEvents lblSurcharge2TaxNumber As Label
    Friend WithEvents tboSurcharge2AmountAddress As TextBox
    Friend WithEvents btnRangeSurcharge2Amount As Button
    Friend WithEvents tboSurcharge2Amount As TextBox
    Friend WithEvents lblSurcharge2Amount As Label
    Friend WithEvents tboSurcharge2BasisAmountAddress As TextBox
    Friend WithEvents btnRangeSurcharge2BasisAmount As Button
    Friend WithEvents tboSurcharge2BasisAmount As TextBox
    Friend WithEvents lblSurcharge2BasisAmount As Label
    Friend WithEvents lblSurcharge2Address As Label
    Friend WithEvents lblSurcharge2Value As Label
    Friend WithEvents tboSurcharge2DescriptionAddress As TextBox
    Friend WithEvents btnRangeSurcharge2Description As Button
    Friend WithEvents tboSurcharge2Description As TextBox
    Friend WithEvents lblSurcharge2Description As Label
    Friend WithEvents cboSurcharge1TaxNumber As ComboBox

    Private Const _cNettobetrag As String = "Nettobetrag"
    Private Const _cBruttobetrag As String = "Bruttobetrag"
    ''' <summary>
    ''' Standard .NET format strings: "c" formats as currency in the current culture, and "p0"
    ''' multiplies by 100 and shows no decimals, so 0.19 becomes roughly "19 %".
    ''' </summary>
    Private Const _cFormatCurrency As String = "c"
    Private Const _cFormatPercent As String = "p0"
    Private Const _cMwstSatz As String = "MwSt_Satz"
    Private Const _cXRechnung As String = "XRechnung"
    Private Const _cGutschrift As String = "Gutschrift"
    Private Const _cLastschrift As String = "Lastschrift"
    ''' <summary>
    ''' Declared as a Char literal rather than a String, so it can be passed directly where a single
    ''' separator character is expected.
    ''' </summary>
    Private Const _cDelimiterSemicolon As Char = ";"c
    Private Const _cCountryIdGermany As String = "DE"

    ''' <summary>
    ''' Set until the form's Load clears it, so change events raised while the designer code runs do
    ''' nothing.
    ''' </summary>
    Private _StillInitializing As Boolean = True
    Private _ApplicationName As String
    Private _RangeValues As List(Of RangeValueModel)
    Private _PaymentType As EnPaymentType
    Private _DocumentType As enDocumentType
    Private _DocumentFormat As enDocumentFormat
    ''' <summary>
    ''' The height bounds use different types, Integer for the maximum and Double for the minimum,
    ''' so any arithmetic that mixes them converts between the two.
    ''' </summary>
    Private _MaxHeightGroupBoxCalculatedValues As Integer
    Private _MinHeightGroupBoxCalculatedValues As Double
    Private _Directory As String
    Private _FilenamePattern As String
    Private _InvoiceHeaderData As ZugferdInvoiceHeaderDataModel
    Private _AllowanceChargeData As List(Of ZugferdAllowanceChargeModel)
    Private _InvoicePositionsData As List(Of ZugferdInvoicePositionDataModel)
    ''' <summary>
    ''' Typed as Object, so any use of its members needs a cast or late binding.
    ''' </summary>
    Private _ValuesControlWorksheet As Object
    Private _CurrentTaxPercentages As List(Of String)

End Class
