' Loads and edits named lists of contacts or companies. Each list is kept as rows in the
' Collections table, and the list currently loaded lives in one shared DataTable that callers read
' through ListTable. The constructor first fits the contact query to the columns that actually
' exist in Contacts. GetListContacts or GetCompaniesList then fill the shared table, set
' CurrentType, drop rows outside the allowed locations and, for contacts, optionally add log flag
' and date columns. Log flags need GetLogsDataHistory to have run first, because that call fills
' the log table and the settings view they read. The remaining methods insert and delete
' Collections rows, import contact ids from a one-sheet Excel file, and CloseDown disposes the
' held tables.
Imports ExcelDataReader
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Threading

''' <summary>
''' After the first load, dtList stays the same DataTable object, because later loads clear and
''' merge into it rather than replace it, so anything bound to ListTable keeps pointing at live
''' data.
''' </summary>
Public Class ListsModel
    ''' <summary>
    ''' Read only by AddContactToList, which writes a log entry through it when it is not Nothing.
    ''' </summary>
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' Holds the last spreadsheet read by GetExcelData2; the next read disposes and replaces it.
    ''' </summary>
    Private dsInput As DataSet
    ''' <summary>
    ''' dtList is the loaded list; dtLogs is filled by GetLogsDataHistory and searched by
    ''' AddLogsData.
    ''' </summary>
    Private dtList, dtLogs As DataTable
    ''' <summary>
    ''' 0 after a contact list is loaded or created, 1 after a company list.
    ''' </summary>
    Private currentType1 As Integer
    ''' <summary>
    ''' Written into the TeamId column of rows that AddContactToList and AddCompanyToList insert.
    ''' </summary>
    Private teamId1 As String = ""
    ''' <summary>
    ''' Settings rows with Id=240, built by GetLogsDataHistory; AddLogsData loops over it, so that
    ''' call must come first.
    ''' </summary>
    Private dvSettings As DataView
    ''' <summary>
    ''' Field initializers run before this body, so getContactsList already holds its text when it
    ''' is rewritten here. For example, if Contacts has GDPRStatus but no Embargoed, the select
    ''' gains GDPRStatus after ContactStatus and the embargo condition is removed.
    ''' </summary>
    Public Sub New()
        ' Returns zero, one or two rows, one for each of the two named columns that exists.
        Dim dtChecks = RRdata.DataServer.SQLQuery("select Column_name from information_schema.COLUMNS where table_name ='Contacts' AND (Column_name='Embargoed' or Column_name='GDPRStatus')")
        Dim hasEmbargoed As Boolean = False
        For Each dr As DataRow In dtChecks.Rows
            If String.Equals(dr(0).ToString, "Embargoed") Then
                hasEmbargoed = True
            End If
            ' ContactStatus occurs once in the query, so exactly one extra column is inserted.
            If String.Equals(dr(0).ToString, "GDPRStatus") Then getContactsList = getContactsList.Replace("ContactStatus", "ContactStatus, GDPRStatus")
        Next
        If Not hasEmbargoed Then
            ' The removed text includes its trailing AND, so the WHERE clause still reads
            ' "ItemType=0 AND Collections.ListName ...".
            getContactsList = getContactsList.Replace("(Contacts.Embargoed is null or Contacts.Embargoed='false') AND", "")
        End If
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
    End Sub

    Private currentListName1 As String = ""
    Public Property CurrentListName As String
        Get
            Return currentListName1
        End Get
        Set(ByVal value As String)
            currentListName1 = value
        End Set
    End Property

    Private currentListId1 As String = ""
    Public Property CurrentListId As String
        Get
            Return currentListId1
        End Get
        Set(ByVal value As String)
            currentListId1 = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until the first load or CreateList; after that it is always the same object.
    ''' </summary>
    Public ReadOnly Property ListTable As DataTable
        Get
            Return dtList
        End Get
    End Property

    Public ReadOnly Property CurrentType As Integer
        Get
            Return currentType1
        End Get
    End Property

    Public ReadOnly Property TeamId As String
        Get
            Return teamId1
        End Get
    End Property

    Private currentAccess1 As String = ""
    Public Property CurrentAccess As String
        Get
            Return currentAccess1
        End Get
        Set(ByVal value As String)
            currentAccess1 = value
        End Set
    End Property

    ''' <summary>
    ''' The {0} placeholder takes the list name and {1} the list id. The ListItemId column must stay
    ''' first because it becomes the primary key. AddLogsData writes into columns named by the
    ''' Id=240 settings rows, and a missing column throws, so each of those names must appear among
    ''' the aliased Check1 columns.
    ''' </summary>
    Private getContactsList As String = "SELECT Collections.ListItemId, Contacts.DisplayName, Contacts.FirstName, Contacts.LastName, Contacts.Company,Contacts.JobTitle, Contacts.Type, Contacts.Email, Contacts.Location, Contacts.SubLocation, Contacts.Sector, Contacts.City, Contacts.UserName, Contacts.CurrentSalary, Contacts.ContactId, Contacts.Descriptor, Address1, Address2, Address3,Postcode, Contacts.Newsletter, Contacts.Check1, Contacts.MobileTel, Department, DirectTel, WorkTel, HomeTel, ContactStatus, ContactSource, DateLastCalled, StarRating, CandidateRef, Discipline, LastMailShot, Collections.RegDate as DateAdded,
                                    Check1 as Spec, Check1 as 'Re-Contact', Check1 as 'Referral Call', Check1 as 'Account Development', Check1 as 'New Contact', Check1 as 'Reverse Recruit'
                                    FROM Contacts INNER JOIN Collections ON Contacts.ContactId = Collections.ObjectId Where Collections.ItemType=0 AND (Contacts.Embargoed is null or Contacts.Embargoed='false') AND Collections.ListName = '{0}' AND Collections.ListId = '{1}' Order By LastName"
    ''' <summary>
    ''' The query is built from CurrentListName and listId, so that property must be set before this is called.
    ''' </summary>
    Public Sub GetListContacts(ByVal listId As String, ByVal getLogsData As Boolean)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' On the first load the query result becomes the table and gets its key; later loads
            ' clear it and Merge into it, so the key and any columns added by AddCoreCols survive.
            If dtList Is Nothing Then
                Me.dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getContactsList, SqlText(CurrentListName), SqlText(listId)))
                ' ListItemId is unique per Collections row, so keying on it lets Merge and Refresh
                ' update rows in place.
                dtList.PrimaryKey = New DataColumn() {dtList.Columns(0)}
            Else
                dtList.Rows.Clear()
                dtList.Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getContactsList, SqlText(CurrentListName), SqlText(listId))))
            End If
            currentType1 = 0
            ' Null Newsletter values become False, so the column holds only booleans for display
            ' and for SetNewsletter.
            For Each dr As DataRow In dtList.Rows
                If dr.IsNull("Newsletter") Then
                    dr.Item("Newsletter") = False
                    dr.EndEdit()
                End If
            Next
            ' Filtering runs before enrichment, so the per-row queries in AddCoreCols only run for
            ' rows that remain.
            RemoveByLocation()
            ' CreateList passes False here, so a freshly created list never triggers the log
            ' lookup.
            If CType(RSObjectModel.Application.Settings, Settings).IsSPS And getLogsData = True Then AddLogsData()
            If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then AddCoreCols()
        Catch ex As Exception
            ' Errors are shown rather than rethrown, so dtList can be left partly filled.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each Id=240 settings row supplies a subject prefix in StrValue1 and a day count in
    ''' IntValue1.
    ''' </summary>
    Public Sub GetLogsDataHistory()
        Try
            Cursor.Current = Cursors.WaitCursor
            dvSettings = New DataView(RRdata.dtSettings)
            dvSettings.RowFilter = "Id=240"
            ' The largest day count sets one window for all prefixes. For example, counts of 30
            ' and 90 fetch logs after today minus 90 days; with no settings rows, max stays 0 and
            ' only logs after midnight today are fetched.
            Dim max As Integer = 0
            For Each dr As DataRowView In dvSettings
                If dr.Item("IntValue1") > max Then max = dr.Item("IntValue1")
            Next
            Dim period As Date = Date.Today.AddDays(-max)
            ' The date is written as yyyy-MM-dd, so the text does not depend on the current
            ' culture.
            Dim txt As String = String.Format("Select ItemId, Subject From LogItems Where Tag=50 and LogDate> '{0:yyyy-MM-dd}'", period)
            dtLogs = RRdata.DataServer.SQLQuery(txt)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Sets a True/False flag per contact row and per Id=240 setting, in the column named by that
    ''' setting's StrValue1. Those columns come from the Check1 aliases in getContactsList.
    ''' </summary>
    Private Sub AddLogsData()

        Try
            Cursor.Current = Cursors.WaitCursor

            Dim conId As String
            Dim logName As String
            For Each dr As DataRow In dtList.Rows
                conId = dr.Item("ContactId").ToString
                For Each drV As DataRowView In dvSettings
                    logName = drV.Item("StrValue1").ToString
                    ' Matches on contact id and subject prefix. For example, with StrValue1
                    ' "Spec", a log whose subject is "Spec call" for this contact makes the Spec
                    ' column True. Every prefix uses the window from GetLogsDataHistory, not its
                    ' own day count.
                    Dim drs = dtLogs.Select(String.Format("ItemId='{0}' AND Subject like '{1}*'", conId, logName))
                    If drs.Count = 0 Then
                        dr.Item(logName) = False
                    Else
                        dr.Item(logName) = True
                    End If
                    dr.EndEdit()
                Next
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Adds three date columns to the shared table and fills them per contact with the latest
    ''' matching log or diary date.
    ''' </summary>
    Private Sub AddCoreCols()
        ' Checking only LastLog is enough because all three columns are added together, and the
        ' reused table keeps them across loads.
        If Not dtList.Columns.Contains("LastLog") Then

            Dim col As New DataColumn
            col.DataType = Type.GetType("System.DateTime")
            col.ColumnName = "LastLog"
            dtList.Columns.Add(col)

            col = New DataColumn
            col.DataType = Type.GetType("System.DateTime")
            col.ColumnName = "LastCall"
            dtList.Columns.Add(col)

            col = New DataColumn
            col.DataType = Type.GetType("System.DateTime")
            col.ColumnName = "Meeting"
            dtList.Columns.Add(col)

        End If

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim conId As String
            Dim sql As String
            Dim dt As DataTable
            ' Each row costs three queries: the latest LogItems date with Type 5 or 0 goes to
            ' LastLog, the latest DiaryTable date with Type 10 goes to Meeting, and the latest
            ' LogItems date with Icon=2 goes to LastCall. When a query returns no row, DBNull is
            ' stored.
            For Each dr As DataRow In dtList.Rows
                conId = dr.Item("ContactId").ToString
                sql = String.Format("SELECT TOP (1) LogDate FROM LogItems WHERE (ItemId = '{0}') AND (Type=5 OR Type=0) ORDER BY LogDate DESC", SqlText(conId))
                dt = RRdata.DataServer.SQLQuery(sql)
                If dt.Rows.Count = 0 Then
                    dr.Item("LastLog") = System.DBNull.Value
                Else
                    Dim dr2 As DataRow = dt.Rows(0)
                    dr.Item("LastLog") = CDate(dr2.Item(0))
                End If
                dt.Dispose()

                sql = String.Format("SELECT TOP (1) ItemDate FROM DiaryTable WHERE (ContactId = '{0}') AND Type=10 ORDER BY ItemDate DESC", SqlText(conId))
                dt = RRdata.DataServer.SQLQuery(sql)
                If dt.Rows.Count = 0 Then
                    dr.Item("Meeting") = System.DBNull.Value
                Else
                    Dim dr2 As DataRow = dt.Rows(0)
                    dr.Item("Meeting") = CDate(dr2.Item(0))
                End If
                dt.Dispose()

                sql = String.Format("SELECT TOP (1) LogDate FROM LogItems WHERE (ItemId = '{0}') AND Icon=2 ORDER BY LogDate DESC", SqlText(conId))
                dt = RRdata.DataServer.SQLQuery(sql)
                If dt.Rows.Count = 0 Then
                    dr.Item("LastCall") = System.DBNull.Value
                Else
                    Dim dr2 As DataRow = dt.Rows(0)
                    dr.Item("LastCall") = CDate(dr2.Item(0))
                End If
                dt.Dispose()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Company lists are selected by ListId, while contact lists are selected by ListName and ListId.
    ''' </summary>
    Private getCompanies As String = "SELECT Companies.CompanyId, Companies.CompanyName, Companies.Sector, Companies.CompanyStatus,Companies.Owner, Companies.RegDate, Companies.Country, Companies.Location, Companies.SubLocation,   Companies.Postcode,  Companies.Email, Companies.WebSite, Companies.TelNo, Collections.ListItemId, Collections.RegDate as DateAdded FROM Companies INNER JOIN Collections ON Companies.CompanyId = Collections.ObjectId Where Collections.ListId = '{0}' Order By CompanyName"
    ''' <summary>
    ''' Reuses the table the same way as GetListContacts, but when it creates the table here no
    ''' primary key is set. Merge therefore appends after the clear instead of matching rows.
    ''' </summary>
    Public Sub GetCompaniesList(ByVal listId As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            If dtList Is Nothing Then
                dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getCompanies, SqlText(listId)))
            Else
                dtList.Rows.Clear()
                dtList.Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getCompanies, SqlText(listId))))
            End If
            currentType1 = 1
            ' The company query includes a Location column, which RemoveByLocation requires.
            RemoveByLocation()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing AllowedLocations means no restriction. Otherwise only rows whose lowercased
    ''' Location is in the list are kept. For example, "London" becomes "london" and survives only
    ''' if "london" is listed, and a blank location is removed unless "" is listed.
    ''' </summary>
    Private Sub RemoveByLocation()
        If CType(RSObjectModel.Application.Settings, Settings).AllowedLocations IsNot Nothing Then
            Dim toDelete As New List(Of DataRow)
            Dim location As String
            Dim allLocations As List(Of String) = CType(RSObjectModel.Application.Settings, Settings).AllowedLocations
            ' Rows are collected first and removed afterwards, because removing from Rows inside
            ' this For Each would break the enumeration.
            For Each dr As DataRow In dtList.Rows
                location = dr.Item("Location").ToString.ToLower
                If allLocations.Contains(location) = False Then toDelete.Add(dr)
            Next
            If toDelete.Count > 0 Then
                For Each dr As DataRow In toDelete
                    dtList.Rows.Remove(dr)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a list header row and returns its new key, or "" if the name already exists or the
    ''' insert fails.
    ''' </summary>
    Public Function CreateList(ByVal name As String, ByVal access As String, ByVal teamId As String, ByVal itemType As Integer) As String
        ' The placeholders are out of order: {7} is the unquoted numeric ItemType, and {0} and {6}
        ' both take the same key.
        Dim insertTxt As String = "Insert Into Collections (ListItemId, Username, TeamId, ItemType ,AccessModifier, ListName, RegDate, ListId) Values ('{0}', N'{1}', '{2}', {7}, '{3}', N'{4}', '{5}', '{6}')"
        Try
            'create a new list ID
            Dim dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Select ListName, ListId From Collections Where ListName = '{0}' AND Username = '{1}'", SqlText(name), SqlText(RSObjectModel.Application.LoginName)))
            If dt.Rows.Count > 0 Then
                MessageBox.Show("The list name " + name + " already exists - please choose another name")
                Return ""
            End If
            ' The header row's ListItemId and ListId are the same key. Because it has no ObjectId,
            ' the joins in both load queries leave it out of the results.
            Dim key As String = RSObjectModel.Application.Factory.GetStringKey
            ' The thread culture is switched to en-US for the insert and restored both after it
            ' and in the Catch.
            Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(insertTxt, key, SqlText(RSObjectModel.Application.LoginName), SqlText(teamId), SqlText(access), SqlText(name), Date.Today.ToString("yyyy-MM-ddT00:00:00"), key, itemType.ToString))
            Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
            ' An existing table is only cleared. If there is none yet, an empty load creates one
            ' with the right columns for the list type, 2 meaning contacts.
            If dtList IsNot Nothing Then
                dtList.Rows.Clear()
            Else
                If itemType = 2 Then
                    GetListContacts(key, False)
                Else
                    GetCompaniesList(key)
                End If
            End If
            currentListName1 = name
            currentListId1 = key
            If itemType = 2 Then
                currentType1 = 0
            Else
                currentType1 = 1
            End If
            Return key
        Catch ex As Exception
            Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
            MessageBox.Show(ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Returns True only when the dialog is confirmed and the file has exactly one sheet with rows
    ''' and a ContactId header. The True result does not mean every id was added.
    ''' </summary>
    Public Function InputFromExcel(ByVal listName As String, ByVal listId As String) As Boolean
        Dim form As OpenFileDialog = New OpenFileDialog()
        form.InitialDirectory = RRdata.sMyDocs
        form.Filter = "Excel Files|*.xls;*.xlsx"
        form.RestoreDirectory = True
        form.Title = "Select an Excel Spreadsheet File"
        form.Multiselect = False
        If form.ShowDialog() = DialogResult.Cancel Then
            form.Dispose()
            Return False
        End If
        Dim ok As Boolean = GetExcelData2(form.FileName)
        If Not ok Then
            form.Dispose()
            Return False
        End If
        form.Dispose()
        Dim dt As DataTable
        ' Zero sheets, more than one sheet, an empty sheet or a missing ContactId column each end
        ' with a message and False.
        Dim tblCount As Integer = dsInput.Tables.Count
        Select Case tblCount
            Case 0
                MessageBox.Show("There is no data present")
                Return False
            Case 1
                dt = dsInput.Tables(0)
                If dt.Rows.Count = 0 Then
                    MessageBox.Show("There is no data present")
                    Return False
                End If
                If Not dt.Columns.Contains("ContactId") Then
                    MessageBox.Show("There must be a ContactId column in the spreadsheet")
                    Return False
                End If
            Case Else
                MessageBox.Show("There is more than one worksheet")
                Return False
        End Select
        ' Blank ids are skipped. Ids already in the list show a message each and are skipped, and
        ' ids are not checked against Contacts.
        For Each dr As DataRow In dt.Rows
            If Not String.IsNullOrEmpty(dr("ContactId").ToString) Then AddContactToList(dr("ContactId").ToString, listName, listId)
        Next
        ' Only reached on success; on the earlier returns dsInput stays in place until the next
        ' GetExcelData2 call disposes it.
        dsInput.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Returns False after showing the error message if the file cannot be opened or read.
    ''' </summary>
    Private Function GetExcelData2(ByVal filename As String) As Boolean
        If dsInput IsNot Nothing Then dsInput.Dispose()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Opened read-only, but the open can still fail if another process has locked the
            ' file, and that ends in the Catch.
            Using stream = File.Open(filename, FileMode.Open, FileAccess.Read)
                Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                    ' UseHeaderRow turns the first row into column names, so "ContactId" must
                    ' appear in that first row. With UseColumnDataType off, cells are read untyped
                    ' and ToString gives their text.
                    Me.dsInput = reader.AsDataSet(New ExcelDataSetConfiguration() With
                        {
                            .ConfigureDataTable = Function(tablereader) New ExcelDataTableConfiguration() With
                            {
                                .UseHeaderRow = True
                            },
                            .UseColumnDataType = False
                        })
                End Using
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Returns False, with a message, if the contact is already in the list (same ObjectId and
    ''' ListId) or if any step throws.
    ''' </summary>
    Public Function AddContactToList(ByVal contactId As String, ByVal listName As String, ByVal listId As String) As Boolean
        ' Member rows are always written with ItemType 0 and AccessModifier "Private", which is
        ' what the contact load query selects on.
        Dim insertTxt As String = "Insert Into Collections (ListItemId, Username, TeamId, ItemType ,AccessModifier, ListName, RegDate, ObjectId, ListId) Values ('{0}', N'{1}', '{2}', 0, '{3}', N'{4}', '{5}', '{6}','{7}')"
        Dim sql As String = "Select ListItemId From Collections where ObjectId='{0}' AND ListId='{1}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, SqlText(contactId), SqlText(listId)))
            If dt.Rows.Count > 0 Then
                MessageBox.Show("This contact already exists in the list")
                Return False
            End If
            Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            RRdata.DataSave.SQLNonQuery(String.Format(insertTxt, RSObjectModel.Application.Factory.GetStringKey, SqlText(RSObjectModel.Application.LoginName), SqlText(TeamId), "Private", SqlText(listName), Date.Today.ToString("yyyy-MM-ddT00:00:00"), SqlText(contactId), SqlText(listId)))
            ' The log entry is written after the insert, so a failed insert produces no log.
            If Datasource IsNot Nothing Then Datasource.CreateLog(0, contactId, String.Format("Added to {0} named list", listName), "", 1, Date.Now, "")
            ' If any settings row has Id 136, adding the contact also sets its AgreedToEmail to
            ' 'false'.
            If RRdata.dtSettings.Select.Count(Function(p) p.Item("Id") = 136) > 0 Then
                Dim text As String = String.Format("Update Contacts Set AgreedToEmail='false' Where ContactId='{0}'", SqlText(contactId))
                RRdata.DataSave.SQLNonQuery(text)
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        Finally
            ' Restores the culture on every exit, including the duplicate return, which happens
            ' before the culture was changed.
            Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Same flow as AddContactToList, but with ItemType 1 and no log entry or email flag change.
    ''' </summary>
    Public Function AddCompanyToList(ByVal companyId As String, ByVal listName As String, ByVal listId As String) As Boolean
        Dim insertTxt As String = "Insert Into Collections (ListItemId, Username, TeamId, ItemType ,AccessModifier, ListName, RegDate, ObjectId, ListId) Values ('{0}', N'{1}', '{2}', 1, '{3}', N'{4}', '{5}', '{6}','{7}')"
        Dim sql As String = "Select ListItemId From Collections where ObjectId='{0}' AND ListId='{1}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, SqlText(companyId), SqlText(listId)))
            If dt.Rows.Count > 0 Then
                MessageBox.Show("This company is already in the list")
                Return False
            End If
            Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(insertTxt, RSObjectModel.Application.Factory.GetStringKey, SqlText(RSObjectModel.Application.LoginName), SqlText(TeamId), "Private", SqlText(listName), Date.Today.ToString("yyyy-MM-ddT00:00:00"), SqlText(companyId), SqlText(listId)))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        Finally
            Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
            Cursor.Current = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' The ItemType filter limits the delete to member rows, so a contact list header row (ItemType
    ''' 2) cannot be removed here. dtList is left unchanged, so the caller must remove the row
    ''' itself.
    ''' </summary>
    Public Sub DeleteCollectionRecord(ByVal Id As String)
        Dim deleteTxt As String = "Delete from Collections Where ListItemId='{0}' AND (ItemType=0 OR ItemType=1)"
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(deleteTxt, SqlText(Id)))
    End Sub
    ''' <summary>
    ''' Deletes the header and all members of CurrentListId, then clears the names and the rows.
    ''' dtList must already exist.
    ''' </summary>
    Public Sub DeleteList()
        Dim deleteTxt As String = "Delete From Collections Where ListId='{0}'"
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(deleteTxt, SqlText(CurrentListId)))
        Me.currentListId1 = ""
        Me.currentListName1 = ""
        dtList.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Reloads one contact row by ListItemId and merges it into dtList, which updates the row with
    ''' the same key or adds it. Unlike getContactsList, this query has no embargo filter and no
    ''' GDPRStatus column.
    ''' </summary>
    Public Sub Refresh(ByVal listItemId As String)
        Dim sql As String = String.Format("SELECT Collections.ListItemId, Contacts.DisplayName, Contacts.FirstName, Contacts.LastName, Contacts.Company,Contacts.JobTitle, Contacts.Type, Contacts.Email, Contacts.Location, Contacts.SubLocation, Contacts.Sector, Contacts.City, Contacts.UserName, Contacts.CurrentSalary, Contacts.ContactId, Contacts.Descriptor, Address1, Address2, Address3,Postcode, Contacts.Newsletter, Contacts.Check1, Contacts.MobileTel, Department, DirectTel, WorkTel, HomeTel, ContactStatus, ContactSource, DateLastCalled, StarRating, CandidateRef, Discipline, LastMailShot, Collections.RegDate as DateAdded,
                                    Check1 as Spec, Check1 as 'Re-Contact', Check1 as 'Referral Call', Check1 as 'Account Development', Check1 as 'New Contact', Check1 as 'Reverse Recruit'
                                    FROM Contacts INNER JOIN Collections ON Contacts.ContactId = Collections.ObjectId Where Collections.ListItemId='{0}'", SqlText(listItemId))
        dtList.Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery(sql))
    End Sub
    ''' <summary>
    ''' For each id, updates the database and then the first dtList row with that ContactId. An id
    ''' with no loaded row only changes the database.
    ''' </summary>
    Public Sub SetNewsletter(ByVal items As List(Of String), ByVal state As Boolean)
        If items.Count = 0 Then Exit Sub
        ' String.Format writes the Boolean as 'True' or 'False', text that SQL Server converts to
        ' a bit.
        Dim updText As String = "Update Contacts Set Newsletter = '{0}' Where ContactId = '{1}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            For Each s As String In items
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(updText, state, SqlText(s)))
                For Each dr As DataRow In dtList.Rows
                    If String.Equals(dr("ContactId").ToString, s) Then
                        If dr IsNot Nothing Then dr.Item("Newsletter") = state
                        dr.EndEdit()
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the held tables and view without setting those fields to Nothing.
    ''' </summary>
    Public Sub CloseDown()
        If dtList IsNot Nothing Then dtList.Dispose()
        If dvSettings IsNot Nothing Then dvSettings.Dispose()
        If dtLogs IsNot Nothing Then dtLogs.Dispose()

        Datasource = Nothing
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal. For example, O'Brien
    ''' becomes O''Brien, and Nothing becomes "".
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function
End Class
