''' <summary>
''' Holds one availability record: string identifiers for the availability, contact, contract,
''' operative and company, plus a designator, a start and end date, two integer counts and an Index.
''' Each property only reads or writes its own backing field, with no checks. Nothing keeps
''' StartDate before EndDate or the counts non-negative. Unset strings stay Nothing, dates stay
''' DateTime.MinValue and integers stay zero.
''' </summary>
Public Class Availability
    Private availabilityId1 As String
    Private designator1 As String
    Private contactId1 As String
    Private contractId1 As String
    Private operativeId1 As String
    Private companyId1 As String
    Private startDate1 As DateTime
    Private endDate1 As DateTime
    Private allocatedTo1 As Integer
    Private positionsCount1 As Integer
    Private _Index As Integer

    Property AvailabilityId() As String
        Get
            Return availabilityId1
        End Get
        Set(ByVal value As String)
            availabilityId1 = value
        End Set
    End Property

    Property Designator() As String
        Get
            Return designator1
        End Get
        Set(ByVal value As String)
            designator1 = value
        End Set
    End Property

    Property ContactId() As String
        Get
            Return contactId1
        End Get
        Set(ByVal value As String)
            contactId1 = value
        End Set
    End Property

    Property ContractId() As String
        Get
            Return contractId1
        End Get
        Set(ByVal value As String)
            contractId1 = value
        End Set
    End Property

    Property OperativeId() As String
        Get
            Return operativeId1
        End Get
        Set(ByVal value As String)
            operativeId1 = value
        End Set
    End Property

    Property CompanyId() As String
        Get
            Return companyId1
        End Get
        Set(ByVal value As String)
            companyId1 = value
        End Set
    End Property

    Property StartDate() As Date
        Get
            Return startDate1
        End Get
        Set(ByVal value As Date)
            startDate1 = value
        End Set
    End Property

    Property EndDate() As Date
        Get
            Return endDate1
        End Get
        Set(ByVal value As Date)
            endDate1 = value
        End Set
    End Property

    Property AllocatedTo() As Integer
        Get
            Return allocatedTo1
        End Get
        Set(ByVal value As Integer)
            allocatedTo1 = value
        End Set
    End Property

    Property PositionsCount() As Integer
        Get
            Return positionsCount1
        End Get
        Set(ByVal value As Integer)
            positionsCount1 = value
        End Set
    End Property

    Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property


End Class
