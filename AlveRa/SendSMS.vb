' Sends text messages by HTTP POST to a gateway whose address comes from the SmsPostUrl app
' setting. Connect reads the account for a service type from the Services table and stores the
' username and PIN query parts in instance fields, so it must succeed before SendText is called.
' SendText checks the first-name placeholder, escapes the message, posts it, and reports success
' only when the gateway says the job was queued.
Imports System.Net
Imports System.Collections.Specialized
Imports System.Text

Public Class SendSMS
    Implements IDisposable
    Private SMS As com.icetrak.messaging.IcetrakMessaging
    Dim sPassWord As String
    Dim sUserName As String
    Dim urlUsername As String
    Dim urlPassword As String
    Dim sourceAddress As String
    ''' <summary>
    ''' The username and PIN parts are appended straight onto this address, so it must already end
    ''' ready for query parameters.
    ''' </summary>
    Dim url As String = System.Configuration.ConfigurationManager.AppSettings("SmsPostUrl")
    Dim sReply As String = ""

    ''' <summary>
    ''' Returns "OK" on success; otherwise it returns a message meant for display.
    ''' </summary>
    Public Function Connect(serviceType As Integer) As String
        Try
            'get user and password
            Dim R As DataTable = RRdata.DataServer.SelectFromTable("Services", String.Format("ServiceType = {0}", serviceType.ToString()))
            If R.Rows.Count = 0 Then
                If SMS IsNot Nothing Then SMS.Dispose()
                R.Dispose()
                Return "SMS Account not set up"
            End If
            sUserName = R.Rows(0).Item("LogonName").ToString.Trim
            ' Only service type 2 sets the username part, and it prefers the current user's email
            ' over LogonName. For other types, urlUsername keeps whatever value it already had.
            If serviceType = 2 Then
                Dim UserRecord As DataRow = RSObjectModel.Application.Factory.GetUserRecord()
                Dim eM As String = UserRecord.Item("Email").ToString.Trim
                If Not String.IsNullOrWhiteSpace(eM) Then
                    urlUsername = "Username=" & eM
                Else
                    urlUsername = "Username=" & sUserName
                End If
            End If
            sPassWord = R.Rows(0).Item("Password").ToString.Trim
            urlPassword = "PIN=" & sPassWord
            ' An empty password stops here, after urlPassword has already been set to "PIN=".
            If sPassWord.ToString = "" Then
                If SMS IsNot Nothing Then SMS.Dispose()
                R.Dispose()
                Return "SMS Password not valid"
            End If
            sourceAddress = R.Rows(0).Item("ItemValue1").ToString.Trim
            R.Dispose()

            Return "OK"
        Catch ex As System.Net.Sockets.SocketException
            Return "SMS Account - Data Service not available"
        Catch ex As Exception
            Return "Cannot Access SMS Service" & ex.ToString
        End Try
    End Function


    Public Function SendText(MobileNo As String, Message As String, SID As String) As String
        Try
            If Not CheckPlaceholder(Message) Then
                If MessageBox.Show("Incorrect First Name format - send the text anyway ?", "Placeholder check", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Return "Text cancelled"
                End If
            End If
            ' SID replaces the source address read in Connect. A blank SID removes it from SendTo
            ' altogether.
            If String.IsNullOrWhiteSpace(SID.Trim) Then
                sourceAddress = ""
            Else
                sourceAddress = "&SA=" & SID.Trim
            End If
            Dim msg As String
            ' Only these two spellings are swapped for the token. "[FIRSTNAME]" passes
            ' CheckPlaceholder but stays literal and is escaped below.
            msg = Message.Replace("[FirstName]", "%23%5B21%5D")
            msg = msg.Replace("[firstname]", "%23%5B21%5D")
            Dim returnText As String
            Using wc As New WebClient()
                Dim reqparm As New Specialized.NameValueCollection
                ' The source address travels inside the SendTo value. For example, "0712 " with
                ' SID "ABC" gives "0712&SA=ABC".
                reqparm("SendTo") = MobileNo.Trim() & sourceAddress
                reqparm("Message") = GetEscapedContent(msg)
                Dim responsebytes As Byte() = wc.UploadValues(url & urlUsername & "&" & urlPassword, "POST", reqparm)
                returnText = System.Text.Encoding.UTF8.GetString(responsebytes)
            End Using
            ' Any reply without this phrase, in any letter case, counts as not sent.
            If returnText.ToLower.Contains("job added to q") Then
                Return "Message Sent"
            End If
            Return "Message NOT Sent"
        Catch ex As WebException
            Return "Cannot connect to Text service " & sReply
        Catch ex As Exception
            Return "Error sending Text" & ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Returns False when the text mentions firstname or contains a bracket without the exact
    ''' "[firstname]" in any letter case. "Hi [Name]" gives False, while "Hi [FirstName]" and "Hi
    ''' there" give True.
    ''' </summary>
    Private Function CheckPlaceholder(message As String) As Boolean
        Dim lMess As String = message.ToLower
        If lMess.Contains("firstname") Or message.Contains("[") Or message.Contains("]") Then
            If lMess.Contains("[firstname]") Then
                Return True
            End If
            Return False
        End If
        Return True
        'even if there is no placeholder we pass the message through see next function - which may need to be altered
    End Function
    ''' <summary>
    ''' Percent-encodes a fixed set of symbols but leaves "%" untouched, so the token inserted by
    ''' SendText keeps its encoding. For example, "A&amp;B" becomes "A%26B".
    ''' </summary>
    Private Function GetEscapedContent(content As String) As String
        Dim sb As New StringBuilder()
        sb.Append(content)
        Return sb.Replace("&", "%26").Replace("<", "%3C").Replace(">", "%3E").Replace("'", "%27").Replace("#", "%23") _
        .Replace("/", "%2F").Replace("@", "%40").Replace("=", "%3D").Replace("$", "%24").Replace("?", "%3F").Replace("\", "%5C") _
        .Replace(";", "%3B").Replace(":", "%3A").Replace("[", "%5B").Replace("]", "%5D").Replace("{", "%7B").Replace("}", "%7D").ToString()
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
