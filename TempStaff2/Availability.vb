''' <summary>
''' Holds one availability record as plain read-write properties: text ids and a designator, a start
''' and end date, an allocation count, a positions count and an index, each passing its value to and
''' from its own private field with no checks, so an unset property returns Nothing for text, the
''' default Date value or zero.
''' </summary>
Public Class Availability

    Public Property AvailabilityId As String
        Get
            Return availabilityId1
        End Get
        Set(value As String)
            availabilityId1 = value
        End Set
    End Property
    Public Property Designator As String
        Get
            Return designator1
        End Get
        Set(value As String)
            designator1 = value
        End Set
    End Property
    Public Property ContactId As String
        Get
            Return contactId1
        End Get
        Set(value As String)
            contactId1 = value
        End Set
    End Property
    Public Property ContractId As String
        Get
            Return contractId1
        End Get
        Set(value As String)
            contractId1 = value
        End Set
    End Property
    Public Property OperativeId As String
        Get
            Return operativeId1
        End Get
        Set(value As String)
            operativeId1 = value
        End Set
    End Property
    Public Property CompanyId As String
        Get
            Return companyId1
        End Get
        Set(value As String)
            companyId1 = value
        End Set
    End Property
    Public Property StartDate As Date
        Get
            Return startDate1
        End Get
        Set(value As Date)
            startDate1 = value
        End Set
    End Property
    Public Property EndDate As Date
        Get
            Return endDate1
        End Get
        Set(value As Date)
            endDate1 = value
        End Set
    End Property
    Public Property AllocatedTo As Integer
        Get
            Return allocatedTo1
        End Get
        Set(value As Integer)
            allocatedTo1 = value
        End Set
    End Property
    Public Property PositionsCount As Integer
        Get
            Return positionsCount1
        End Get
        Set(value As Integer)
            positionsCount1 = value
        End Set
    End Property
    Public Property Index As Integer
        Get
            Return _Index
        End Get
        Set(value As Integer)
            _Index = value
        End Set
    End Property
    Dim availabilityId1 As String
    Dim designator1 As String
    Dim contactId1 As String
    Dim contractId1 As String
    Dim operativeId1 As String
    Dim companyId1 As String
    Dim startDate1 As Date
    Dim endDate1 As Date
    Dim allocatedTo1 As Integer
    Dim positionsCount1 As Integer
    Dim _Index As Integer

End Class
