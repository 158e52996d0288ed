''' <summary>
''' Holds one dated instance of a rate: the shared rate id, its own instance id, shift, name, pay
''' plan, pay and charge rates, role, and the start and end of the period it covers. Each property
''' reads or writes its backing field directly. Nothing here makes sure the end comes after the
''' start, or that the charge rate is greater than the pay rate. Unset dates keep the default value
''' of Date, and unset rates read as zero.
''' </summary>
Public Class RateInstance
    Private rateId1 As String 'unique id for entire rate
    Private rateinstanceId1 As String 'unique id for rate instance
    Private shiftId1 As String
    Private rateName1 As String
    Private payPlan1 As Integer
    Private payRate1 As Decimal
    Private chargeRate1 As Decimal
    Private role1 As String
    Private starting As DateTime
    ''' <summary>
    ''' Date is Visual Basic's keyword for DateTime, so the start and end fields share one type even
    ''' though they are declared differently.
    ''' </summary>
    Private ending As Date
    Public Property RateId() As String
        Get
            Return rateId1
        End Get
        Set(ByVal Value As String)
            rateId1 = Value
        End Set
    End Property

    Public Property RateInstanceId() As String
        Get
            Return rateinstanceId1
        End Get
        Set(ByVal Value As String)
            rateinstanceId1 = Value
        End Set

    End Property
    Public Property ShiftId() As String
        Get
            Return shiftId1
        End Get
        Set(ByVal Value As String)
            shiftId1 = Value
        End Set
    End Property

    Public Property RateName() As String
        Get
            Return rateName1
        End Get
        Set(ByVal Value As String)
            rateName1 = Value
        End Set
    End Property
    Public Property PayPlan() As Integer
        Get
            Return payPlan1
        End Get
        Set(ByVal Value As Integer)
            payPlan1 = Value
        End Set
    End Property

    Public Property PayRate() As Decimal
        Get
            Return payRate1
        End Get
        Set(ByVal Value As Decimal)
            payRate1 = Value
        End Set
    End Property
    Public Property ChargeRate() As Decimal
        Get
            Return chargeRate1
        End Get
        Set(ByVal Value As Decimal)
            chargeRate1 = Value
        End Set
    End Property
    Public Property Role() As String
        Get
            Return role1
        End Get
        Set(ByVal Value As String)
            role1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Both dates keep their full time part, so any caller comparing periods must decide whether to
    ''' use only the date part.
    ''' </summary>
    Public Property StartDate() As DateTime
        Get
            Return starting
        End Get
        Set(ByVal Value As DateTime)
            starting = Value
        End Set
    End Property
    Public Property EndDate() As DateTime
        Get
            Return ending
        End Get
        Set(ByVal Value As DateTime)
            ending = Value
        End Set
    End Property
End Class
