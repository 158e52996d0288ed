''' <summary>
''' Holds one person's contact record as plain get/set properties. Each property is backed by a
''' private field, and every field except the work telephone and the skills list starts as an empty
''' string. There is no validation, formatting or change notification, so whatever a caller assigns,
''' including Nothing, is returned unchanged.
''' </summary>
Public Class Candidate
    ''' <summary>
    ''' These fields start as empty strings so that a newly created Candidate can be read and
    ''' concatenated without a null check on them.
    ''' </summary>
    Private ContactId1 As String = ""
    Private FirstName1 As String = ""
    Private LastName1 As String = ""
    Private DisplayName1 As String = ""
    Private Position1 As String = ""
    Private Company1 As String = ""
    Private JobTitle1 As String = ""
    ''' <summary>
    ''' Each instance creates its own list, so a new Candidate starts with an empty, non-null skills
    ''' list that callers can add to straight away.
    ''' </summary>
    Private skillsList As New List(Of String)
    Private address1 As String = ""
    Private address2 As String = ""
    Private address3 As String = ""
    Private City1 As String = ""
    Private County1 As String = ""
    Private Country1 As String = ""
    Private Postcode1 As String = ""
    ''' <summary>
    ''' This field has no initializer, unlike its neighbours, so WorkTel returns Nothing rather than
    ''' an empty string until it is set, and code reading it must allow for Nothing.
    ''' </summary>
    Private workTel1 As String
    Private directTel1 As String = ""
    Private homeTel1 As String = ""
    Private mobileTel1 As String = ""
    Private email1 As String = ""
    Private notes1 As String = ""

    ''' <summary>
    ''' The identifier is stored as text exactly as given; nothing here checks that it is unique or
    ''' non-empty.
    ''' </summary>
    Public Property ContactId As String
        Get
            Return ContactId1
        End Get
        Set(value As String)
            ContactId1 = value
        End Set
    End Property
    Public Property JobTitle As String
        Get
            Return JobTitle1
        End Get
        Set(value As String)
            JobTitle1 = value
        End Set
    End Property
    Public Property Notes As String
        Get
            Return notes1
        End Get
        Set(value As String)
            notes1 = value
        End Set
    End Property
    Public Property Email As String
        Get
            Return email1
        End Get
        Set(value As String)
            email1 = value
        End Set
    End Property
    Public Property AddressLine1 As String
        Get
            Return address1
        End Get
        Set(value As String)
            address1 = value
        End Set
    End Property
    Public Property AddressLine2 As String
        Get
            Return address2
        End Get
        Set(value As String)
            address2 = value
        End Set
    End Property
    Public Property AddressLine3 As String
        Get
            Return address3
        End Get
        Set(value As String)
            address3 = value
        End Set
    End Property
    Public Property City As String
        Get
            Return City1
        End Get
        Set(value As String)
            City1 = value
        End Set
    End Property
    Public Property County As String
        Get
            Return County1
        End Get
        Set(value As String)
            County1 = value
        End Set
    End Property
    Public Property Country As String
        Get
            Return Country1
        End Get
        Set(value As String)
            Country1 = value
        End Set
    End Property
    Public Property Postcode As String
        Get
            Return Postcode1
        End Get
        Set(value As String)
            Postcode1 = value
        End Set
    End Property
    Public Property WorkTel As String
        Get
            Return workTel1
        End Get
        Set(value As String)
            workTel1 = value
        End Set
    End Property
    Public Property DirectTel As String
        Get
            Return directTel1
        End Get
        Set(value As String)
            directTel1 = value
        End Set
    End Property
    Public Property HomeTel As String
        Get
            Return homeTel1
        End Get
        Set(value As String)
            homeTel1 = value
        End Set
    End Property
    Public Property MobileTel As String
        Get
            Return mobileTel1
        End Get
        Set(value As String)
            mobileTel1 = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the same List instance the object holds, so adding or removing items
    ''' through Skills changes this Candidate directly. The setter replaces the reference outright,
    ''' and assigning Nothing makes later reads return Nothing instead of an empty list.
    ''' </summary>
    Public Property Skills As List(Of String)
        Get
            Return skillsList
        End Get
        Set(value As List(Of String))
            skillsList = value
        End Set
    End Property
    Public Property FirstName As String
        Get
            Return FirstName1
        End Get
        Set(value As String)
            FirstName1 = value
        End Set
    End Property
    Public Property LastName As String
        Get
            Return LastName1
        End Get
        Set(value As String)
            LastName1 = value
        End Set
    End Property
    ''' <summary>
    ''' The display name is stored separately from FirstName and LastName, and changing either name
    ''' does not update it, so callers that rely on it must set it themselves.
    ''' </summary>
    Public Property DisplayName As String
        Get
            Return DisplayName1
        End Get
        Set(value As String)
            DisplayName1 = value
        End Set
    End Property
    ''' <summary>
    ''' Position is kept separately from JobTitle; the class does not link the two, so each must be
    ''' set on its own.
    ''' </summary>
    Public Property Position As String
        Get
            Return Position1
        End Get
        Set(value As String)
            Position1 = value
        End Set
    End Property
    Public Property Company As String
        Get
            Return Company1
        End Get
        Set(value As String)
            Company1 = value
        End Set
    End Property

End Class
