''' <summary>
''' Describes one recipient of a send: its identifiers and type, its email address, the contact's
''' name, company and phone details, and flags for CC, BCC, logging, journaling and send status.
''' Every property only stores a value. The constructor starts EmailAddr as an empty string rather
''' than Nothing, and sets LastMailShot to a fixed parsed default rather than the DateTime minimum.
''' All the Boolean flags start False, including Send, EmailSent and Newsletter, while the other
''' strings stay Nothing until set. Dispose has an empty body and releases nothing.
''' </summary>
Public Class Recipient

    Private itemId1 As String
    Private itemName1 As String
    Private itemType1 As String
    Private emailAddr1 As String
    Private emailItem1 As Boolean = False
    Private logEntry1 As Boolean = False
    Private ccItem1 As Boolean = False
    Private bccItem1 As Boolean = False
    Private typeValue1 As Integer
    Private emailSent1 As Boolean = False
    Private sentStatus1 As String
    Private isLogged1 As Boolean = False
    Private isJournaled1 As Boolean = False
    Private lastMailShot1 As DateTime
    Private send1 As Boolean = False

    Sub New()
        emailAddr1 = String.Empty
        lastMailShot1 = DateTime.Parse("01/01/2000")

    End Sub

    Public Property ItemId() As String
        Get
            Return itemId1
        End Get
        Set(ByVal value As String)
            itemId1 = value
        End Set
    End Property
    Public Property ItemName() As String
        Get
            Return itemName1
        End Get
        Set(ByVal value As String)
            itemName1 = value
        End Set
    End Property
    Public Property ItemType() As String
        Get
            Return itemType1
        End Get
        Set(ByVal value As String)
            itemType1 = value
        End Set
    End Property
    Public Property EmailAddr() As String
        Get
            Return emailAddr1
        End Get
        Set(ByVal value As String)
            emailAddr1 = value
        End Set
    End Property
    Public Property EmailItem() As Boolean
        Get
            Return emailItem1
        End Get
        Set(ByVal value As Boolean)
            emailItem1 = value
        End Set
    End Property
    Public Property LogEntry() As Boolean
        Get
            Return logEntry1
        End Get
        Set(ByVal value As Boolean)
            logEntry1 = value
        End Set
    End Property
    Public Property CCItem() As Boolean
        Get
            Return ccItem1
        End Get
        Set(ByVal value As Boolean)
            ccItem1 = value
        End Set
    End Property
    Public Property BCCItem() As Boolean
        Get
            Return bccItem1
        End Get
        Set(ByVal value As Boolean)
            bccItem1 = value
        End Set
    End Property
    Public Property TypeValue() As Integer
        Get
            Return typeValue1
        End Get
        Set(ByVal value As Integer)
            typeValue1 = value
        End Set
    End Property
    Public Property EmailSent() As Boolean
        Get
            Return emailSent1
        End Get
        Set(ByVal value As Boolean)
            emailSent1 = value
        End Set
    End Property
    Public Property SentStatus() As String
        Get
            Return sentStatus1
        End Get
        Set(ByVal value As String)
            sentStatus1 = value
        End Set
    End Property
    Public Property IsLogged() As Boolean
        Get
            Return isLogged1
        End Get
        Set(ByVal value As Boolean)
            isLogged1 = value
        End Set
    End Property
    Public Property IsJournaled() As Boolean
        Get
            Return isJournaled1
        End Get
        Set(ByVal value As Boolean)
            isJournaled1 = value
        End Set
    End Property
    Public Property LastMailShot() As DateTime
        Get
            Return lastMailShot1
        End Get
        Set(ByVal value As DateTime)
            lastMailShot1 = value
        End Set
    End Property
    Public Property Send() As Boolean
        Get
            Return send1
        End Get
        Set(ByVal value As Boolean)
            send1 = value
        End Set
    End Property
    Public Property Newsletter As Boolean = False
    Public Property JobTitle As String
    Public Property Mobile As String
    Public Property Postcode As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Title As String
    Public Property Descriptor As Integer
    Public Property ContactId As String
    Public Property Company As String

    Public Sub Dispose()

    End Sub

End Class
