''' <summary>
''' Holds one journal record in memory: an integer event code plus the user, time, text, numeric
''' value, type, entity id and name that Journaliser writes as one row of the Journal table. The
''' constructor gives every field a starting value, so a new entry already has an id, the current
''' time, the login name, a zero value and empty strings. EventId is fixed at creation, and every
''' other property can be overwritten before the entry is saved.
''' </summary>
Public Class Journal

#Region "Constructors"
    ''' <summary>
    ''' Journaliser.NewJournalEntry calls this constructor and keeps the entry in its list, so
    ''' anything set later on the returned object is what Save writes.
    ''' </summary>
    Public Sub New(jEvent As Integer)
        event1 = jEvent
        ' The key is taken once, here; EventId has no setter, so the value stays the entry's
        ' identifier and becomes the EventId column.
        eventId1 = RSObjectModel.Application.Factory.GetStringKey()
        ' This is local time including seconds, but Save writes it with the seconds fixed at 00.
        eventDate1 = DateTime.Now
        userName1 = RSObjectModel.Application.LoginName
        userId1 = UserId
        value1 = 0
        ' Text starts as empty rather than Nothing because Save calls Replace on it with no null
        ' fallback.
        text1 = String.Empty
        name1 = String.Empty
        type1 = String.Empty
        entityId1 = String.Empty
    End Sub


#End Region

#Region "Properties"

    Private eventId1 As String
    Public ReadOnly Property EventId() As String
        Get
            Return eventId1
        End Get
    End Property

    Private eventDate1 As DateTime
    Public Property EventDate() As DateTime
        Get
            Return eventDate1
        End Get
        Set(ByVal value As DateTime)
            eventDate1 = value
        End Set
    End Property

    Private event1 As Integer
    Public Property JEvent() As Integer
        Get
            Return event1
        End Get
        Set(ByVal value As Integer)
            event1 = value
        End Set
    End Property

    Private userName1 As String
    Public Property Username() As String
        Get
            Return userName1
        End Get
        Set(ByVal value As String)
            userName1 = value
        End Set
    End Property

    Private text1 As String
    Public Property Text() As String
        Get
            Return text1
        End Get
        Set(ByVal value As String)
            text1 = value
        End Set
    End Property

    Private value1 As Integer
    Public Property Value() As Integer
        Get
            Return value1
        End Get
        Set(ByVal value As Integer)
            value1 = value
        End Set
    End Property

    Private type1 As String
    Public Property [Type]() As String
        Get
            Return type1
        End Get
        Set(ByVal value As String)
            type1 = value
        End Set
    End Property

    Private entityId1 As String
    Public Property EntityId() As String
        Get
            Return entityId1
        End Get
        Set(ByVal value As String)
            entityId1 = value
        End Set
    End Property

    Private name1 As String
    Public Property Name() As String
        Get
            Return name1
        End Get
        Set(ByVal value As String)
            name1 = value
        End Set
    End Property

    Private userId1 As String
    Public Property UserId() As String
        Get
            Return userId1
        End Get
        Set(ByVal value As String)
            userId1 = value
        End Set
    End Property
#End Region

End Class
