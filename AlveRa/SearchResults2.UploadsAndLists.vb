' Exports and organises the rows selected in the form's result grid. It pushes contacts to three
' e-mail services, writes a CSV for users without an API key, keeps per-user hot lists and named
' lists, and filters the candidate view. Every selection handler maps a grid row to its data
' through BindingSource1(rw.Index), so grid order must match the binding source's order. The
' dotdigital and E-Shot paths follow one shape: check the service record and data member, build a
' payload, add one LogItems activity row per exported contact to a sub-dataset, save those
' changes, then hand off the payload. The eshotCSVFile field switches EShotFileUpload between
' uploading and file output, and regDate with currentConsultant drives FilterCandidates.
Imports Microsoft.Office.Interop
Imports System.IO
Imports Invoicing
Imports Newtonsoft.Json

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Advances the bound position by one and returns the CompanyId of the row now current. It
    ''' returns an empty string when Companies has no rows or any step throws. BindingSource clamps
    ''' Position to the last item, so on the final row repeated calls keep returning the same id.
    ''' </summary>
    Public Function Forward() As String
        Try
            Dim dt As DataTable = dsData.Tables("Companies")
            If dt.Rows.Count = 0 Then Return ""

            BindingSource1.Position += 1
            Dim maxPos As Integer = dt.Rows.Count - 1
            If iCurrentPosition > maxPos Then BindingSource1.Position = maxPos
            Return BindingSource1.Current("CompanyId")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return ""
    End Function

#Region " Output Results "
    ''' <summary>
    ''' Queues each selected contact on a SendGridEmailer and sends them in one call after the loop.
    ''' Nothing is sent unless the grid shows Contacts and at least one row is selected.
    ''' </summary>
    Public Sub SendGridUpload()

        Try
            If DataGridView1.SelectedRows.Count = 0 Then
                MessageBox.Show("There are no E-Mail recipients selected for sending")
                Exit Sub
            End If
            If BindingSource1.DataMember <> "Contacts" Then
                MessageBox.Show("You can only E-Mail clients or candidates")
                Exit Sub
            End If

            Dim EMailer As New SendGridEmailer
            Cursor.Current = Cursors.WaitCursor

            For Each rw As DataGridViewRow In DataGridView1.SelectedRows
                Dim drv As DataRowView = BindingSource1(rw.Index)

                ' With IsCore set, contacts that have not agreed to e-mail are skipped; otherwise
                ' consent is not checked here.
                If IsCore Then
                    If CType(drv("AgreedToEMail"), Boolean) = False Then Continue For
                End If

                ' Addresses containing !, ? or an apostrophe are dropped, then blank ones; only
                ' ContactId, the trimmed address and the name fields go to the emailer.
                If (drv("EMail").ToString.Contains("!") Or drv("EMail").ToString.Contains("?") Or drv("Email").ToString.Contains("'")) = True Then Continue For
                If String.IsNullOrEmpty(drv("Email").ToString.Trim) = True Then Continue For
                EMailer.AddRecipients(drv("ContactId").ToString, drv("Email").ToString.Trim, drv("Title").ToString, drv("DisplayName").ToString, drv("FirstName").ToString, drv("LastName").ToString)
            Next

            ' Send runs even if every row was skipped, so the emailer may hold no recipients.
            EMailer.Send()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs after success or a caught exception, so the wait cursor set above is reset
            ' either way.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes the selected contacts to a temporary file with a fixed 13-column header and logs an
    ''' activity row for each contact written. It saves those rows and then uploads the file to the
    ''' given address book. The activity is saved before the upload, so logged contacts remain even
    ''' when the upload reports failure.
    ''' </summary>
    Public Sub DotDigital(addressBook As String, addressBookId As Integer, account As String)

        'Make sure we have a dotdigital service record
        If RSObjectModel.Application.CustomTables.Tables("Services").Select("ServiceType=43").Length = 0 Then
            MessageBox.Show("You must have an account to use the dotdigital emailing service")
            Exit Sub
        End If
        If BindingSource1.DataMember <> "Contacts" Then
            MessageBox.Show("You can only E-Mail clients or candidates")
            Exit Sub
        End If
        If DataGridView1.SelectedRows.Count = 0 Then
            MessageBox.Show("There are no E-Mail recipients selected for sending")
            Exit Sub
        End If

        Dim ArrayList As New ArrayList
        ArrayList.Add("LogItems")
        Dim dsView As DataSet = RRdata.DataProperties.GetSubDataSet(ArrayList)
        Dim dtView As DataTable = dsView.Tables("LogItems")

        ' The file name comes from a fresh factory key and is registered for deletion before the
        ' file is opened, so it is queued for cleanup even if writing fails.
        Dim fName As String = Path.GetTempPath + RSObjectModel.Application.Factory.GetStringKey + ".txt"
        Datasource.AddToDeleteList(fName)
        Dim sw As New StreamWriter(fName)
        sw.WriteLine("Email,FirstName,LastName,FullName,Salutation,Type,Postcode,Location,RSContactId,optInType,EmailType,JobTitle,Company")

        Dim drv As DataRowView, dr As DataRow
        Dim Counter As Integer = 0
        Cursor.Current = Cursors.WaitCursor

        Try
            For Each rw As DataGridViewRow In DataGridView1.SelectedRows
                drv = BindingSource1(rw.Index)
                If String.IsNullOrEmpty(drv("Email").ToString.Trim) = True Then Continue For
                ' Unlike SendGridUpload, apostrophes are kept here; only blank addresses and ones
                ' containing ! or ? are skipped.
                If drv("EMail").ToString.Contains("!") Or drv("EMail").ToString.Contains("?") = True Then Continue For

                sw.WriteLine(drv("Email").ToString.Trim.Replace(",", "").Replace(" ", "") + "," +
                             drv("FirstName").ToString.Trim.Replace(",", "") + "," +
                             drv("LastName").ToString.Trim.Replace(",", "") + "," +
                             drv("DisplayName").ToString.Trim.Replace(",", "") + "," +
                             drv("Title").ToString.Trim + "," +
                             drv("Type").ToString.Trim + "," +
                             drv("Postcode").ToString.Trim + "," +
                             drv("Location").ToString + "," +
                             drv("ContactId").ToString + ",Single,Html," + drv("JobTitle").ToString + "," + drv("Company").ToString)

                'Add to the contact activity
                dr = dtView.NewRow
                ' The first two LogItems columns are filled by position with a new key and the
                ' contact id, so the table must keep that column order.
                dr(0) = RSObjectModel.Application.Factory.GetStringkey
                dr(1) = drv("ContactId").ToString
                dr("LogDate") = Date.Now
                dr("Subject") = "E-Mailed via dotdigital using account " + account + "/" + addressBook

                dr("Type") = OutlookCategories.Standard
                dr("ShortUser") = RSObjectModel.Application.ShortUser
                dr("Icon") = ActivityTypeDescriptor.Contacts
                dr("HasLogData") = False
                dtView.Rows.Add(dr)

                Counter += 1
            Next

            ' The writer is closed before the upload so the whole file is on disk when it is sent.
            sw.Flush()
            sw.Close()
            sw.Dispose()

            'Save the contact activity
            RRdata.DataSave.SaveData(dsView.GetChanges)
            dsView.Dispose()

            ' SendFile's Boolean result only chooses the message shown; no retry is made.
            Dim DD As New DotDigital(account)

            If DD.SendFile(fName, addressBookId) = True Then
                MessageBox.Show("Contacts uploaded to dotdigital")
            Else
                MessageBox.Show("Upload failed")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the E-Shot export with eshotCSVFile set, which skips the API-key check and the group
    ''' lookup and saves a CSV in the Documents folder instead of uploading. The flag is cleared
    ''' afterwards so later direct EShotFileUpload calls upload again.
    ''' </summary>
    Public Sub CreateCSV(accountName As String, notify As Boolean) 'For non account users - creates a CSV
        eshotCSVFile = True
        EShotFileUpload(accountName, notify)
        eshotCSVFile = False

    End Sub

    ''' <summary>
    ''' Gathers the selected contacts into an Email,Firstname,Lastname CSV. It then either uploads
    ''' the CSV to a named E-Shot group or, when eshotCSVFile is set, saves it as a file. The
    ''' service record's authorisation code is a fallback: a settings row with Id 250 for the
    ''' account replaces it, and a row with Id 132 supplies the sub-account id and default flag.
    ''' </summary>
    Public Sub EShotFileUpload(accountName As String, notify As Boolean)
        'Check the user has an E-Shot account
        Dim eShotServices() As DataRow = RRdata.dtServices.Select("ServiceType=19")
        If eShotServices.Length = 0 Then
            MessageBox.Show("You must have an account to use the E-Shot emailing service")
            Exit Sub
        End If

        Dim authCode As String = eShotServices(0)("AuthorisationCode").ToString
        ' A missing key blocks uploading but not CSV output.
        If String.IsNullOrEmpty(authCode) And eshotCSVFile = False Then
            MessageBox.Show("You must have an API key to use the E-Shot service")
            Exit Sub
        End If

        If BindingSource1.DataMember <> "Contacts" Then
            MessageBox.Show("You can only E-Mail clients Or candidates")
            Exit Sub
        End If
        If DataGridView1.SelectedRows.Count = 0 Then
            MessageBox.Show("There are no E-Mail recipients selected for sending")
            Exit Sub
        End If

        Dim accountId As Integer = 0
        Dim isDefault As Integer = 0
        ' Apostrophes in the account name are doubled to keep the DataTable.Select filter valid,
        ' so A'B is matched as 'A''B'.
        Dim settingsFilter As String = String.Format("Id=132 And StrValue1='{0}'", accountName.Replace("'", "''"))
        Dim stngs() As DataRow = RRdata.dtSettings.Select(settingsFilter)
        If stngs.Length > 0 Then
            ' StrValue2 is converted implicitly to Integer before the Try block, so a non-numeric
            ' value raises an exception this method does not catch.
            accountId = stngs(0)("StrValue2").ToString
            isDefault = CInt(stngs(0)("IntValue1").ToString)
        End If

        'Get the API key
        settingsFilter = String.Format("Id=250 And StrValue1='{0}'", accountName.Replace("'", "''"))
        stngs = RRdata.dtSettings.Select(settingsFilter)
        If stngs.Length > 0 Then
            authCode = stngs(0)("StrValue2").ToString
        End If

        'Get the name of the new group
        Dim groupName As String = InputBox("Please enter the name of a new or existing list to receive the contacts")
        ' InputBox returns an empty string on Cancel, so cancelling ends the export before any
        ' work is done.
        If String.IsNullOrEmpty(groupName) = True Then
            MessageBox.Show("No group (list) name entered - posting cancelled")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        'Check if group name exists. Create if not. Return Group Id (a CSV file, made without a key, needs none)
        Dim groupId As Integer = If(eshotCSVFile, 0, GetSetGroupName(authCode, accountId, groupName))
        If groupId = 0 And eshotCSVFile = False Then
            MessageBox.Show("Error creating E-Shot List")
            Exit Sub
        End If

        Dim ArrayList As New ArrayList
        ArrayList.Add("LogItems")
        Dim dsView As DataSet = RRdata.DataProperties.GetSubDataSet(ArrayList)
        Dim dtView As DataTable = dsView.Tables("LogItems")

        'Extract export fields and upload a CSV file to the group
        Dim sb As New Text.StringBuilder
        sb.Append("Email,Firstname,Lastname" + Environment.NewLine)

        Dim drv As DataRowView, dr As DataRow
        Dim Counter As Integer = 0

        Dim email As String
        Try
            For Each rw As DataGridViewRow In DataGridView1.SelectedRows
                drv = BindingSource1(rw.Index)
                email = drv("Email").ToString.Trim.ToLower
                If String.IsNullOrEmpty(email) Then Continue For
                If email.StartsWith("mailto:") Then email = email.Replace("mailto:", "")
                If email.Contains("!") Or email.Contains("?") Then Continue For
                ' Only addresses that pass CheckEmailAddress.IsValidEmail reach the CSV and the
                ' activity log.
                If CheckEmailAddress.IsValidEmail(email) = False Then Continue For

                ' Commas are stripped from all three fields. Apostrophes are removed from first
                ' names but turned into underscores in last names, so A'B is written as AB in the
                ' first column and A_B in the last.
                sb.Append(email.Replace(",", "").Replace(" ", "") + "," +
                             drv("FirstName").ToString.Trim.Replace(",", "").Replace("'", "") + "," +
                             drv("LastName").ToString.Trim.Replace(",", "").Replace("'", "_") + Environment.NewLine)

                'Add to the contact activity
                dr = dtView.NewRow
                dr(0) = RSObjectModel.Application.Factory.GetStringkey
                dr(1) = drv("ContactId").ToString
                dr("LogDate") = Date.Now
                dr("Subject") = "E-Mailed via E-Shot using account " + accountName + "/" + groupName
                dr("Type") = OutlookCategories.Standard
                dr("ShortUser") = RSObjectModel.Application.ShortUser
                dr("Icon") = ActivityTypeDescriptor.Contacts
                dr("HasLogData") = False
                dtView.Rows.Add(dr)

                Counter += 1
            Next

            'Write out the CSV file and upload it to the group
            If eshotCSVFile = True Then 'Taking a straight CSV file
                Dim fName As String = Path.GetTempPath() + RSObjectModel.Application.Factory.GetStringKey + ".csv"
                Dim sw As New StreamWriter(fName)
                sw.Write(sb.ToString)
                sw.Flush()
                sw.Close()
                sw.Dispose()

                Dim fileName As String = InputBox("Please enter a file name for the CSV file. It will be in your Documents folder")
                If String.IsNullOrEmpty(fileName) Then Exit Sub
                File.Move(fName, RRdata.sMyDocs + "\" + fileName + ".csv")
                MessageBox.Show("File " + RRdata.sMyDocs + "\" + fileName + ".csv created")
                Exit Sub
            End If
            ' The contacts go up as one CSV string; the activity rows are saved only if this call
            ' returns without throwing.
            UploadContacts2(sb.ToString, authCode, accountId, groupId, isDefault, notify)

            'Save the contact activity
            RRdata.DataSave.SaveData(dsView.GetChanges)
            dsView.Dispose()

        Catch ex As Exception
            MessageBox.Show("EShotFileUpload failed " + ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Looks up an E-Shot group by name, ignoring case, among the first 50 the Groups endpoint
    ''' returns. If none matches, it creates the group and returns the new ID. Both requests send
    ''' the key as "Token " plus the key and block on .Result, so the calling thread waits for the
    ''' service.
    ''' </summary>
    Private Function GetSetGroupName(apiKey As String, accountId As Integer, groupName As String) As Integer

        'Check if group exists - return Id if it does
        Dim uri_Group As New Uri(System.Configuration.ConfigurationManager.AppSettings("EShotHost") & "/Groups?$top=50")
        Dim encoded As String = "Token " + apiKey

        Using client As New Net.Http.HttpClient
            Dim requestMessage As New Net.Http.HttpRequestMessage(Net.Http.HttpMethod.Get, uri_Group)
            requestMessage.Headers.Add("Authorization", encoded)
            Dim responseTask = client.SendAsync(requestMessage)
            Dim response As EShotGroups = JsonConvert.DeserializeObject(Of EShotGroups)(responseTask.Result.Content.ReadAsStringAsync().Result.ToString())

            For Each Grp As Value In response.Value
                If String.Equals(Grp.Name.ToLower, groupName.ToLower) = True Then
                    Return Grp.ID
                End If
            Next

            'Create group
            Dim newMessage As New Net.Http.HttpRequestMessage(Net.Http.HttpMethod.Post, New Uri(System.Configuration.ConfigurationManager.AppSettings("EShotHost") & "/Groups"))
            newMessage.Headers.Add("Authorization", encoded)
            newMessage.Headers.Add("Accept", "application/json")
            newMessage.Headers.Add("OData-Version", "4.0")

            'Post new group details
            Dim collValues As New List(Of KeyValuePair(Of String, String))
            collValues.Add(New KeyValuePair(Of String, String)("SubaccountID", accountId))
            collValues.Add(New KeyValuePair(Of String, String)("Name", groupName))
            Dim content = New Net.Http.FormUrlEncodedContent(collValues)
            newMessage.Content = content
            Dim newTask = client.SendAsync(newMessage)
            Dim newResponse As NewGroupResponse = JsonConvert.DeserializeObject(Of NewGroupResponse)(newTask.Result.Content.ReadAsStringAsync().Result.ToString())
            newMessage.Dispose()
            Return newResponse.ID
        End Using
    End Function

    ''' <summary>
    ''' Writes every grid row with a non-blank address, not just the selected ones, to a temp file
    ''' as quoted DisplayName, Email and FirstName values. It returns the path, or Nothing after
    ''' showing the error.
    ''' </summary>
    Private Function GetCSVFile() As String
        Try
            Dim fName As String = Path.GetTempFileName
            Dim sw As New StreamWriter(fName)

            Dim drv As DataRowView
            For Each rw As DataGridViewRow In DataGridView1.Rows
                drv = BindingSource1(rw.Index)
                If String.IsNullOrEmpty(drv("Email").ToString.Trim) = True Then Continue For
                sw.WriteLine("""" + drv("DisplayName").ToString + """,""" + drv("Email").ToString + """,""" + drv("FirstName").ToString + """")
            Next

            sw.Flush()
            sw.Close()

            Return fName

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Adds each selected row to the current user's hot list, using the row's first column as the
    ''' object id. Contacts get type 0 and other non-vacancy tables get type 1.
    ''' </summary>
    Public Sub AddToHotList()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If BindingSource1.DataMember = "Vacancies" Then Exit Sub

        Dim ListedItem As DataRowView
        Dim Counter As Integer = 0
        Dim HotListType As Integer = 1
        If BindingSource1.DataMember = "Contacts" Then HotListType = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            For Each rw As DataGridViewRow In DataGridView1.SelectedRows
                ListedItem = BindingSource1(rw.Index)
                ' Deleting before inserting keeps one row per type, user and object, so re-adding
                ' an item does not duplicate it; quotes are doubled inside the SQL literals.
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From HotLists Where Type = {0} AND Username = '{1}' AND ObjectId = '{2}'", HotListType, Replace(RSObjectModel.Application.LoginName, "'", "''"), Replace(ListedItem(0).ToString, "'", "''")))
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Insert Into HotLists (HotListId, ObjectId, Username, Type) Values('{0}','{1}',N'{2}',{3})", RSObjectModel.Application.Factory.GetStringKey, Replace(ListedItem(0).ToString, "'", "''"), Replace(RSObjectModel.Application.LoginName, "'", "''"), HotListType))
                Counter += 1
            Next
            ' The count includes items that were already on the list.
            MessageBox.Show(Counter.ToString + " Items added to HotList ")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected rows from the user's hot list with the same type rule and delete
    ''' statement as AddToHotList; it needs an active search on the controller.
    ''' </summary>
    Public Sub RemoveFromHotList()
        If Me.Controller.ActiveSearch Is Nothing Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If BindingSource1.DataMember = "Vacancies" Then Exit Sub

        Dim Counter As Integer = 0
        Dim ListedItem As DataRowView
        Dim HotListType As Integer = 1
        If BindingSource1.DataMember = "Contacts" Then HotListType = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            For Each rw As DataGridViewRow In DataGridView1.SelectedRows
                ListedItem = BindingSource1(rw.Index)
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From HotLists Where Type = {0} AND Username = '{1}' AND ObjectId = '{2}'", HotListType, Replace(RSObjectModel.Application.LoginName, "'", "''"), Replace(ListedItem(0).ToString, "'", "''")))
                Counter += 1
            Next
            ' Counts the rows processed, whether or not a hot-list row existed for them.
            MessageBox.Show(Counter.ToString + " Items removed from HotList ")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Limits the contacts view to recent registrations; for days = 30 the cutoff is set to 30 days
    ''' before now.
    ''' </summary>
    Private Sub OnPeriodResults(days As Integer)
        If BindingSource1.DataMember <> "Contacts" Then Exit Sub
        regDate = Date.Now.AddDays(-days)
        FilterCandidates()
    End Sub

    Private Sub OnSelectedConsultant(cons As String)
        If BindingSource1.DataMember <> "Contacts" Then Exit Sub
        currentConsultant = cons
        FilterCandidates()
    End Sub

    Private Sub OnAllResults()
        If BindingSource1.DataMember <> "Contacts" Then Exit Sub
        ' Assigning Nothing gives Date.MinValue, which FilterCandidates treats as no date limit.
        regDate = Nothing
        FilterCandidates()
    End Sub

    ''' <summary>
    ''' Rebuilds the filter from scratch: Descriptor 2 rows whose Username starts with
    ''' currentConsultant, plus a RegDate cutoff when regDate is set. With an empty consultant the
    ''' Like pattern is just '*'. Formatting regDate as dd MMM yyyy drops the time, so the cutoff
    ''' falls at the start of that day.
    ''' </summary>
    Private Sub FilterCandidates()
        BindingSource1.RemoveFilter()
        BindingSource1.Filter = String.Format("Descriptor = 2 AND Username Like '{0}*'", currentConsultant)

        If regDate <> Nothing Then
            BindingSource1.Filter += String.Format(" AND RegDate >= '{0}'", regDate.ToString("dd MMM yyyy"))
        End If
    End Sub

    ''' <summary>
    ''' Creates a private named list from the selected contacts, or hands Companies searches to
    ''' OutputCompaniesToNewList; other search tables are refused. The list type passed to
    ''' CreateList is 2 here and 4 for companies.
    ''' </summary>
    Public Sub OutputToNewList()
        If Me.Controller.ActiveSearch Is Nothing Then Exit Sub
        If Me.Controller.ActiveSearch.SearchTable = "Companies" Then
            OutputCompaniesToNewList() : Exit Sub
        End If
        If Me.Controller.ActiveSearch.SearchTable <> "Contacts" Then
            MessageBox.Show("Named lists are for Contacts or Companies only") : Exit Sub
        End If
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        If DataGridView1.Columns.Contains("ContactId") = False Then
            MessageBox.Show("You need to have a ContactId column in the search results to output to a list")
            Exit Sub
        End If

        Dim listName As String = InputBox("Please enter the name of the new list", "New List")
        If String.IsNullOrEmpty(listName) Then Exit Sub

        ' The ListsModel is created on first use and then kept in the Model field.
        If Model Is Nothing Then Model = New ListsModel

        Dim strUserAccess As String = "Private"
        Dim newListId As String = Model.CreateList(listName, strUserAccess, "", 2)
        ' An empty id from CreateList stops the export before any contact is added.
        If String.IsNullOrEmpty(newListId) Then Exit Sub

        For Each rw As DataGridViewRow In DataGridView1.SelectedRows
            ' Members are added by Model.CurrentListName and CurrentListId, not newListId, so this
            ' relies on the model's current list being the one just created.
            Model.AddContactToList(DataGridView1.Rows(rw.Index).Cells("ContactId").Value.ToString, Model.CurrentListName, Model.CurrentListId)
        Next
        MessageBox.Show(DataGridView1.SelectedRows.Count.ToString + " items added to " + Model.CurrentListName)
    End Sub

    ''' <summary>
    ''' Follows the same flow as OutputToNewList for companies, keyed on the CompanyId column and
    ''' list type 4.
    ''' </summary>
    Private Sub OutputCompaniesToNewList()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If DataGridView1.Columns.Contains("CompanyId") = False Then
            MessageBox.Show("You need to have a CompanyId column in the search results to output to a list")
            Exit Sub
        End If

        Dim listName As String = InputBox("Please enter the name of the new list", "New Companies List")
        If String.IsNullOrEmpty(listName) Then Exit Sub

        If Model Is Nothing Then Model = New ListsModel
        Dim strUserAccess As String = "Private"
        Dim newListId As String = Model.CreateList(listName, strUserAccess, "", 4)
        If String.IsNullOrEmpty(newListId) Then Exit Sub

        For Each rw As DataGridViewRow In DataGridView1.SelectedRows
            Model.AddCompanyToList(DataGridView1.Rows(rw.Index).Cells("CompanyId").Value.ToString, Model.CurrentListName, Model.CurrentListId)
        Next
        ' Reports the selection count, not a count of confirmed additions.
        MessageBox.Show(DataGridView1.SelectedRows.Count.ToString + " items added to " + Model.CurrentListName)
    End Sub

End Class
