''' <summary>
''' Holds one row of a weekly view: text fields naming a company, operative, site, shift and
''' contract, Decimal pay and charge rates, a start and end date, seven Boolean work flags, seven
''' Decimal day amounts with a total, a lock flag and a DaysCollection. Every property is a plain
''' get and set over a private field, with no validation or calculation, so each value is exactly
''' what the caller last assigned. Total is stored separately rather than derived from Mon through
''' Sun, so a caller that changes a day amount must also set Total to keep them consistent. The work
''' flags and the day amounts are likewise independent of each other.
''' </summary>
Public Class WeekViewObj
    ''' <summary>
    ''' String fields have no initializer, so their properties return Nothing until assigned;
    ''' callers that concatenate or compare them should allow for that.
    ''' </summary>
    Private company1 As String
    Private operative1 As String
    Private userName1 As String
    Private lastName1 As String
    Private role1 As String
    Private site1 As String
    Private shift1 As String
    Private shiftId1 As String
    ''' <summary>
    ''' ShiftHours is held as a String, not a number; nothing in this class parses it, so any
    ''' arithmetic on it needs a conversion by the caller.
    ''' </summary>
    Private shiftHours1 As String
    ''' <summary>
    ''' The Decimal rates default to 0 when never set, so an unfilled row reads as a zero rate
    ''' rather than as missing.
    ''' </summary>
    Private payRate1 As Decimal
    Private chargeRate1 As Decimal
    Private invoiceGrp1 As String
    Private contractType1 As String
    ''' <summary>
    ''' Both dates are value types defaulting to DateTime.MinValue if never assigned, and nothing
    ''' checks that EndDate falls on or after StartDate.
    ''' </summary>
    Private startDate1 As DateTime
    Private endDate1 As DateTime
    ''' <summary>
    ''' These two back WorkSat and WorkSun, while the Monday to Friday flags use underscore-named
    ''' fields declared beside their own properties further down; all seven default to False.
    ''' </summary>
    Private workSat1 As Boolean
    Private workSun1 As Boolean
    ''' <summary>
    ''' The explicit zero matches the Decimal default, so a new object starts with every day amount
    ''' and the total at zero.
    ''' </summary>
    Private mon1 As Decimal = 0
    Private tue1 As Decimal = 0
    Private wed1 As Decimal = 0
    Private thu1 As Decimal = 0
    Private fri1 As Decimal = 0
    Private sat1 As Decimal = 0
    Private sun1 As Decimal = 0
    ''' <summary>
    ''' total1 is never recomputed here; for example, setting Mon to 8 and Tue to 8 on a new object
    ''' still leaves Total at 0 until it is assigned, for instance to 16.
    ''' </summary>
    Private total1 As Decimal = 0
    Private contractId1 As String
    Private operativeId1 As String
    Private parentContract1 As String
    Private estimatedValue1 As Decimal
    ''' <summary>
    ''' payPlan1 defaults to 0, and the PayPlan setter accepts any Integer without a range check.
    ''' </summary>
    Private payPlan1 As Integer
    Public Property Company() As String
        Get
            Return company1
        End Get
        Set(ByVal value As String)
            company1 = value
        End Set
    End Property
    Public Property Operative() As String
        Get
            Return operative1
        End Get
        Set(ByVal value As String)
            operative1 = value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return userName1
        End Get
        Set(ByVal value As String)
            userName1 = value
        End Set
    End Property
    Public Property LastName() As String
        Get
            Return lastName1
        End Get
        Set(ByVal value As String)
            lastName1 = value
        End Set
    End Property
    Public Property Role() As String
        Get
            Return role1
        End Get
        Set(ByVal value As String)
            role1 = value
        End Set
    End Property
    Public Property Site() As String
        Get
            Return site1
        End Get
        Set(ByVal value As String)
            site1 = value
        End Set
    End Property
    Public Property Shift() As String
        Get
            Return shift1
        End Get
        Set(ByVal value As String)
            shift1 = value
        End Set
    End Property
    Public Property ShiftId() As String
        Get
            Return shiftId1
        End Get
        Set(ByVal value As String)
            shiftId1 = value
        End Set
    End Property
    Public Property ShiftHours() As String
        Get
            Return shiftHours1
        End Get
        Set(ByVal value As String)
            shiftHours1 = value
        End Set
    End Property
    Public Property ContractType() As String
        Get
            Return contractType1
        End Get
        Set(ByVal value As String)
            contractType1 = value
        End Set
    End Property
    Public Property PayRate() As Decimal
        Get
            Return payRate1
        End Get
        Set(ByVal value As Decimal)
            payRate1 = value
        End Set
    End Property
    Public Property ChargeRate() As Decimal
        Get
            Return chargeRate1
        End Get
        Set(ByVal value As Decimal)
            chargeRate1 = value
        End Set
    End Property
    Public Property InvoiceGrp() As String
        Get
            Return invoiceGrp1
        End Get
        Set(ByVal value As String)
            invoiceGrp1 = value
        End Set
    End Property
    ''' <summary>
    ''' Declared next to its property, unlike the suffixed fields at the top; a new object starts
    ''' with WorkMon False.
    ''' </summary>
    Private _WorkMon As Boolean
    Public Property WorkMon() As Boolean
        Get
            Return _WorkMon
        End Get
        Set(ByVal value As Boolean)
            _WorkMon = value
        End Set
    End Property

    Private _WorkTue As Boolean
    Public Property WorkTue() As Boolean
        Get
            Return _WorkTue
        End Get
        Set(ByVal value As Boolean)
            _WorkTue = value
        End Set
    End Property


    Private _WorkWed As Boolean
    Public Property WorkWed() As Boolean
        Get
            Return _WorkWed
        End Get
        Set(ByVal value As Boolean)
            _WorkWed = value
        End Set
    End Property

    Private _WorkThu As Boolean
    Public Property WorkThu() As Boolean
        Get
            Return _WorkThu
        End Get
        Set(ByVal value As Boolean)
            _WorkThu = value
        End Set
    End Property

    Private _WorkFri As Boolean
    Public Property WorkFri() As Boolean
        Get
            Return _WorkFri
        End Get
        Set(ByVal value As Boolean)
            _WorkFri = value
        End Set
    End Property
    Public Property WorkSat() As Boolean
        Get
            Return workSat1
        End Get
        Set(ByVal value As Boolean)
            workSat1 = value
        End Set
    End Property
    Public Property WorkSun() As Boolean
        Get
            Return workSun1
        End Get
        Set(ByVal value As Boolean)
            workSun1 = value
        End Set
    End Property
    Public Property Mon() As Decimal
        Get
            Return mon1
        End Get
        Set(ByVal value As Decimal)
            mon1 = value
        End Set
    End Property
    Public Property Tue() As Decimal
        Get
            Return tue1
        End Get
        Set(ByVal value As Decimal)
            tue1 = value
        End Set
    End Property
    Public Property Wed() As Decimal
        Get
            Return wed1
        End Get
        Set(ByVal value As Decimal)
            wed1 = value
        End Set
    End Property
    Public Property Thu() As Decimal
        Get
            Return thu1
        End Get
        Set(ByVal value As Decimal)
            thu1 = value
        End Set
    End Property
    Public Property Fri() As Decimal
        Get
            Return fri1
        End Get
        Set(ByVal value As Decimal)
            fri1 = value
        End Set
    End Property
    Public Property Sat() As Decimal
        Get
            Return sat1
        End Get
        Set(ByVal value As Decimal)
            sat1 = value
        End Set
    End Property
    Public Property Sun() As Decimal
        Get
            Return sun1
        End Get
        Set(ByVal value As Decimal)
            sun1 = value
        End Set
    End Property
    ''' <summary>
    ''' Returns only the stored value, so it can disagree with the sum of Mon through Sun if the
    ''' caller has not kept them aligned.
    ''' </summary>
    Public Property Total() As Decimal
        Get
            Return total1
        End Get
        Set(ByVal value As Decimal)
            total1 = value
        End Set
    End Property
    Public Property ContractId() As String
        Get
            Return contractId1
        End Get
        Set(ByVal value As String)
            contractId1 = value
        End Set
    End Property
    Public Property ParentContract() As String
        Get
            Return parentContract1
        End Get
        Set(ByVal value As String)
            parentContract1 = value
        End Set
    End Property
    Public Property OperativeId() As String
        Get
            Return operativeId1
        End Get
        Set(ByVal value As String)
            operativeId1 = value
        End Set
    End Property
    ''' <summary>
    ''' No time-of-day trimming is done, so any time component the caller supplies is kept as given.
    ''' </summary>
    Public Property StartDate() As DateTime
        Get
            Return startDate1
        End Get
        Set(ByVal value As DateTime)
            startDate1 = value
        End Set
    End Property
    Public Property EndDate() As DateTime
        Get
            Return endDate1
        End Get
        Set(ByVal value As DateTime)
            endDate1 = value
        End Set
    End Property
    Public Property EstimatedValue() As Decimal
        Get
            Return estimatedValue1
        End Get
        Set(ByVal value As Decimal)
            estimatedValue1 = value
        End Set
    End Property
    Public Property PayPlan() As Integer
        Get
            Return payPlan1
        End Get
        Set(ByVal value As Integer)
            payPlan1 = value
        End Set
    End Property
    ''' <summary>
    ''' IsLocked is only a stored flag; no setter in this class checks it, so every property can
    ''' still be changed while it is True, and any locking has to be enforced by the callers.
    ''' </summary>
    Private _IsLocked As Boolean
    Public Property IsLocked() As Boolean
        Get
            Return _IsLocked
        End Get
        Set(ByVal value As Boolean)
            _IsLocked = value
        End Set
    End Property
    ''' <summary>
    ''' Created when the object is constructed, so a fresh instance exposes a Days value rather than
    ''' Nothing without the caller having to assign one first.
    ''' </summary>
    Private days1 As DaysCollection = New DaysCollection

    ''' <summary>
    ''' The getter returns the field itself rather than a copy, and the setter accepts any value,
    ''' including Nothing, which replaces the collection created at construction.
    ''' </summary>
    Public Property Days() As DaysCollection
        Get
            Return days1
        End Get
        Set(ByVal value As DaysCollection)
            days1 = value
        End Set
    End Property
End Class
