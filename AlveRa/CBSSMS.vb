' Sends text messages by posting form fields to an HTTP endpoint whose logon, password and address
' come from the first matching services-table row. The constructor loads these settings once, and
' Send reuses them on every call. If no row matches, the application's SMS object is cleared and
' the fields stay unset.
Imports System.Collections.Specialized
Imports System.Net
Imports System.Text

Public Class CBSSMS
    Private userName As String
    Private password As String
    Private url As String
    Private emailAddress As String

    Public Sub New()
        GetCredentials()
    End Sub

    Private Sub GetCredentials()
        Try
            Dim dr() As DataRow = DirectCast(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select("ServiceType=23 AND ServiceProvider='CBS'")

            If dr.Length = 0 Then
                RSObjectModel.Application.Factory.SMSObj = Nothing
                Exit Sub
            End If

            ' Only the first matching row is used, even when several providers match.
            Me.userName = dr(0)("LogonName").ToString.Trim
            Me.password = dr(0)("Password").ToString.Trim
            Me.url = dr(0)("ConnectionString").ToString.Trim
            ' The sender email comes from the current user's row. If that user isn't found, the
            ' resulting exception is shown by the catch below, leaving the email unset.
            Dim drow As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            emailAddress = drow("Email").ToString.Trim
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Reports every outcome, including failures, as a status string for the caller to display
    ''' instead of throwing.
    ''' </summary>
    Public Function Send(ByVal numbersCSV As String, ByVal text As String, ByVal SID As String) As String
        If String.IsNullOrEmpty(numbersCSV) Then
            Return "There are no recipients"
        End If

        If text.Length = 0 Then
            Return "Text is blank"
        End If

        Try


            Using webClient As New WebClient()

                Cursor.Current = Cursors.WaitCursor

                Dim strPostData As New NameValueCollection() From {
                    {"U", userName},
                    {"P", password},
                    {"SID", SID},
                    {"DN", numbersCSV},
                    {"M", text},
                    {"EA", emailAddress}
                }

                Dim stRespBytes As Byte()

                ' The server's reply bytes are decoded as UTF-8.
                stRespBytes = webClient.UploadValues(url, "POST", strPostData)
                Dim stResponse As String = (New UTF8Encoding).GetString(stRespBytes)

                ' An empty reply counts as success; any other reply text is passed back unchanged.
                If String.IsNullOrEmpty(stResponse) Then stResponse = "Message Sent"

                Return stResponse

            End Using


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return "Error sending texts"
        Finally

            ' Runs on every path, including early returns from inside the Using block, so the wait
            ' cursor never stays on.
            Cursor.Current = Cursors.Default
        End Try

    End Function

End Class
