' Describes one email recipient: contact, name, address, and per-recipient send and sent state.
Namespace RSAddIn
Public Class Recipient
    Public Property ContactId As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Title As String
    Public Property Email As String
    Public Property Descriptor As Integer
    Public Property Send As Boolean
    Public Property EmailSent As Boolean
    Public Property DateEmailSent As DateTime

    ''' <summary>
    ''' Each new recipient starts not yet sent, with an empty title rather than Nothing.
    ''' </summary>
    Public Sub New()
        EmailSent = False
        Title = String.Empty
    End Sub
End Class
End Namespace
