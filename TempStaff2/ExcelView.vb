' Carries one contact's details for a single spreadsheet row. The constructor fixes the contact id
' and starts an empty skills list. The text properties are filled from a query row, and skill
' names are appended later through the list that Skills returns.
Imports RSDataSave2.RSObjectModel
Public Class ExcelView
    Private contactId1 As String
    Private lastName1 As String
    Private firstName1 As String
    Private homeTel1 As String
    Private mobileTel1 As String
    Private comments1 As String
    Private location1 As String
    Private email1 As String
    ''' <summary>
    ''' Created in the constructor, so Skills never returns Nothing, and a contact with no skill
    ''' rows simply has an empty list.
    ''' </summary>
    Private skills1 As List(Of String)

    Public Sub New(ByVal Id As String)
        contactId1 = Id
        skills1 = New List(Of String)
    End Sub

    ''' <summary>
    ''' The id is the key that skill rows and week data are matched on.
    ''' </summary>
    Public Property ContactId() As String
        Get
            Return contactId1
        End Get
        Set(ByVal Value As String)
            contactId1 = Value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return lastName1
        End Get
        Set(ByVal Value As String)
            lastName1 = Value
        End Set
    End Property

    Public Property FirstName() As String
        Get
            Return firstName1
        End Get
        Set(ByVal Value As String)
            firstName1 = Value
        End Set
    End Property

    Public Property HomeTel() As String
        Get
            Return homeTel1
        End Get
        Set(ByVal Value As String)
            homeTel1 = Value
        End Set
    End Property

    Public Property MobileTel() As String
        Get
            Return mobileTel1
        End Get
        Set(ByVal Value As String)
            mobileTel1 = Value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return comments1
        End Get
        Set(ByVal Value As String)
            comments1 = Value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return location1
        End Get
        Set(ByVal Value As String)
            location1 = Value
        End Set
    End Property

    Public Property EMail() As String
        Get
            Return email1
        End Get
        Set(ByVal value As String)
            email1 = Value
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly only stops the list being replaced; callers add skills straight into the returned
    ''' list, which is the same instance each time.
    ''' </summary>
    Public ReadOnly Property Skills() As List(Of String)
        Get
            Return skills1
        End Get
    End Property

End Class
