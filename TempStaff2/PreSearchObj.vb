' Holds the criteria for one candidate search as plain in-memory state, where each property reads
' or writes one private field with no checks. Clear, which the constructor also runs, resets every
' field to its default, so one instance can be reused for a fresh search.
Imports AutomationObjectModel
Imports RSDatasave2
Imports RSFunctions2

Public Class PreSearchObj

    Private date1 As Date
    Private jobTitle1 As String
    Private sector01 As String
    Private sector02 As String
    Private sector03 As String
    Private primarySkill1 As String
    Private keySkill01 As String
    Private keySkill02 As String
    Private postCode1 As String
    Private radius1 As String
    Private status1 As String
    Private available1 As Boolean
    Private availUnknown1 As Boolean

    ''' <summary>
    ''' Running Clear here gives a new object the same defaults as a reset one, so its strings start
    ''' empty rather than Nothing and its date is not Date.MinValue.
    ''' </summary>
    Public Sub New()
        Clear()
    End Sub


    ''' <summary>
    ''' Sets the date to Date.Today at the moment of the call, with a midnight time. Status becomes
    ''' "Fully Compliant", Radius becomes the text "30", both availability flags become False, and
    ''' every other string becomes empty.
    ''' </summary>
    Public Sub Clear()
        date1 = Date.Today
        status1 = "Fully Compliant"
        radius1 = "30"
        available1 = False
        availUnknown1 = False
        jobTitle1 = ""
        sector01 = ""
        sector02 = ""
        sector03 = ""
        primarySkill1 = ""
        keySkill01 = ""
        keySkill02 = ""
        postCode1 = ""
    End Sub


    ''' <summary>
    ''' The setter stores the value as given, including any time part, and only Clear trims it to
    ''' today's date.
    ''' </summary>
    Public Property AssignmentDate() As Date
        Get
            Return date1
        End Get
        Set(value As Date)
            date1 = value
        End Set
    End Property


    Public Property JobTitle() As String
        Get
            Return jobTitle1
        End Get
        Set(ByVal value As String)
            jobTitle1 = value
        End Set
    End Property


    Public Property Sector1() As String
        Get
            Return sector01
        End Get
        Set(ByVal value As String)
            sector01 = value
        End Set
    End Property


    Public Property Sector2() As String
        Get
            Return sector02
        End Get
        Set(ByVal value As String)
            sector02 = value
        End Set
    End Property


    Public Property Sector3() As String
        Get
            Return sector03
        End Get
        Set(ByVal value As String)
            sector03 = value
        End Set
    End Property


    Public Property PrimarySkill() As String
        Get
            Return primarySkill1
        End Get
        Set(ByVal value As String)
            primarySkill1 = value
        End Set
    End Property


    Public Property KeySkill1() As String
        Get
            Return keySkill01
        End Get
        Set(ByVal value As String)
            keySkill01 = value
        End Set
    End Property


    Public Property KeySkill2() As String
        Get
            Return keySkill02
        End Get
        Set(ByVal value As String)
            keySkill02 = value
        End Set
    End Property


    Public Property Status() As String
        Get
            Return status1
        End Get
        Set(ByVal value As String)
            status1 = value
        End Set
    End Property


    Public Property Postcode() As String
        Get
            Return postCode1
        End Get
        Set(ByVal value As String)
            postCode1 = value
        End Set
    End Property


    ''' <summary>
    ''' The radius is held as text, so "30" is a string. Any numeric use must parse it, and the
    ''' setter keeps empty or non-numeric values unchanged.
    ''' </summary>
    Public Property Radius() As String
        Get
            Return radius1
        End Get
        Set(ByVal value As String)
            radius1 = value
        End Set
    End Property


    Public Property Available() As Boolean
        Get
            Return available1
        End Get
        Set(ByVal value As Boolean)
            available1 = value
        End Set
    End Property


    ''' <summary>
    ''' This flag is independent of Available, and nothing stops both being True at once.
    ''' </summary>
    Public Property AvailUnknown() As Boolean
        Get
            Return availUnknown1
        End Get
        Set(ByVal value As Boolean)
            availUnknown1 = value
        End Set
    End Property


End Class
