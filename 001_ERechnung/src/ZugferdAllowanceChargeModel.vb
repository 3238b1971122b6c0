''' <summary>
''' Holds one surcharge or discount line for an invoice, with IsSurcharge telling the two apart,
''' plus an Index and a Reason. Each amount is kept twice, once as a Decimal and once as a separate
''' string. The class never converts one form into the other, so whoever fills it must keep both in
''' step. TaxPercent is nullable, so a missing rate stays distinct from a rate of 0. The class has
''' no logic of its own; each property only stores and returns its field.
''' </summary>
Public Class ZugferdAllowanceChargeModel
    Private _IsSurcharge As Boolean
    Private _Index As Integer
    Private _Reason As String
    Private _BasisAmount As Decimal
    Private _BasisAmountAsString As String
    Private _Amount As Decimal
    Private _AmountAsString As String
    Private _TaxPercent As Nullable(Of Decimal)
    Private _TaxPercentAsString As String
    Private _CategoryCodeTax As String

    Property IsSurcharge As Boolean
        Set(value As Boolean)
            _IsSurcharge = value
        End Set
        Get
            Return _IsSurcharge
        End Get
    End Property

    Property Index As Integer
        Set(value As Integer)
            _Index = value
        End Set
        Get
            Return _Index
        End Get
    End Property

    Property Reason As String
        Set(value As String)
            _Reason = value
        End Set
        Get
            Return _Reason
        End Get
    End Property

    Property BasisAmount As Decimal
        Set(value As Decimal)
            _BasisAmount = value
        End Set
        Get
            Return _BasisAmount
        End Get
    End Property

    Property BasisAmountAsString As String
        Set(value As String)
            _BasisAmountAsString = value
        End Set
        Get
            Return _BasisAmountAsString
        End Get
    End Property

    Property Amount As Decimal
        Set(value As Decimal)
            _Amount = value
        End Set
        Get
            Return _Amount
        End Get
    End Property

    Property AmountAsString As String
        Set(value As String)
            _AmountAsString = value
        End Set
        Get
            Return _AmountAsString
        End Get
    End Property

    Property TaxPercent As Nullable(Of Decimal)
        Set(value As Nullable(Of Decimal))
            _TaxPercent = value
        End Set
        Get
            Return _TaxPercent
        End Get
    End Property

    Property TaxPercentAsString As String
        Set(value As String)
            _TaxPercentAsString = value
        End Set
        Get
            Return _TaxPercentAsString
        End Get
    End Property

    Property CategoryCodeTax As String
        Set(value As String)
            _CategoryCodeTax = value
        End Set
        Get
            Return _CategoryCodeTax
        End Get
    End Property

End Class
