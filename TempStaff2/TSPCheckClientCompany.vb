' Talks to the TSP web service to find out whether a client company already exists there and to
' create it. Both public methods take their base address from the ConnectionString of the first
' Services row whose ServiceType is 50. Each sends the caller's token as the Authorization header
' and blocks until the response arrives. CreateClientCompany builds its request body from two
' local SQL queries: one for the company and its address, and one for the contact used as finance
' manager. The results are copied into the Client and Address classes, which Newtonsoft.Json
' serializes using the names in their JsonProperty attributes.
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports System.Net
Imports RSFunctions2
Imports RSObjectModel
Imports RSDatasave2

Public Class TSPCheckClientCompany

    ''' <summary>
    ''' Returns 1 when the GET for the company id answers 200 OK and 2 for any other status. Return
    ''' Nothing in an Integer function yields 0, so 0 comes back when the service row is missing. 0
    ''' is also the default result after an exception message, because the Catch block returns no
    ''' value.
    ''' </summary>
    Public Function CheckClientCompany(token As String, companyId As String) As Integer
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dT As DataTable = CType(Application.CustomTables, DataSet).Tables("Services")
            ' The comparison with 50 works through late binding on the Object column value, and
            ' only the first matching row is used.
            Dim dR As DataRow = dT.Select().FirstOrDefault(Function(p) p("ServiceType") = 50)
            If dR Is Nothing Then
                MessageBox.Show("TSP Service record not found")
                Return Nothing
            End If

            'Get Company first to see if exists in TSP
            Dim myUri = New Uri(String.Format("{0}/clients?id={1}", dR("ConnectionString"), companyId))
            ' With a company id of C1, the request goes to the service base address followed by
            ' /clients?id=C1.
            Dim myHttpRequestMessage = New HttpRequestMessage(HttpMethod.Get, myUri)
            ' The token is added as the complete header value, so whatever prefix the service
            ' expects must already be in it.
            myHttpRequestMessage.Headers.Add("Authorization", token)
            ' Result blocks the calling thread until the service answers, which is why the wait
            ' cursor is set first. A failed send surfaces here as an exception caught below.
            Dim response0 = GlobalVariables.HttpClient1.SendAsync(myHttpRequestMessage).Result
            'If record found return 1, otherwise 2
            If response0.StatusCode = HttpStatusCode.OK Then
                Return 1
            Else
                Return 2
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs on every path, including the early returns, so the cursor is always restored.
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the POST answers 201 Created. Return Nothing in a Boolean function
    ''' gives False, so False also covers a missing service row, a missing company or finance
    ''' manager row, any other status, and an exception.
    ''' </summary>
    Public Function CreateClientCompany(token As String, companyId As String, finManId As String) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dT As DataTable = CType(Application.CustomTables, DataSet).Tables("Services")
            Dim dR As DataRow = dT.Select().FirstOrDefault(Function(p) p("ServiceType") = 50)
            If dR Is Nothing Then Return Nothing

            'Get HRM company from company record
            Dim cs As String = $"SELECT Companies.CompanyName, Companies.Email, Addresses.Address1, Addresses.Address2, Addresses.Address3, Addresses.Postcode, Addresses.City
                                        FROM Companies INNER JOIN
                                        Addresses ON Companies.CompanyId = Addresses.ContactId
                                        Where CompanyId='{Replace(companyId, "'", "''")}'"
            ' Single quotes in the id are doubled so it stays inside the SQL literal. The inner
            ' join means a company with no Addresses row whose ContactId equals its CompanyId
            ' returns no rows and shows the not-found message.
            Dim dTc As DataTable = Application.DataService.DataServer.SQLQuery(cs)
            If dTc.Rows.Count = 0 Then
                MessageBox.Show("Client company record not found")
                Return Nothing
            End If
            ' If the company has several matching addresses, only the first row is used.
            Dim drC As DataRow = dTc.Rows(0)
            'Get HRM Finance Manager record
            Dim ss As String = $"Select DisplayName, Company, Email, MobileTel, Address1, Address2, Address3, Postcode, City, Postcode From Contacts Where ContactId='{Replace(finManId, "'", "''")}'"
            Dim dTf As DataTable = Application.DataService.DataServer.SQLQuery(ss)
            If dTf.Rows.Count = 0 Then
                MessageBox.Show("Finance Manager record not found")
                Return Nothing
            End If
            Dim drF As DataRow = dTf.Rows(0)

            'OK now create format array to add the client
            Dim ListOfClients As New List(Of Client)
            ' Telephone and CompanyName are left unset here, so they are serialized as null.
            Dim addressC As New Address
            addressC.Address1 = drC("Address1").ToString
            addressC.Address2 = drC("Address2").ToString
            addressC.Address3 = drC("Address3").ToString
            addressC.City = drC("City").ToString
            addressC.PostCode = drC("Postcode").ToString

            ' The billing address comes from the finance manager contact, including the mobile
            ' number as telephone and the contact's company name.
            Dim addressF As New Address
            addressF.Address1 = drF("Address1").ToString
            addressF.Address2 = drF("Address2").ToString
            addressF.Address3 = drF("Address3").ToString
            addressF.City = drF("City").ToString
            addressF.Telephone = drF("MobileTel").ToString
            addressF.CompanyName = drF("Company").ToString
            addressF.PostCode = drF("Postcode").ToString

            ' Cost centre 4000, an empty footer and 14 days from invoice date are fixed for every
            ' client. The contact's DisplayName fills both billing name fields.
            Dim co As New Client
            co.ClientCode = companyId
            co.ClientName = drC("CompanyName").ToString
            co.CostCentreCode = "4000"
            co.InvoiceFooterText = ""
            co.Address = addressC
            co.BillingAddress = addressF
            co.BillingEmail = drF("Email").ToString
            co.BillingName = drF("DisplayName").ToString
            co.BillingEmailName = drF("DisplayName").ToString
            co.Valid = True
            co.DefaultPaymentDueDays = 14
            co.PaymentTermsType = "DaysFromInvoiceDate"

            ' The tables are disposed only after every needed value has been copied into the
            ' objects above.
            dTc.Dispose()
            dTf.Dispose()

            ListOfClients.Add(co)

            ' The service receives a JSON array holding one client, for example
            ' [{"clientcode":"C1",...}].
            Dim s As String = JsonConvert.SerializeObject(ListOfClients)
            Dim myHttpContent = New StringContent(s, Encoding.UTF8, "application/json")
            Dim myUri = New Uri(String.Format("{0}/clients", dR("ConnectionString")))
            Dim myHttpRequestMessage = New HttpRequestMessage(HttpMethod.Post, myUri)
            myHttpRequestMessage.Headers.Add("Authorization", token)
            myHttpRequestMessage.Content = myHttpContent
            Dim r1 = GlobalVariables.HttpClient1.SendAsync(myHttpRequestMessage).Result
            ' HttpStatusCode.Created becomes "Created" and then "created", so only status 201
            ' counts as success.
            If String.Equals(r1.StatusCode.ToString.ToLower, "created") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
End Class


''' <summary>
''' Request body for one client, with the JSON key of each property fixed by its attribute.
''' </summary>
Public Class Client
    <JsonProperty("clientcode")> Property ClientCode As String
    <JsonProperty("clientname")> Property ClientName As String
    <JsonProperty("costcentrecode")> Property CostCentreCode As String
    <JsonProperty("invoicefootertext")> Property InvoiceFooterText As String
    <JsonProperty("address")> Property Address As Address
    <JsonProperty("billingaddress")> Property BillingAddress As Address
    <JsonProperty("billingemail")> Property BillingEmail As String
    <JsonProperty("billingname")> Property BillingName As String
    <JsonProperty("billingemailName")> Property BillingEmailName As String
    <JsonProperty("valid")> Property Valid As Boolean
    <JsonProperty("defaultpaymentduedays")> Property DefaultPaymentDueDays As Integer
    <JsonProperty("paymenttermstype")> Property PaymentTermsType As String

End Class


Public Class Address
    <JsonProperty("address1")> Property Address1 As String
    <JsonProperty("address2")> Property Address2 As String
    <JsonProperty("address3")> Property Address3 As String
    <JsonProperty("postcode")> Property PostCode As String
    <JsonProperty("city")> Property City As String
    <JsonProperty("telephone")> Property Telephone As String
    <JsonProperty("companyname")> Property CompanyName As String
End Class
