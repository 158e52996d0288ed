''' <summary>
''' Backs a company view: it binds to the active document's data object, caches the company being
''' shown (companyId1 and companyName1), and carries out the view's requests to select tree nodes,
''' open forms, drop items, rename, detach or merge companies. The constructor caches the data set
''' and subscribes to OnOpenCompany, which sets companyId1; CloseDown detaches that handler and
''' releases the view and data object. NodeSelected records the node type and id in currentItem and
''' currentId, and MergeCompany later reads them as the company to fold into companyId1. Edits to
''' branch links, contacts, names and vacancies raise ShowCompanyTree or ItemAdded so the view can
''' redraw.
''' </summary>
Public Class CompanyController
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Read once from application settings in the constructor.
    ''' </summary>
    Private showCandidates As Boolean = False
    Private uiObject As Company2
    Private companyName1 As String = "No Name"
    Private companyId1 As String
    Private location As String
    Private showLocation As Boolean = False
    ''' <summary>
    ''' Node type of the last selection whose item was above zero; -1 means none. MergeCompany acts
    ''' only when this is 3 and resets it to -1, and currentId to "", when it finishes.
    ''' </summary>
    Private currentItem As Integer = -1
    Private currentId As String = ""
    Private WithEvents ContextMenu1 As New ContextMenu


    ''' <summary>
    ''' Raised by ItemDrop with the type and id of the row just attached: a contact passes its
    ''' column 1 and column 0, a branch passes 3 and a vacancy passes 4.
    ''' </summary>
    Public Event ItemAdded(ByVal item As Integer, ByVal Id As String)


    ''' <summary>
    ''' Raised after branch links, names or a merge change, and when a company row had to be fetched
    ''' from the server, so the view rebuilds its tree.
    ''' </summary>
    Public Event ShowCompanyTree()


    ''' <summary>
    ''' Takes the active document's data object and registers this controller with it through
    ''' RegisterForClose. The OnOpenCompany handler added here stays attached until CloseDown
    ''' removes it.
    ''' </summary>
    Public Sub New(ByRef sender As Company2)
        uiObject = sender
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Datasource.RegisterForClose(Me)
        dsData = Datasource.GetDataSet
        showCandidates = RSObjectModel.Application.Settings.ShowCandidatesInCompany
        AddHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
    End Sub

    Public ReadOnly Property Parent() As Company2
        Get
            Return uiObject
        End Get
    End Property

    Public Property ShowLocations() As Boolean
        Get
            Return showLocation
        End Get
        Set(ByVal Value As Boolean)
            showLocation = Value
        End Set
    End Property

    Public Property CompanyName() As String
        Get
            Return companyName1
        End Get
        Set(ByVal Value As String)
            companyName1 = Value
        End Set
    End Property

    Public Property CompanyLocation() As String
        Get
            Return location
        End Get
        Set(ByVal Value As String)
            location = Value
        End Set
    End Property

    Public Property CompanyId() As String
        Get
            Return companyId1
        End Get
        Set(ByVal Value As String)
            companyId1 = Value
        End Set
    End Property


    ''' <summary>
    ''' The handler is removed while Datasource still holds the object; clearing Datasource first
    ''' would leave RemoveHandler with nothing to detach from.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
        uiObject = Nothing
        Datasource = Nothing
    End Sub

    ''' <summary>
    ''' Folds the company last picked through NodeSelected (currentId) into the shown company
    ''' (companyId1). Its contacts are moved with the shown company's phone number, and contacts
    ''' whose column 1 is 1 also move their vacancies and interviews and take the shown company's
    ''' main address. Log items and attachments are repointed, both companies get a log entry and
    ''' the branch link is dropped; deleting the incoming company itself is offered afterwards.
    ''' </summary>
    Public Sub MergeCompany()
        ' Any selection other than a type 3 node leaves all data unchanged.
        If currentItem = 3 Then
            Dim absorbingCompany As DataRow = Datasource.CompaniesTable.Rows.Find(companyId1)
            Dim incomingCompany As DataRow = Datasource.CompaniesTable.Rows.Find(currentId)
            Dim contacts() As DataRow
            ' One view over the vacancies table is reused; its RowFilter is reset for each contact
            ' before rows are edited.
            Dim dv As New DataView(Datasource.VacanciesTable)
            For Each drContact As DataRow In Datasource.ContactsTable.Rows
                If drContact("Companyid").ToString = currentId Then
                    drContact("CompanyId") = companyId1
                    drContact("Company") = companyName1
                    drContact("WorkTel") = absorbingCompany("TelNo").ToString
                    drContact("DirectTel") = ""
                    ' Only contacts whose column 1 holds 1 get the vacancy, address and interview
                    ' updates; the rest change just company and phone fields.
                    If drContact(1) = 1 Then
                        dv.RowFilter = String.Format("ContactId = '{0}'", CStr(drContact(0)))
                        For Each drv As DataRowView In dv
                            drv("Company") = companyName1
                            drv("CompanyId") = companyId1
                            drv.EndEdit()
                        Next
                        Dim groupTable As DataTable = dsData.Tables("Addresses")
                        ' The main address is looked up in Addresses with the absorbing company's
                        ' id as ContactId and Department 'Main'; when none is found the contact
                        ' keeps its own address.
                        Dim filter As String = String.Format("ContactId = '{0}' AND Department = 'Main'", companyId1)
                        Dim rowsForMain() As DataRow = groupTable.Select(filter)
                        If rowsForMain.Length > 0 Then
                            drContact("Address1") = rowsForMain(0)("Address1").ToString
                            drContact("Address2") = rowsForMain(0)("Address2").ToString
                            drContact("Address3") = rowsForMain(0)("Address3").ToString
                            drContact("City") = rowsForMain(0)("City").ToString
                            drContact("County") = rowsForMain(0)("County").ToString
                            drContact("Country") = rowsForMain(0)("Country").ToString
                            drContact("Postcode") = rowsForMain(0)("Postcode").ToString
                        End If
                        ' Interviews whose ClientId equals the contact id take the absorbing
                        ' company's name.
                        contacts = dsData.Tables("Interviews").Select(String.Format("ClientId = '{0}'", CStr(drContact(0))))
                        If contacts.Length > 0 Then
                            For Each dc As DataRow In contacts
                                dc("Company") = companyName1
                                dc.EndEdit()
                            Next
                        End If

                    End If
                    drContact.EndEdit()
                End If
            Next
            ' Log entries and attachments keyed by the incoming id are repointed, so the history
            ' follows into the absorbing company.
            For Each dsL As DataRow In dsData.Tables("LogItems").Rows
                If dsL("ItemId").ToString = currentId Then
                    dsL("ItemId") = companyId1
                    dsL.EndEdit()
                End If
            Next
            For Each drAt As DataRow In dsData.Tables("Attachments").Rows
                If drAt("Id").ToString = currentId Then
                    drAt("Id") = companyId1
                    drAt.EndEdit()
                End If
            Next

            Datasource.CreateLog(LogType.Company, currentId, incomingCompany("CompanyName").ToString & " merged", "", 1, Date.Now, "")
            Datasource.CreateLog(LogType.Company, companyId1, incomingCompany("CompanyName").ToString & " merged", "", 1, Date.Now, "")
            ' Only the first branch link found for the incoming id is deleted.
            Dim drs() As DataRow = dsData.Tables("BranchCompanies").Select(String.Format("BranchCompanyId = '{0}'", currentId))
            If drs.Length > 0 Then
                drs(0).Delete()
            End If
            Dim dsComp As DataSet = Nothing
            Try
                Cursor.Current = Cursors.WaitCursor
                ' The question comes after every merge edit is made, so answering No keeps the
                ' incoming company row while its contacts and history already point at the
                ' absorbing company.
                If MessageBox.Show("Company merged successfully - Do you want to delete the incoming company ?", "Merge Company", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim params As New ArrayList()
                    params.Add("Companies")
                    ' The sub data set built for "Companies" gives a table whose first entry
                    ' receives the imported row for the archive file.
                    dsComp = RRdata.DataProperties.GetSubDataSet(params)
                    ' The incoming row is made Unchanged so that the copy imported for the Deleted
                    ' archive carries no pending edits and the deleted company is not saved again.
                    incomingCompany.AcceptChanges()
                    dsComp.Tables(0).ImportRow(incomingCompany)
                    ' Before the row is deleted, a copy is saved as XML under Deleted\, named
                    ' after the company and its id with slashes removed so the name cannot add folders.
                    RRdata.DataFiles.SaveDataSet("Deleted\" & incomingCompany("CompanyName").ToString.Replace("\", "").Replace("/", "") & " " & currentId.Replace("\", "").Replace("/", "") & ".xml", dsComp)
                    Dim Query As String = "Delete From Companies Where CompanyId = '{0}'"
                    ' Single quotes in the id are doubled so it stays one SQL literal.
                    RRdata.DataSave.SQLNonQuery(String.Format(Query, currentId.Replace("'", "''")))
                    Datasource.CreateLog(LogType.Company, companyId1, incomingCompany("CompanyName").ToString & " deleted", "", 1, Date.Now, "")
                    ' The application is told of the removal with the company's name, its table
                    ' and its id.
                    Dim iarg2 As New RSObjectModel.RSItemArgs(CStr(incomingCompany("CompanyName")), "Companies", currentId, 0)
                    RSObjectModel.Application.Delete(Me, iarg2)
                End If
            Catch ex As Exception
                ' Any error is shown; the Finally block still disposes the archive set and
                ' restores the cursor, and the selection reset and tree refresh below run in every
                ' case.
                MessageBox.Show(ex.ToString)
            Finally
                If dsComp IsNot Nothing Then
                    dsComp.Dispose()
                End If
                Cursor.Current = Cursors.Default
            End Try
            currentId = ""
            currentItem = -1
            RaiseEvent ShowCompanyTree()
        End If

    End Sub

    ''' <summary>
    ''' A rename of the shown company only updates the cached name; for any other id the first
    ''' matching branch link takes the new name, and only when the data set has a BranchCompanies
    ''' table. The tree is refreshed in both cases.
    ''' </summary>
    Public Sub CompanyNameChanged(ByVal name As String, ByVal Id As String)
        Try
            If Id = companyId1 Then
                companyName1 = name
            ElseIf dsData.Tables.Contains("BranchCompanies") Then
                Dim drs() As DataRow = dsData.Tables("BranchCompanies").Select(String.Format("BranchCompanyId = '{0}'", Id))
                If drs.Length > 0 Then
                    drs(0)("CompanyName") = name
                    drs(0).EndEdit()
                End If
            End If
            RaiseEvent ShowCompanyTree()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Items of zero or less are ignored and do not change the stored selection. Types 1 and 2 load
    ''' a contact's attachments, logs and sectors; types 3 and 5 load the company from the server
    ''' when it is not held locally; type 4 loads a vacancy.
    ''' </summary>
    Public Sub NodeSelected(ByVal item As Integer, ByVal Id As String)
        Dim ds As DataSet
        Dim dr As DataRow
        If item > 0 Then
            currentItem = item
            currentId = Id
            Try
                Cursor.Current = Cursors.WaitCursor
                Select Case item

                    Case 1, 2 'Contact
                        Datasource.FindContact(Id)
                        Datasource.GetAttachments(String.Format("AttachmentType = 42 AND Id = '{0}'", Id))
                        Datasource.GetLogs(Id)
                        Datasource.GetSectorInstances(Id)
                        Datasource.ContactClicked(Id)
                        Datasource.SetUserControls()
                    Case 3, 5 'Company
                        dr = Datasource.CompaniesTable.Rows.Find(Id)
                        ' A missing company is fetched as its own set, merged with preserveChanges
                        ' set so local edits win, and then the interviews carrying that company
                        ' name are merged, ignoring columns absent locally.
                        If dr Is Nothing Then
                            ds = RSObjectModel.Application.DataService.DataServer.GetCompanySet(Id, RRdata.sLogInName)
                            ' Accepting changes before the merge makes the fetched rows arrive
                            ' Unchanged, so they do not show up as new edits to save.
                            ds.AcceptChanges()
                            dsData.Merge(ds, True)
                            dr = Datasource.CompaniesTable.Rows.Find(Id)
                            dsData.Merge(RRdata.DataServer.SelectFromTable("Interviews", String.Format("Company = '{0}'", CStr(dr("CompanyName")).Replace("'", "''"))), True, MissingSchemaAction.Ignore)
                            RaiseEvent ShowCompanyTree()
                            ds.Dispose()
                            Datasource.SetUserControls()
                        End If
                        Datasource.CompanyClicked(Id)
                    Case 4 'Vacancy
                        Datasource.FindVacancy(Id)
                        Datasource.VacancyClicked(Id)
                End Select
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the form for a node other than the shown company. Contacts and companies must be in
    ''' the local tables and not restricted; vacancies open with no lookup, and the contact form
    ''' also receives the row's column 1. Types without a case, such as 5, do nothing.
    ''' </summary>
    Public Sub ShowForm(ByVal item As Integer, ByVal Id As String, ByVal name As String)

        If Id = companyId1 Then
            Return
        End If

        Select Case item

            Case 1, 2
                Dim dr As DataRow = Datasource.ContactsTable.Rows.Find(Id)
                If dr IsNot Nothing Then
                    If Datasource.IsRestricted(Id, "Contact") Then
                        MessageBox.Show("Access to this contact is restricted")
                        Return
                    End If
                    RRdata.DisplayForms.ShowForm(GetType(Contact2), dr("DisplayName").ToString, Id, dr(1))
                End If
            Case 3
                Dim dr As DataRow = Datasource.CompaniesTable.Rows.Find(Id)
                If dr IsNot Nothing Then
                    If Datasource.IsRestricted(Id, "Company") Then
                        MessageBox.Show("Access to this company is restricted")
                        Return
                    End If
                    RRdata.DisplayForms.ShowForm(GetType(Company2), name, Id)
                End If

            Case 4
                RRdata.DisplayForms.ShowForm(GetType(Vacancy3), name, Id)

        End Select
    End Sub

    ''' <summary>
    ''' Detaches a branch from the shown company: the branch row's parent fields are cleared when it
    ''' is found, and the first link row for it is deleted. The tree is refreshed only when a link
    ''' was deleted; the shown company's own id is ignored.
    ''' </summary>
    Public Sub RemoveCompany(ByVal Id As String)
        Try
            If Id = companyId1 Then
                Return
            End If
            Dim cmp As DataRow = Datasource.FindCompany(Id)
            If cmp IsNot Nothing Then
                cmp("ParentCompany") = ""
                cmp("ParentCompanyId") = ""
                cmp.EndEdit()
            End If
            Dim drs() As DataRow = dsData.Tables("BranchCompanies").Select(String.Format("BranchCompanyId = '{0}'", Id))
            If drs.Length > 0 Then
                drs(0).Delete()
                RaiseEvent ShowCompanyTree()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Raised through Datasource when a company is opened, so later merges, drops and renames
    ''' compare against this id.
    ''' </summary>
    Private Sub OnOpenCompany(ByVal Id As String)
        companyId1 = Id
    End Sub

    ''' <summary>
    ''' Handles drops whose data is comma-separated text: field 0 picks the case, field 1 is the
    ''' dropped id and, for a parent link, field 2 is stored too. For example "0,C12" attaches
    ''' contact C12 to the company node that received the drop, while "9,B7,x" makes company B7 a
    ''' branch of it.
    ''' </summary>
    Public Sub ItemDrop(ByVal dropData As DataObject, ByVal item As Integer, ByVal Id As String, itemName As String)
        Dim dr As DataRow
        Dim drp() As DataRow
        Dim ds As DataSet
        Dim dp As DataRow
        Try

            If dropData.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                Dim str() As String = dropData.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                Select Case str(0)
                    Case "0"    'Contact
                        ' Contacts are accepted only on company nodes, types 3 and 5.
                        If item <> 3 And item <> 5 Then
                            Return
                        End If
                        dr = Datasource.FindContact(str(1))
                        If dr Is Nothing Then
                            Return
                        End If
                        dr("Company") = itemName
                        dr("CompanyId") = Id
                        ' The target company is fetched and merged from the server when it is not
                        ' held locally, using the same accept-then-merge steps as NodeSelected.
                        dp = Datasource.CompaniesTable.Rows.Find(Id)
                        If dp Is Nothing Then
                            ds = RSObjectModel.Application.DataService.DataServer.GetCompanySet(Id, RRdata.sLogInName)
                            ds.AcceptChanges()
                            dsData.Merge(ds, True)
                            dp = Datasource.FindCompany(Id)
                            ds.Dispose()
                        End If
                        dr("WorkTel") = dp("TelNo").ToString
                        dr("DirectTel") = ""
                        dr("Sector") = dp("Sector").ToString
                        ' For contacts whose column 1 is 1 the main address is copied and their
                        ' vacancies are updated straight in the database by two SQL updates, with
                        ' quotes doubled in every value.
                        If dr(1) = 1 Then
                            drp = dsData.Tables("Addresses").Select(String.Format("ContactId = '{0}' AND Department = 'Main'", Id))
                            If drp.Length > 0 Then
                                dr("Address1") = drp(0)("Address1").ToString
                                dr("Address2") = drp(0)("Address2").ToString
                                dr("Address3") = drp(0)("Address3").ToString
                                dr("City") = drp(0)("City").ToString
                                dr("County") = drp(0)("County").ToString
                                dr("Country") = drp(0)("Country").ToString
                                dr("Postcode") = drp(0)("Postcode").ToString
                            End If
                            RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Update Vacancies Set Company ='{0}' Where ContactId = '{1}'", CStr(dp("CompanyName")).Replace("'", "''"), CStr(dr(0)).Replace("'", "''")))
                            RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Update Vacancies Set CompanyId ='{0}' Where ContactId = '{1}'", Id.Replace("'", "''"), CStr(dr(0)).Replace("'", "''")))
                        End If
                        dr.EndEdit()
                        Datasource.GetContactLogs(str(1))
                        RaiseEvent ItemAdded(dr(1), dr(0))
                    Case "9"    'Parent
                        If item <> 3 And item <> 5 Then
                            Return
                        End If
                        ' A company dropped onto the view of itself is not made its own branch.
                        If companyId1 = str(1) Then
                            Return
                        End If
                        If Not dsData.Tables.Contains("BranchCompanies") Then
                            MessageBox.Show("Please update your database to support branch companies")
                            Return
                        End If
                        ' Any earlier parent link of the dropped company is deleted in the
                        ' database and then removed from the local table rather than marked
                        ' deleted, so it is not saved a second time; rows already marked Deleted
                        ' are left in place.
                        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From BranchCompanies Where BranchCompanyId = '{0}'", str(1).Replace("'", "''")))
                        Dim drs() As DataRow = dsData.Tables("BranchCompanies").Select(String.Format("BranchCompanyId = '{0}'", str(1)))
                        Dim drb As DataRow
                        For Each drb In drs
                            If drb.RowState <> DataRowState.Deleted Then dsData.Tables("BranchCompanies").Rows.Remove(drb)
                        Next
                        ' The new link holds a fresh key, the target company id, the branch id,
                        ' the current time, the third comma field and the branch's location read
                        ' from the server.
                        dr = dsData.Tables("BranchCompanies").NewRow
                        dr(0) = RSObjectModel.Application.Factory.GetStringKey
                        dr(1) = Id
                        dr(2) = str(1)
                        dr(3) = Date.Now
                        dr(4) = str(2)
                        dr(5) = RSObjectModel.Application.DataService.DataServer.GetItem("Companies", str(1), "Location").ToString
                        dsData.Tables("BranchCompanies").Rows.Add(dr)
                        ' The branch company row is loaded if needed and given the target's name
                        ' and id as its parent.
                        dp = Datasource.CompaniesTable.Rows.Find(str(1))
                        If dp Is Nothing Then
                            ds = RSObjectModel.Application.DataService.DataServer.GetCompanySet(str(1), RRdata.sLogInName)
                            ds.AcceptChanges()
                            dsData.Merge(ds, True)
                            dp = Datasource.FindCompany(str(1))
                            ds.Dispose()
                        End If
                        If dp IsNot Nothing Then
                            dp("ParentCompany") = itemName
                            dp("ParentCompanyId") = Id
                            dp.EndEdit()
                        End If
                        RaiseEvent ItemAdded(3, str(1))
                    Case "1"    'Job
                        ' Vacancies are accepted only on contact nodes, type 1, and the contact
                        ' must already be held locally.
                        If item <> 1 Then
                            Return
                        End If
                        dp = Datasource.FindContact(Id)
                        If dp Is Nothing Then
                            Return
                        End If
                        dr = Datasource.FindVacancy(str(1))
                        ' The vacancy takes the contact's id and the dropped-on node's name, plus
                        ' the contact's company; ItemAdded is raised even when the vacancy was not
                        ' found.
                        If dr IsNot Nothing Then
                            dr("ContactId") = Id
                            dr("DisplayName") = itemName
                            dr("Company") = dp("Company").ToString
                            dr("CompanyId") = dp("CompanyId").ToString
                            dr.EndEdit()
                        End If
                        RaiseEvent ItemAdded(4, str(1))
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


End Class
