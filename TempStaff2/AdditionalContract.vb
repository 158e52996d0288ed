''' <summary>
''' Holds the details of one additional contract: its ids, shift text and hours, charge and pay
''' rates, rate id, site name and purchase reference. Every property reads or writes its own backing
''' field directly, with no checks or conversions. Shift starts as an empty string and both rates
''' start at zero. The other string fields, except the contract id, start as Nothing until a caller
''' sets them.
''' </summary>
Public Class AdditionalContract

    ''' <summary>
    ''' Each new instance takes its id from the factory's GetStringKey when it is constructed, so a
    ''' caller only sets ContractId to replace that generated key.
    ''' </summary>
    Private contractId1 As String = RSObjectModel.Application.Factory.GetStringKey
    Private shift1 As String = ""
    Private shiftId1 As String
    ''' <summary>
    ''' Shift hours are kept as text rather than a number, so any caller that does arithmetic with
    ''' them must parse the string first.
    ''' </summary>
    Private shiftHours1 As String
    ''' <summary>
    ''' Both rates are Decimal to avoid rounding drift in money amounts, and they read as zero
    ''' rather than Nothing until assigned.
    ''' </summary>
    Private chargeRate1 As Decimal = 0
    Private payRate1 As Decimal = 0
    Private rateId1 As String
    Public Property ContractId() As String
        Get
            Return contractId1
        End Get
        Set(ByVal Value As String)
            contractId1 = Value
        End Set
    End Property
    Public Property Shift() As String
        Get
            Return shift1
        End Get
        Set(value As String)
            shift1 = value
        End Set
    End Property
    Public Property ShiftId() As String
        Get
            Return shiftId1
        End Get
        Set(value As String)
            shiftId1 = value
        End Set
    End Property
    Public Property ShiftHours() As String
        Get
            Return shiftHours1
        End Get
        Set(value As String)
            shiftHours1 = value
        End Set
    End Property
    Public Property ChargeRate() As Decimal
        Get
            Return chargeRate1
        End Get
        Set(value As Decimal)
            chargeRate1 = value
        End Set
    End Property
    Public Property PayRate() As Decimal
        Get
            Return payRate1
        End Get
        Set(value As Decimal)
            payRate1 = value
        End Set
    End Property
    Public Property RateId As String
        Get
            Return rateId1
        End Get
        Set(value As String)
            rateId1 = value
        End Set
    End Property

    Private _SiteName As String
    Public Property SiteName As String
        Get
            Return _SiteName
        End Get
        Set(value As String)
            _SiteName = value
        End Set
    End Property

    Private _PurchaseRef As String
    Public Property PurchaseRef As String
        Get
            Return _PurchaseRef
        End Get
        Set(value As String)
            _PurchaseRef = value
        End Set
    End Property

End Class
