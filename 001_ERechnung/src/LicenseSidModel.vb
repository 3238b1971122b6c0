''' <summary>
''' Plain holder for licence data with no validation. Unset dates stay DateTime.MinValue and unset
''' strings stay Nothing.
''' </summary>
Public Class LicenseSidModel
    ''' <summary>
    ''' Each private field backs exactly one property below, and every setter stores its value
    ''' unchanged, so a getter returns the last value assigned.
    ''' </summary>
    Private _Sid As String
    Private _ValidTo As DateTime
    Private _CustomerName As String
    Private _City As String
    Private _Version As String

    ''' <summary>
    ''' Raw Integer with no range check here.
    ''' </summary>
    Private _EditionType As Integer
    ''' <summary>
    ''' Kept apart from _ValidTo; setting either date never changes the other.
    ''' </summary>
    Private _EditionValidTo As DateTime

    ''' <summary>
    ''' Declared without an access modifier, so in Visual Basic this and the other properties are
    ''' Public.
    ''' </summary>
    Property Sid As String
        Get
            Return _Sid
        End Get
        Set(value As String)
            _Sid = value
        End Set
    End Property

    Property ValidTo As DateTime
        Get
            Return _ValidTo
        End Get
        Set(value As DateTime)
            ' The DateTime's Kind is kept as supplied; no conversion to UTC or local time happens
            ' here.
            _ValidTo = value
        End Set
    End Property

    Property CustomerName As String
        Get
            Return _CustomerName
        End Get
        Set(value As String)
            _CustomerName = value
        End Set
    End Property

    Property City As String
        Get
            Return _City
        End Get
        Set(value As String)
            _City = value
        End Set
    End Property

    Property Version As String
        Get
            Return _Version
        End Get
        Set(value As String)
            _Version = value
        End Set
    End Property

    ''' <summary>
    ''' Reads 0 until a value is assigned.
    ''' </summary>
    Property EditionType As Integer
        Get
            Return _EditionType
        End Get
        Set(value As Integer)
            _EditionType = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here requires this date to fall before or after ValidTo.
    ''' </summary>
    Property EditionValidTo As DateTime
        Get
            Return _EditionValidTo
        End Get
        Set(value As DateTime)
            _EditionValidTo = value
        End Set
    End Property

End Class
