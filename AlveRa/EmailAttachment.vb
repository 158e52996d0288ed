''' <summary>
''' Holds one attachment's file name together with optional candidate, vacancy and journal event
''' details and a temp-file flag, all exposed as read/write properties. The constructor takes only
''' the file name and gives the other fields their starting values.
''' </summary>
Public Class EmailAttachment
    Private fileName1 As String
    Private candidateId1 As String
    Private journalEvent1 As Integer
    Private tempFile1 As Boolean
    ''' <summary>
    ''' The constructor never sets this, so VacancyId returns Nothing until assigned, unlike
    ''' CandidateId, which starts as an empty string.
    ''' </summary>
    Private vacancyId1 As String

    Public Sub New(ByVal fileName As String)
        Me.fileName1 = fileName
        candidateId1 = ""
        tempFile1 = False
        ' Starts at -1, so JournalEvent reads -1 rather than 0 before any assignment.
        journalEvent1 = -1
        Candidate = ""
        CandidateEmail = ""
    End Sub

    Public Property Filename() As String
        Set(ByVal value As String)
            fileName1 = value
        End Set
        Get
            Return fileName1
        End Get
    End Property

    Public Property CandidateId() As String
        Set(ByVal value As String)
            candidateId1 = value
        End Set
        Get
            Return candidateId1
        End Get
    End Property

    Public Property JournalEvent() As Integer
        Set(ByVal value As Integer)
            journalEvent1 = value
        End Set
        Get
            Return journalEvent1
        End Get
    End Property

    Public Property TempFile() As Boolean
        Set(ByVal value As Boolean)
            tempFile1 = value
        End Set
        Get
            Return tempFile1
        End Get
    End Property

    Public Property VacancyId() As String
        Set(ByVal value As String)
            vacancyId1 = value
        End Set
        Get
            Return vacancyId1
        End Get
    End Property

    Public Property Candidate As String

    Public Property CandidateEmail As String
End Class
