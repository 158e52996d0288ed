''' <summary>
''' Holds the data and display state for one item of a client view: a job on a given day for a
''' contract, with skills, shift, operative, site and pay details plus tile colours, size, group and
''' selection. The constructor fixes the day, contract and primary skill and clears the selection
''' and large-tile state; everything else is filled in afterwards through properties. Apart from
''' TileIndex, the properties store and return values unchanged, with no checks or change
''' notifications.
''' </summary>
Public Class ClientViewItem
    ''' <summary>
    ''' Set only by the constructor; DayDate exposes it read-only, so an item cannot be moved to
    ''' another day after creation.
    ''' </summary>
    Private dayDate1 As Date
    ''' <summary>
    ''' Kept as Integer although TileIndex reads and writes it as a string; it is 0 until set, so
    ''' TileIndex reads "0" on a new item.
    ''' </summary>
    Private tileIndex1 As Integer
    Private contractId1 As String
    Private primarySkill1 As String
    Private keySkill01 As String
    Private keySkill02 As String
    ''' <summary>
    ''' This and the other String fields without constructor values read as Nothing, not an empty
    ''' string, until assigned.
    ''' </summary>
    Private description1 As String
    Private shift1 As String
    Private tempsRequired1 As Integer
    Private status1 As String
    Private operativeName1 As String
    Private operativeId1 As String
    Private startDate1 As Date
    Private endDate1 As Date
    Private comment1 As String

    Private companyId1 As String
    Private clientId1 As String
    Private companyName1 As String
    Private requestedBy1 As String
    Private notes1 As String
    Private siteName1 As String
    Private shiftHours1 As String

    ''' <summary>
    ''' Colour fields hold the default value of their structure type until assigned.
    ''' </summary>
    Private backColor1 As Color
    Private selectedBackColor1 As Color
    Private borderColor1 As Color
    Private foreColor1 As Color
    Private isSelected1 As Boolean
    Private tileType1 As String
    Private IsLargeTile1 As Boolean = False
    Private tileGroupName1 As String
    Private operativeMobile1 As String
    Private payRate1 As Decimal
    Private customerOrderNumber1 As String
    Private availabilityId1 As String
    Private contractPerDay1 As Boolean
    Private allocatedTo1 As Integer
    ''' <summary>
    ''' PrimarySkill is assigned through its property while the day and contract go straight to
    ''' fields; both routes end in a field. Postcode is set to an empty string so it starts as text
    ''' rather than Nothing, even though the property itself is typed Object.
    ''' </summary>
    Public Sub New(ByVal dt As Date, ByVal contId As String, ByVal job As String)
        Me.dayDate1 = dt
        contractId1 = contId
        PrimarySkill = job
        IsLargeTile1 = False
        isSelected1 = False
        Postcode = ""
    End Sub
    Public ReadOnly Property DayDate As Date
        Get
            Return dayDate1
        End Get
    End Property
    Public Property IsSelected As Boolean
        Get
            Return isSelected1
        End Get
        Set(ByVal value As Boolean)
            isSelected1 = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the integer index as text. Reading converts with CType, so 7 reads as "7". Writing
    ''' parses the string as a number: "7" stores 7, "2.5" rounds to even and stores 2, and text
    ''' that is not numeric throws InvalidCastException.
    ''' </summary>
    Public Property TileIndex As String
        Get
            Return CType(tileIndex1, String)
        End Get
        Set(ByVal value As String)
            tileIndex1 = CType(value, Integer)
        End Set
    End Property
    ''' <summary>
    ''' The setter can replace the contract id given to the constructor, whereas DayDate cannot
    ''' change.
    ''' </summary>
    Public Property ContractId As String
        Get
            Return contractId1
        End Get
        Set(ByVal value As String)
            contractId1 = value
        End Set
    End Property
    Public Property ClientId As String
        Get
            Return clientId1
        End Get
        Set(ByVal value As String)
            clientId1 = value
        End Set
    End Property
    Public Property PrimarySkill As String
        Get
            Return primarySkill1
        End Get
        Set(ByVal value As String)
            primarySkill1 = value
        End Set
    End Property
    Public Property KeySkill1 As String
        Get
            Return keySkill01
        End Get
        Set(ByVal value As String)
            keySkill01 = value
        End Set
    End Property
    Public Property KeySkill2 As String
        Get
            Return keySkill02
        End Get
        Set(ByVal value As String)
            keySkill02 = value
        End Set
    End Property
    Public Property Shift As String
        Get
            Return shift1
        End Get
        Set(ByVal value As String)
            shift1 = value
        End Set
    End Property
    Public Property ShiftHours As String
        Get
            Return shiftHours1
        End Get
        Set(ByVal value As String)
            shiftHours1 = value
        End Set
    End Property
    ''' <summary>
    ''' Decimal keeps pay amounts exact in base ten; the rate is 0 until set.
    ''' </summary>
    Public Property PayRate As Decimal
        Get
            Return payRate1
        End Get
        Set(ByVal value As Decimal)
            payRate1 = value
        End Set
    End Property
    Public Property CustomerOrderNo As String
        Get
            Return customerOrderNumber1
        End Get
        Set(ByVal value As String)
            customerOrderNumber1 = value
        End Set
    End Property
    ''' <summary>
    ''' Integer count, 0 on a new item; negative values are not rejected.
    ''' </summary>
    Public Property TempsRequired As Integer
        Get
            Return tempsRequired1
        End Get
        Set(ByVal value As Integer)
            tempsRequired1 = value
        End Set
    End Property
    Public Property Status As String
        Get
            Return status1
        End Get
        Set(ByVal value As String)
            status1 = value
        End Set
    End Property
    Public Property OperativeName As String
        Get
            Return operativeName1
        End Get
        Set(ByVal value As String)
            operativeName1 = value
        End Set
    End Property
    Public Property OperativeId As String
        Get
            Return operativeId1
        End Get
        Set(ByVal value As String)
            operativeId1 = value
        End Set
    End Property
    ''' <summary>
    ''' StartDate and EndDate are independent; setting one never adjusts the other, and both read
    ''' Date.MinValue until assigned.
    ''' </summary>
    Public Property StartDate As Date
        Get
            Return startDate1
        End Get
        Set(ByVal value As Date)
            startDate1 = value
        End Set
    End Property
    Public Property EndDate As Date
        Get
            Return endDate1
        End Get
        Set(ByVal value As Date)
            endDate1 = value
        End Set
    End Property
    Public Property Comment As String
        Get
            Return comment1
        End Get
        Set(ByVal value As String)
            comment1 = value
        End Set
    End Property
    Public Property CompanyId As String
        Get
            Return companyId1
        End Get
        Set(ByVal value As String)
            companyId1 = value
        End Set
    End Property
    Public Property CompanyName As String
        Get
            Return companyName1
        End Get
        Set(ByVal value As String)
            companyName1 = value
        End Set
    End Property
    Public Property BackColor As Color
        Get
            Return backColor1
        End Get
        Set(ByVal value As Color)
            backColor1 = value
        End Set
    End Property
    ''' <summary>
    ''' Stored alongside BackColor; no property here returns one or the other based on IsSelected.
    ''' </summary>
    Public Property SelectedBackColor As Color
        Get
            Return selectedBackColor1
        End Get
        Set(ByVal value As Color)
            selectedBackColor1 = value
        End Set
    End Property
    Public Property BorderColor As Color
        Get
            Return borderColor1
        End Get
        Set(ByVal value As Color)
            borderColor1 = value
        End Set
    End Property
    Public Property ForeColor As Color
        Get
            Return foreColor1
        End Get
        Set(ByVal value As Color)
            foreColor1 = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by IsLargeTile1, which starts False both from its initialiser and again in the
    ''' constructor.
    ''' </summary>
    Public Property IsLargeTile As Boolean
        Get
            Return IsLargeTile1
        End Get
        Set(ByVal value As Boolean)
            IsLargeTile1 = value
        End Set
    End Property
    Public Property TileGroupName As String
        Get
            Return tileGroupName1
        End Get
        Set(ByVal value As String)
            tileGroupName1 = value
        End Set
    End Property
    Public Property OperativeMobile As String
        Get
            Return operativeMobile1
        End Get
        Set(ByVal value As String)
            operativeMobile1 = value
        End Set
    End Property


    ''' <summary>
    ''' The seven day flags are auto-implemented, start False and are not touched by the
    ''' constructor; each is independent of DayDate's weekday.
    ''' </summary>
    Public Property WorkSat As Boolean
    Public Property WorkMon As Boolean
    Public Property WorkTue As Boolean
    Public Property WorkWed As Boolean
    Public Property WorkThu As Boolean
    Public Property WorkFri As Boolean
    Public Property WorkSun As Boolean

    Public Property SiteName As String
        Get
            Return siteName1
        End Get
        Set(ByVal value As String)
            siteName1 = value
        End Set
    End Property
    Public Property RequestedBy As String
        Get
            Return requestedBy1
        End Get
        Set(ByVal value As String)
            requestedBy1 = value
        End Set
    End Property
    Public Property Notes As String
        Get
            Return notes1
        End Get
        Set(ByVal value As String)
            notes1 = value
        End Set
    End Property

    Public Property AvailabilityId As String
        Get
            Return availabilityId1
        End Get
        Set(ByVal value As String)
            availabilityId1 = value
        End Set
    End Property
    ''' <summary>
    ''' TileType is free text; no values are defined or checked here.
    ''' </summary>
    Public Property TileType As String
        Get
            Return tileType1
        End Get
        Set(ByVal value As String)
            tileType1 = value
        End Set
    End Property
    ''' <summary>
    ''' Plain flag; nothing in this class reads it to change how dates or pay are handled.
    ''' </summary>
    Public Property ContractPerDay As Boolean
        Get
            Return contractPerDay1
        End Get
        Set(ByVal value As Boolean)
            contractPerDay1 = value
        End Set
    End Property
    ''' <summary>
    ''' Accepts any Integer without a range check.
    ''' </summary>
    Public Property AllocatedTo As Integer
        Get
            Return allocatedTo1
        End Get
        Set(ByVal value As Integer)
            allocatedTo1 = value
        End Set
    End Property
    ''' <summary>
    ''' Has no As clause, so the property is typed Object; the constructor puts an empty string in
    ''' it, but any object may be stored later, and readers must convert it back to text.
    ''' </summary>
    Public Property Postcode
End Class
