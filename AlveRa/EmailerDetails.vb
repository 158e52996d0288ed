''' <summary>
''' Holds the settings for one email run (account, subject, content file paths, send flags and
''' per-minute rate) plus its recipient and attachment lists; the constructor creates both lists
''' empty and blanks Subject, so callers can add items at once, while Account, SendAs and the other
''' unset strings start as Nothing.
''' </summary>
Public Class EmailerDetails
    Public Property Account As String
    Public Property Subject As String
    Public Property LogSubject As String
    Public Property ContentFilePath As String
    Public Property SendAs As String
    Public Property Preview As Boolean = False
    Public Property UserContentOnSend As Boolean = False
    Public Property EMailsSent As Integer
    Public Property ContentTextFilePath As String = ""
    Public Property DeleteOnSend As Boolean = False
    Public Property Recipients As List(Of RSAddIn.Recipient)
    Public Property Attachments As List(Of RSAddIn.Attachment)
    Public Property IsGDPR As Boolean = False
    Public Property EmailsPerMin As Integer = 0
    Public Property IsSpecEmail As Boolean = False

    Public Sub New()
        Me.Recipients = New List(Of RSAddIn.Recipient)
        Me.Attachments = New List(Of RSAddIn.Attachment)
        Me.Subject = ""
    End Sub

End Class
