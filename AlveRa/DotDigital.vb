' Wraps a dotdigital REST account, whose endpoint and credentials come from a services table, for
' uploading a CSV of contacts to an address book, creating address books and listing them. The
' constructor must find the account row first: every method checks hasAccount and returns early
' when it is False. Each call builds its own HttpClient with a Basic authorization header and
' waits on the response synchronously. Failures are shown in a message box and reported through
' the return value.
Imports System.Net.Http
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.IO
Imports Newtonsoft.Json
Imports System.Net.Http.Headers

Public Class DotDigital
    Private endPoint, username, password As String
    ''' <summary>
    ''' Set only when the constructor finds a matching row; until then every method returns its
    ''' no-account value.
    ''' </summary>
    Private hasAccount As Boolean = False

    Public Sub New(account As String)
        ' Only the first matching row is used; with no match the fields stay unset.
        Dim dr() As DataRow = RRdata.dtServices.Select(String.Format("ServiceName='{0}'", account))
        If dr.Length = 0 Then
            MessageBox.Show("You must have an account to use the dotdigital emailing service")
            Exit Sub
        End If
        hasAccount = True
        endPoint = dr(0)("ConnectionString").ToString
        username = dr(0)("LogonName").ToString
        password = dr(0)("Password").ToString
    End Sub

    ''' <summary>
    ''' Returns True only when the server answers Accepted; any other status shows the reason phrase
    ''' and returns False.
    ''' </summary>
    Public Function SendFile(filename As String, addressBookId As Integer) As Boolean
        Dim path As String = String.Format("/v2/address-books/{0}/contacts/import", addressBookId)
        Dim filePath As String = filename
        Dim ret As Boolean
        If Not hasAccount Then Return False

        Using requestContent = New MultipartFormDataContent()
            ' The whole file is read into memory; a missing file throws here rather than returning
            ' False.
            Using fileStreamContent = New ByteArrayContent(File.ReadAllBytes(filePath))
                fileStreamContent.Headers.ContentType = MediaTypeHeaderValue.Parse("text/csv")
                fileStreamContent.Headers.ContentDisposition = New ContentDispositionHeaderValue("attachment")
                With fileStreamContent.Headers.ContentDisposition
                    .FileName = "FileName.csv"
                    .DispositionType = "attachment"
                    ' The form field is named "fileData", and every upload carries the fixed file
                    ' name "FileName.csv" whatever the local file is called.
                    .Name = "fileData"
                End With
                requestContent.Add(fileStreamContent)
                Using client = New HttpClient()
                    ' The Basic credential is the Base64 of "username:password", encoded as ASCII.
                    Dim byteArray = Encoding.ASCII.GetBytes(username + ":" + password)
                    client.BaseAddress = New Uri(endPoint)
                    client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Basic", Convert.ToBase64String(byteArray))
                    ' Reading .Result blocks the calling thread until the upload completes.
                    Dim result As HttpResponseMessage = client.PostAsync(path, requestContent).Result
                    If String.Equals(result.StatusCode.ToString.ToLower, "accepted") Or String.Equals(result.StatusCode.ToString, "202") Then
                        ret = True
                    Else
                        MessageBox.Show("Not Sent: " & result.ReasonPhrase)
                        ret = False
                    End If
                End Using
            End Using
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Returns the new book's Id on Created, -1 on any other status, and 0 when there is no
    ''' account.
    ''' </summary>
    Public Function CreateAddressBook(name As String) As Integer
        If Not hasAccount Then Return 0
        Dim content As StringBuilder = New StringBuilder()
        ' The '#' marks become double quotes; the name is written as a JSON string.
        content.Append(", visibility: #Public# }")
        ' For the name Spring this builds { name: "Spring", visibility: "Public" }.
        Dim input As String = "{ name: " & JsonConvert.ToString(name) & content.ToString().Replace("#", """")
        Dim path As String = "/v2/address-books"
        Using client = New HttpClient()
            Dim byteArray = Encoding.ASCII.GetBytes(username + ":" + password)
            client.BaseAddress = New Uri(endPoint)
            client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Basic", Convert.ToBase64String(byteArray))
            Dim result As HttpResponseMessage = client.PostAsync(path, New StringContent(input, Encoding.UTF8, "application/json")).Result
            If String.Equals(result.StatusCode.ToString.ToLower, "created") Or String.Equals(result.StatusCode.ToString, "201") Then
                Dim resultContent As String = result.Content.ReadAsStringAsync().Result
                ' Only the Id is taken from the response; the other ResponseModel fields are
                ' discarded.
                Return New JavaScriptSerializer().Deserialize(Of ResponseModel)(resultContent).Id
            Else
                MessageBox.Show(result.ReasonPhrase)
                Return -1
            End If
        End Using
    End Function

    ''' <summary>
    ''' Returns Nothing when there is no account or the status is not a success.
    ''' </summary>
    Public Function GetAddressBooks() As List(Of ResponseModel)
        If Not hasAccount Then Return Nothing
        ' The query asks for up to 500 books starting at the first; no further pages are
        ' requested.
        Dim path As String = "/v2/address-books?select=500&skip=0"
        Using client = New HttpClient()
            Dim byteArray = Encoding.ASCII.GetBytes(username + ":" + password)
            client.BaseAddress = New Uri(endPoint)
            client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Basic", Convert.ToBase64String(byteArray))
            Dim result As HttpResponseMessage = client.GetAsync(path).Result
            If Not result.IsSuccessStatusCode Then
                MessageBox.Show(result.ReasonPhrase)
                Return Nothing
            End If
            Dim resultContent As String = result.Content.ReadAsStringAsync().Result
            ' TryCast yields Nothing instead of throwing if the parsed result is not a list of
            ' ResponseModel.
            Return TryCast(JsonConvert.DeserializeObject(resultContent, GetType(List(Of ResponseModel))), List(Of ResponseModel))
        End Using
    End Function

End Class

''' <summary>
''' One address book as returned by the service; it is filled both by JavaScriptSerializer and by
''' Json.NET.
''' </summary>
Public Class ResponseModel
    Public Property Id As Integer
    Public Property Name As String
    Public Property Visibility As String
    Public Property Contacts As Integer
End Class
