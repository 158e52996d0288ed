' Links this application to a web API whose base address and login details come from the row with
' ServiceType 50 in the "Services" custom table. TSPLogIn.Login posts that row's credentials to
' /token and returns the token text. Each TSPCheckPersonnel method takes that token and sends it
' as the Authorization header. Lookups read JSON arrays into lists of User or Approver. The create
' methods copy a row from the Contacts table into an Approver or ClientUser and post it as a
' one-item JSON array. Each call waits on the result under a wait cursor, and errors appear in
' message boxes and come back as Nothing or False.
Imports System.Collections.Generic
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft
Imports Newtonsoft.Json

Public Class TSPCheckPersonnel

    ''' <summary>
    ''' Looks up one user by code through the users endpoint, with entityId as the codes query
    ''' value, and returns the first match. It returns Nothing when the list is empty, when the
    ''' status is not OK, or when an exception is shown.
    ''' </summary>
    Public Function CheckPersonnel(ByVal token As String, entityId As String) As User
        Try
            ' The cursor is reset in Finally, so it goes back to normal on every early Return as
            ' well as on exceptions.
            Cursor.Current = Cursors.WaitCursor

            'get web api service settings
            Dim services As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select()
            ' The service row is read again on every call, so changes to the Services table apply
            ' to the next request.
            Dim service As DataRow = services.First(Function(p) p("ServiceType") = 50)
            If service Is Nothing Then
                Return Nothing
            End If
            Dim webadd As New Uri(String.Format("{0}/users?codes={1}", service("ConnectionString"), entityId))

            ' Create request
            Dim request As New Net.Http.HttpRequestMessage(HttpMethod.Get, webadd)
            request.Headers.Add("Authorization", token)

            ' .Result blocks the calling thread until the response arrives, which is why the wait
            ' cursor is set first.
            Dim res As Net.Http.HttpResponseMessage = HttpClient1.SendAsync(request).Result

            ' HttpStatusCode.OK turns into "ok" here, so only status 200 counts as success. For
            ' example, 201 gives "created" and falls to the failure branch.
            If String.Equals(res.StatusCode.ToString.ToLower, "ok") Then
                ' The endpoint is read as a JSON array even though it is asked for one code, so
                ' only element 0 is used.
                Dim users As List(Of User) = JsonConvert.DeserializeObject(Of List(Of User))(res.Content.ReadAsStringAsync().Result)
                If users.Count > 0 Then
                    Return users(0)
                Else
                    Return Nothing
                End If
            Else
                MessageBox.Show("Connection to Time Sheet Portal failed ")
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return Nothing

    End Function
    ''' <summary>
    ''' Fetches approvers filtered by the id query value and returns the first one. An empty list
    ''' gives Nothing through FirstOrDefault, and a non-OK status returns Nothing with no message.
    ''' </summary>
    Public Function GetApprover(ByVal token As String, approverId As String) As Approver
        Try
            Cursor.Current = Cursors.WaitCursor

            'get web api service settings
            Dim services As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select()
            Dim service As DataRow = services.First(Function(p) p("ServiceType") = 50)
            If service Is Nothing Then
                Return Nothing
            End If
            Dim webadd As New Uri(String.Format("{0}/approvers?id={1}", service("ConnectionString"), approverId))

            ' Create request
            Dim request As New Net.Http.HttpRequestMessage(HttpMethod.Get, webadd)
            request.Headers.Add("Authorization", token)

            Dim res As Net.Http.HttpResponseMessage = HttpClient1.SendAsync(request).Result

            If String.Equals(res.StatusCode.ToString.ToLower, "ok") Then

                Dim approvers As List(Of Approver) = JsonConvert.DeserializeObject(Of List(Of Approver))(res.Content.ReadAsStringAsync().Result)
                Return approvers.FirstOrDefault()
            Else

                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return Nothing

    End Function
    ''' <summary>
    ''' Despite its parameter name, approverId is used as a Contacts key to find that contact's
    ''' email. The method then downloads the full approvers list and picks the one whose email
    ''' matches.
    ''' </summary>
    Public Function GetApproverByEmail(ByVal token As String, approverId As String) As Approver
        Try
            Cursor.Current = Cursors.WaitCursor

            'get web api service settings
            Dim services As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select()
            Dim service As DataRow = services.First(Function(p) p("ServiceType") = 50)
            If service Is Nothing Then
                Return Nothing
            End If

            ' A missing or blank email returns Nothing before any request is sent.
            Dim approverUsercode As String = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", approverId, "Email")

            If String.IsNullOrEmpty(approverUsercode) Then
                Return Nothing
            Else
                approverUsercode = approverUsercode.Trim.ToLower
            End If

            ' This request has no query string, so the match is done on the client over every
            ' approver the endpoint returns.
            Dim webadd As New Uri(String.Format("{0}/approvers", service("ConnectionString")))

            ' Create request
            Dim request As New Net.Http.HttpRequestMessage(HttpMethod.Get, webadd)
            request.Headers.Add("Authorization", token)

            Dim res As Net.Http.HttpResponseMessage = HttpClient1.SendAsync(request).Result
            Dim approvers As List(Of Approver)
            If String.Equals(res.StatusCode.ToString.ToLower, "ok") Then
                approvers = JsonConvert.DeserializeObject(Of List(Of Approver))(res.Content.ReadAsStringAsync().Result)
            Else
                Return Nothing
            End If

            Return approvers.FirstOrDefault(Function(x) x.Email.Trim.ToLower = approverUsercode)


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Builds an Approver from a Contacts row and posts it to the approvers endpoint. contactId
    ''' becomes the UserCode and companyId the ClientCode.
    ''' </summary>
    Public Function CreateApprover(ByVal token As String, contactId As String, companyId As String) As Approver
        Try


            'get web api service settings
            Dim services As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select()

            Dim service As DataRow = services.First(Function(p) p("ServiceType") = 50)
            If service Is Nothing Then
                Return Nothing
            End If

            ' The wait cursor is only set once a service row has been found, but Finally resets it
            ' on every path.
            Cursor.Current = Cursors.WaitCursor

            ' Single quotes in contactId are doubled so the value stays inside the SQL string
            ' literal. A Nothing id becomes an empty string, which finds no rows.
            Dim sql As String = String.Format("Select DisplayName, Company, JobTitle, FirstName, LastName, Email, MobileTel From Contacts Where ContactId='{0}'", If(contactId, "").Replace("'", "''"))
            Dim input As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(sql)

            If input.Rows.Count = 0 Then
                MessageBox.Show("Approver record not found")
                Return Nothing
            End If

            ' Only the first matching contact is used if several share the id.
            Dim contact As DataRow = input.Rows(0)

            'create approver object
            Dim approver As New Approver
            approver.UserCode = contactId
            approver.ClientCode = companyId
            approver.ClientName = contact("Company").ToString()
            approver.Email = contact("Email").ToString()
            approver.Firstname = contact("FirstName").ToString()
            approver.Lastname = contact("LastName").ToString()
            approver.JobTitle = contact("JobTitle").ToString()
            ' The mobile number is normalised to international form, or to an empty string when
            ' its prefix is not recognised.
            approver.Mobile = FormatMobileTel(contact("MobileTel").ToString())
            ' Both flags are always sent as True for approvers created here.
            approver.IsBillingContact = True
            approver.SendNewAccountEmail = True


            'create
            Dim approvers As New List(Of Approver)
            ' The endpoint is given a list, so the single approver is wrapped in a one-item array.
            approvers.Add(approver)

            ' The table is disposed only after every field has been copied out of the row, because
            ' the Approver holds strings and not the row itself.
            input.Dispose()


            Dim content As Object = New Net.Http.StringContent(JsonConvert.SerializeObject(approvers, Formatting.None), Text.Encoding.UTF8, "application/json")
            Dim webadd As New Uri(String.Format("{0}/approvers", service("ConnectionString")))

            ' Create request
            Dim request As New Net.Http.HttpRequestMessage(HttpMethod.Post, webadd)
            request.Headers.Add("Authorization", token)
            request.Content = content

            Dim res As Net.Http.HttpResponseMessage = HttpClient1.SendAsync(request).Result

            If String.Equals(res.StatusCode.ToString.ToLower, "ok") Then
                MessageBox.Show("Error creating Approver")
                MsgBox(res.Content.ReadAsStringAsync().Result.ToString)
                Return Nothing
            Else
                Return approver
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return Nothing

    End Function
    ''' <summary>
    ''' Does the same as CreateApprover, but posts a ClientUser with IsApprover set to the
    ''' clientusers endpoint and returns a Boolean instead of the object.
    ''' </summary>
    Public Function CreateClientUserAsApprover(ByVal token As String, contactId As String, companyId As String) As Boolean
        Try
            'get web api service settings
            Dim services As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select()

            Dim service As DataRow = services.First(Function(p) p("ServiceType") = 50)
            If service Is Nothing Then
                Return False
            End If

            Cursor.Current = Cursors.WaitCursor

            ' This reads fewer columns than CreateApprover because ClientUser has no company, job
            ' title or billing fields.
            Dim sql As String = String.Format("Select FirstName, LastName, Email, MobileTel From Contacts Where ContactId='{0}'", If(contactId, "").Replace("'", "''"))
            Dim input As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(sql)

            If input.Rows.Count = 0 Then
                MessageBox.Show("Client User as Approver record not found")
                Return False
            End If

            Dim contact As DataRow = input.Rows(0)

            'create user object
            Dim user As New ClientUser

            user.ClientCode = companyId
            user.Email = contact("Email").ToString()
            user.UserCode = contactId
            user.Firstname = contact("FirstName").ToString()
            user.Lastname = contact("LastName").ToString()
            user.Mobile = FormatMobileTel(contact("MobileTel").ToString())
            user.IsApprover = True

            'create
            Dim users As New List(Of ClientUser)
            users.Add(user)

            input.Dispose()


            ' Serialises with the lower-case JsonProperty names declared on ClientUser, for
            ' example "isapprover":true.
            Dim content As Object = New Net.Http.StringContent(JsonConvert.SerializeObject(users, Formatting.None), Text.Encoding.UTF8, "application/json")
            Dim webadd As New Uri(String.Format("{0}/clientusers", service("ConnectionString")))

            ' Create request
            Dim request As New Net.Http.HttpRequestMessage(HttpMethod.Post, webadd)
            request.Headers.Add("Authorization", token)
            request.Content = content

            Dim res As Net.Http.HttpResponseMessage = HttpClient1.SendAsync(request).Result

            If String.Equals(res.StatusCode.ToString.ToLower, "ok") Then
                MsgBox(res.Content.ReadAsStringAsync().Result.ToString)
                Return False
            Else
                MsgBox(res.StatusCode.ToString)
                Return True

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        ' In a Boolean function, Nothing converts to False, so the exception path returns False.
        Return Nothing

    End Function
    ''' <summary>
    ''' Turns a raw phone string into an international number, using the UK code 44 for local forms,
    ''' or returns an empty string.
    ''' </summary>
    Private Function FormatMobileTel(rawnumber As String) As String
        ' Throws if rawnumber is Nothing; callers pass ToString() of a column, which gives an
        ' empty string for DBNull.
        Dim number As String = rawnumber.Trim
        'strip all non digits
        Dim output As New String(number.Where(Function(c As Char) Char.IsDigit(c)).ToArray)

        'format number (mobiles only due to companytel being too variable)
        If String.IsNullOrEmpty(output) Then
            Return ""
        End If
        If Not IsNumeric(output) Then
            Return ""
        End If

        ' "00" must be tested before "0". Otherwise "00447700900123" would become
        ' "+440447700900123" instead of "+447700900123". Examples: "07700 900123" becomes
        ' "+447700900123", and "7700900123" becomes "+447700900123".
        If output.StartsWith("+") Then
            'leave as is
            Return output
        ElseIf output.StartsWith("00") Then
            'if starts with 00, replace the 00 with +
            Return "+" & output.Substring(2)
        ElseIf output.StartsWith("0") Then
            'if starts with 0, replace the 0 with +44
            Return "+44" & output.Substring(1)
        ElseIf output.StartsWith("7") Then
            'if starts with 7
            Return "+44" & output
        ElseIf output.StartsWith("44") Then
            'if starts with 44
            Return "+" & output
        Else
            ' Digits starting with anything else, such as "1234", are dropped rather than guessed.
            Return ""
        End If

        Return ""

    End Function
End Class


''' <summary>
''' Wraps a User under the JSON key "user", for responses that nest the user object.
''' </summary>
Public Class TSPUser
    <Newtonsoft.Json.JsonProperty("user")>
    Public Property User As TempStaff2.User

End Class
''' <summary>
''' Shape of one element of the users endpoint response. Only the fields named here are read, and
''' any other keys are ignored.
''' </summary>
Public Class User
    <Newtonsoft.Json.JsonProperty("jobtitle")>
    Public Property JobTitle As String
    <Newtonsoft.Json.JsonProperty("firstname")>
    Public Property Firstname As String
    <Newtonsoft.Json.JsonProperty("lastname")>
    Public Property Lastname As String
    <Newtonsoft.Json.JsonProperty("userCode")>
    Public Property Usercode As String
    <Newtonsoft.Json.JsonProperty("Email")>
    Public Property Email As String
    <Newtonsoft.Json.JsonProperty("Mobile")>
    Public Property Mobile As String

End Class

''' <summary>
''' Used both to read approvers and to post new ones, so these JsonProperty names are the wire keys
''' in both directions.
''' </summary>
Public Class Approver
    <Newtonsoft.Json.JsonProperty("jobtitle")>
    Public Property JobTitle As String
    <Newtonsoft.Json.JsonProperty("clientcode")>
    Public Property ClientCode As String
    <Newtonsoft.Json.JsonProperty("clientname")>
    Public Property ClientName As String
    <Newtonsoft.Json.JsonProperty("isbillingcontact")>
    Public Property IsBillingContact As Boolean

    <Newtonsoft.Json.JsonProperty("email")>
    Public Property Email As String

    <Newtonsoft.Json.JsonProperty("usercode")>
    Public Property UserCode As String

    <Newtonsoft.Json.JsonProperty("firstname")>
    Public Property Firstname As String
    <Newtonsoft.Json.JsonProperty("lastname")>
    Public Property Lastname As String

    <Newtonsoft.Json.JsonProperty("mobile")>
    Public Property Mobile As String

    <Newtonsoft.Json.JsonProperty("sendnewaccountemail")>
    Public Property SendNewAccountEmail As Boolean
End Class
''' <summary>
''' Body item for the clientusers endpoint. IsApprover marks the created client user as able to
''' approve.
''' </summary>
Public Class ClientUser
    <Newtonsoft.Json.JsonProperty("clientcode")>
    Public Property ClientCode As String
    <Newtonsoft.Json.JsonProperty("isapprover")>
    Public Property IsApprover As Boolean

    <Newtonsoft.Json.JsonProperty("email")>
    Public Property Email As String

    <Newtonsoft.Json.JsonProperty("usercode")>
    Public Property UserCode As String

    <Newtonsoft.Json.JsonProperty("firstname")>
    Public Property Firstname As String
    <Newtonsoft.Json.JsonProperty("lastname")>
    Public Property Lastname As String

    <Newtonsoft.Json.JsonProperty("mobile")>
    Public Property Mobile As String

End Class

''' <summary>
''' Gets the token that the TSPCheckPersonnel methods expect as their token argument.
''' </summary>
Public Class TSPLogIn
    ''' <summary>
    ''' Returns the bearer token used by TSPCheckPersonnel, or Nothing if the request fails.
    ''' </summary>
    Public Function Login() As String

        Try
            Cursor.Current = Cursors.WaitCursor

            'get web api token
            Dim services As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select()

            Dim service As DataRow = services.First(Function(p) p("ServiceType") = 50)
            If service Is Nothing Then
                Return Nothing
            End If

            Dim webadd As New Uri(String.Format("{0}/token", service("ConnectionString")))
            ' The email, password and account name come from the LogonName, Password and Sitecode
            ' columns of the same service row, so that row holds both the address and the
            ' credentials.
            Dim content As Object = New Net.Http.StringContent(JsonConvert.SerializeObject(New With {.Email = service("LogonName").ToString(), .Password = service("Password").ToString(), .AccountName = service("Sitecode").ToString()}, Formatting.None), Text.Encoding.UTF8, "application/json")
            Dim res As Net.Http.HttpResponseMessage
            res = HttpClient1.PostAsync(webadd, content).Result
            ' Unlike the other calls, any 2xx status counts as success here.
            If Not res.IsSuccessStatusCode Then
                MessageBox.Show("Connection to Time Sheet Portal failed ")
                Return Nothing
            End If

            ' The body is treated as a bare JSON string, and removing every double quote turns
            ' "abc123" into abc123. The result is later sent as the Authorization value without a
            ' scheme prefix.
            Return res.Content.ReadAsStringAsync().Result.ToString().Replace("""", "").Trim
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return Nothing
    End Function
End Class
