' Describes one email attachment file, with its candidate, journal event and temp-file flag.
Namespace RSAddIn
Public Class Attachment
    Public Property Filename As String
    Public Property TempFile As Boolean
    Public Property CandidateId As String
    Public Property JournalEvent As Integer
End Class
End Namespace
