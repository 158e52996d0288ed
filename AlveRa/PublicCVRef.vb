''' <summary>
''' Holds four string fields that identify a contact, a file reference, a shortlist and a name.
''' </summary>
Public Class PublicCVRef
    Public ContactId As String
    Public FileRef As String
    Public ShortListId As String
    Public Name As String
End Class
