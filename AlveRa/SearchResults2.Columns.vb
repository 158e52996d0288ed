' Drives the results grid of a search form: which columns show, what coloured markers are painted
' over contact rows, and what happens when a row is clicked or double-clicked. Each column setup
' hides every column, then either applies a saved name-and-visibility file from the user's
' RSFormSettings folder through SetColumns or falls back to fixed defaults for contacts, companies
' or vacancies. Each setup path rebuilds listOfColumns, a map from column name to visibility.
' Single clicks pull detail for the chosen contact into dsData and datasource, and double-clicks
' open the row's contact, company or vacancy through RRdata.DisplayForms.
Imports WDS.ResourceApolloInterfaces
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.IO
Imports RecruitmentResourceEntities

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the current row in its own form, choosing the form type from the BindingSource's
    ''' DataMember; any exception is shown in full in a message box rather than rethrown.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Dim oCompany As Company2 = Nothing
            ' These three guards (no current row, an empty source, or a negative index) all return
            ' before Current is read.
            If DataGridView1.CurrentRow Is Nothing Then Return
            If BindingSource1.Count = 0 Then Return
            If DataGridView1.CurrentRow.Index < 0 Then Return
            Select Case BindingSource1.DataMember
                Case "Contacts"
                    ' Contacts pass the display name, the first column as the id, and the second
                    ' column's raw value to ShowForm.
                    RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Current("DisplayName").ToString, BindingSource1.Current(0).ToString, BindingSource1.Current(1))
                Case "Companies"
                    RRdata.DisplayForms.ShowForm(GetType(Company2), BindingSource1.Current("CompanyName").ToString, BindingSource1.Current(0).ToString)
                    ' After ShowForm, the open documents are scanned for one whose Id equals the
                    ' row's first column, and its inspector is cast to Company2 so this form can
                    ' be handed to it.
                    For Each doc As RSObjectModel.Document In RSObjectModel.Application.Documents
                        If doc.Id = BindingSource1.Current(0) Then
                            oCompany = DirectCast(doc.Inspector, Company2)
                            Exit For
                        End If
                    Next
                    oCompany.SearchObject(Me)
                Case "Vacancies"
                    ' Vacancies are titled by their Company column rather than a name column.
                    RRdata.DisplayForms.ShowForm(GetType(Vacancy3), BindingSource1.Current("Company").ToString, BindingSource1.Current(0).ToString)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Paints 10 by 10 dots over contact rows after the grid draws them, each 4 pixels below the
    ''' row top, at these X offsets from the row's left edge: 5 gray, 20 purple, 30 orange, 35 green
    ''' or red, 40 status colour, 45 blue. Any exception is swallowed, so a bad row value never
    ''' interrupts painting.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
        Try
            If BindingSource1.DataMember Is Nothing Then Exit Sub
            If BindingSource1.DataMember <> "Contacts" Then Exit Sub
            Dim myBrush As Brush
            ' The status dot needs statusMarkers on, Descriptor equal to 1 and a non-empty
            ' ContactStatus. If statusMarkers is on but another test fails, the Else branch draws
            ' nothing, because it only acts when statusMarkers is off.
            If statusMarkers And (BindingSource1(e.RowIndex)("Descriptor") = 1) And Not String.IsNullOrEmpty(BindingSource1(e.RowIndex)("ContactStatus").ToString) Then
                ' Single quotes are doubled for the RowFilter expression, so a status of O'Brien
                ' filters on 'O''Brien'. Only type 1 statuses match.
                dvStatus.RowFilter = String.Format("StatusValue = '{0}' AND StatusType = 1", BindingSource1(e.RowIndex)("ContactStatus").ToString.Replace("'", "''"))
                If dvStatus.Count > 0 Then
                    ' A null BackColour draws no dot. Otherwise the first matching status row
                    ' supplies the colour as a packed ARGB integer.
                    If Not dvStatus(0).Row.IsNull("BackColour") Then
                        myBrush = New SolidBrush(Color.FromArgb(dvStatus(0)("BackColour")))
                        e.Graphics.FillEllipse(myBrush, e.RowBounds.Location.X + 40, e.RowBounds.Y + 4, 10, 10)
                        myBrush.Dispose()
                    End If
                End If
            Else
                If Not statusMarkers Then
                    ' Blue marks a contact whose Newsletter flag is false, and only when
                    ' newsletterCheck is set.
                    If newsletterCheck AndAlso Not BindingSource1(e.RowIndex)("Newsletter") Then
                        myBrush = New SolidBrush(Color.Blue)
                        e.Graphics.FillEllipse(myBrush, e.RowBounds.Location.X + 45, e.RowBounds.Y + 4, 10, 10)
                        myBrush.Dispose()
                    End If
                    If emailCheck Then
                        ' A null LastMailShot is compared as historicDate, without changing the row.
                        Dim lastMailShot As Object = BindingSource1(e.RowIndex)("LastMailShot")
                        If lastMailShot Is DBNull.Value Then lastMailShot = historicDate
                        ' Orange marks a mailshot inside the bulk e-mail rule window. With
                        ' BulkEMailRuleDays of 14, the cutoff is today minus 14 days, so a
                        ' mailshot 10 days ago qualifies and one 15 days ago does not.
                        If lastMailShot >= Date.Today.Date.AddDays(-CType(RSObjectModel.Application.Settings, AlveRa.Settings).BulkEMailRuleDays) Then
                            myBrush = New SolidBrush(Color.Orange)
                            e.Graphics.FillEllipse(myBrush, e.RowBounds.Location.X + 30, e.RowBounds.Y + 4, 10, 10)
                            myBrush.Dispose()
                        End If
                    End If
                    ' Gray marks an Email value that begins with ? or !.
                    If BindingSource1(e.RowIndex)("Email").ToString.StartsWith("?") Or BindingSource1(e.RowIndex)("Email").ToString.StartsWith("!") Then
                        myBrush = New SolidBrush(Color.Gray)
                        e.Graphics.FillEllipse(myBrush, e.RowBounds.Location.X + 5, e.RowBounds.Y + 4, 10, 10)
                        myBrush.Dispose()
                    End If
                    ' Embargoed is tested for DBNull first, so a null value draws no purple dot.
                    If embargoCheck AndAlso BindingSource1(e.RowIndex)("Embargoed") IsNot DBNull.Value Then
                        If BindingSource1(e.RowIndex)("Embargoed") Then
                            myBrush = New SolidBrush(Color.Purple)
                            e.Graphics.FillEllipse(myBrush, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
                            myBrush.Dispose()
                        End If
                    End If
                    ' Check1 drives the last dot, and only for candidate searches. A null Check1
                    ' or any other search type ends painting here, which is why this test comes
                    ' after all the others.
                    If BindingSource1(e.RowIndex)("Check1") Is DBNull.Value Or Controller.ActiveSearch.SearchFor <> "Candidates" Then Exit Sub
                    ' A true Check1 draws green, and false draws red.
                    If BindingSource1(e.RowIndex)("Check1") Then
                        myBrush = New SolidBrush(Color.LawnGreen)
                    Else
                        myBrush = New SolidBrush(Color.Red)
                    End If
                    e.Graphics.FillEllipse(myBrush, e.RowBounds.Location.X + 35, e.RowBounds.Y + 4, 10, 10)
                    myBrush.Dispose()
                End If
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads detail for the clicked row into the form's shared data. Company rows, an empty source
    ''' and a grid with no current row are ignored before any work starts.
    ''' </summary>
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        If BindingSource1.DataMember = "Companies" OrElse BindingSource1.Count = 0 OrElse DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim i As Integer = DataGridView1.CurrentRow.Index
        If i < 0 Then Exit Sub
        Try
            Select Case BindingSource1.DataMember
                Case "Contacts"
                    ' The wait cursor is restored in the Finally block, whichever way the handler
                    ' leaves.
                    Cursor.Current = Cursors.WaitCursor
                    ' Skill instances are merged only when HasSkills is non-null and true. The
                    ' contact id from the first column is quote-escaped for the filter.
                    If BindingSource1(i)("HasSkills") IsNot DBNull.Value AndAlso BindingSource1(i)("HasSkills") Then
                        dsData.Merge(RRdata.DataServer.SelectFromTable("SkillInstances", String.Format("(ObjectId = '{0}')", BindingSource1(i)(0).ToString.Replace("'", "''"))))
                    End If
                    datasource.GetAttachments(String.Format("AttachmentType = 42 AND Id = '{0}'", BindingSource1(i)(0).ToString.Replace("'", "''")))
                    ' Notes are fetched only when Comments is exactly 3500 characters long; any
                    ' other length, including empty, skips the query.
                    If BindingSource1(i)("Comments").ToString.Length = 3500 Then
                        dsData.Merge(RRdata.DataServer.SelectFromTable("Notes", String.Format("ContactId = '{0}'", BindingSource1(i)(0).ToString.Replace("'", "''"))))
                    End If
                    ' haveGotLogs records the ids whose logs were already fetched, so repeated
                    ' clicks on one contact query its logs only once.
                    If Not haveGotLogs.Contains(BindingSource1(i)(0)) Then
                        datasource.GetContactLogs(BindingSource1(i)("ContactId"))
                        haveGotLogs.Add(BindingSource1(i)(0))
                    End If
                    datasource.OpenContact(BindingSource1(i)("ContactId"))
                    ' The CV panel is cleared before any CV lookup, so a non-candidate search
                    ' leaves it empty.
                    Controller.ClearCVPanel("")
                    If Controller.ActiveSearch.SearchFor = "Candidates" Then
                        ' The first type 4 attachment for the contact supplies the CV reference.
                        ' With none, the panel shows a not-found message instead.
                        Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Attachments", String.Format("(Id = '{0}') AND (AttachmentType=4)", BindingSource1(i)(0).ToString.Replace("'", "''")))
                        Dim cvRef As String
                        If dt.Rows.Count > 0 Then
                            cvRef = dt.Rows(0)("Ref").ToString
                            Controller.ShowCV(cvRef)
                            ' Only search items that belong to the active search are applied:
                            ' KeySkill values are highlighted as skills, and CVSearch values as
                            ' keywords.
                            For Each item As SearchItem2 In Controller.SearchItems
                                If item.SearchObject Is Controller.ActiveSearch And item.SearchField = "KeySkill" Then
                                    Controller.HighlightSkill(item.StringValue)
                                End If
                                If item.SearchObject Is Controller.ActiveSearch And item.SearchField = "CVSearch" Then
                                    Controller.HighlightKeyWords(item.StringValue)
                                End If
                            Next
                        Else
                            Controller.ClearCVPanel("CV file not found")
                        End If
                        dt.Dispose()
                    End If
                Case "Vacancies"
                    ' An empty ContactId leaves the handler here. The Finally block still restores
                    ' the cursor, but the grid is not reselected.
                    If BindingSource1(i)("ContactId").ToString = "" Then Exit Sub
                    ' ContactClicked is called only for a contact that datasource can already
                    ' find.
                    If datasource.FindContact(BindingSource1(i)("ContactId").ToString) IsNot Nothing Then datasource.ContactClicked(BindingSource1(i)("ContactId").ToString)
                    If BindingSource1(i)("HasSkills") IsNot DBNull.Value Then
                        If BindingSource1(i)("HasSkills") Then
                        End If
                    End If
            End Select
            ' Focus returns to the grid once the row's data has been loaded.
            DataGridView1.Select()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Hides every column and puts DisplayName first, then applies the saved layout for the active
    ''' search type. It falls back to defaults when SetColumns returns False.
    ''' </summary>
    Private Sub ContactsCols()
        For Each dgvc As DataGridViewColumn In DataGridView1.Columns
            dgvc.Visible = False
        Next
        DataGridView1.Columns("DisplayName").DisplayIndex = 0
        Select Case Controller.ActiveSearch.SearchFor
            Case "Clients"
                If SetColumns(24) Then Exit Sub
                SetContactDefaultCols()

            Case "Candidates"
                If SetColumns(25) Then Exit Sub
                SetContactDefaultCols()

            ' Company searches fall through to CompaniesCols, which hides the columns and tries
            ' the saved layout again itself.
            Case "Companies"
                If SetColumns(30) Then Exit Sub
                CompaniesCols()

        End Select
    End Sub


    ''' <summary>
    ''' Shows the default contact columns in a fixed order, then snapshots every column's visibility
    ''' into listOfColumns. If a named column is missing, the code throws part-way: columns changed
    ''' before it stay changed, no snapshot is taken, and the user is asked to set columns.
    ''' </summary>
    Private Sub SetContactDefaultCols()
        If Not DataGridView1.Columns.Count = 0 Then
            If DataGridView1.Columns.Contains("DisplayName") Then
                Try
                    With DataGridView1
                        .Columns("DisplayName").Visible = True
                        .Columns("DisplayName").MinimumWidth = 100
                        .Columns("Company").Visible = True
                        .Columns("JobTitle").Visible = True
                        .Columns("JobTitle").DisplayIndex = 1
                        .Columns("Company").DisplayIndex = 2
                        .Columns("WorkTel").Visible = True
                        .Columns("WorkTel").DisplayIndex = 3
                        .Columns("MobileTel").Visible = True
                        .Columns("MobileTel").MinimumWidth = 100
                        .Columns("MobileTel").DisplayIndex = 4
                        .Columns("Location").Visible = True
                        .Columns("Location").DisplayIndex = 5
                        .Columns("Username").Visible = True
                        .Columns("Username").DisplayIndex = 6
                        .Columns("LastUpdate").Visible = True
                        .Columns("LastUpdate").DisplayIndex = 7

                        'save columns
                        If listOfColumns Is Nothing Then
                            listOfColumns = New Dictionary(Of String, Boolean)
                        Else
                            listOfColumns.Clear()
                        End If
                        For Each column As DataGridViewColumn In DataGridView1.Columns
                            listOfColumns.Add(column.Name, column.Visible)
                        Next
                    End With
                Catch ex As System.Exception
                    MessageBox.Show("There are no column settings found - please click on SetCols on the Results tab")
                End Try

            End If
        End If
    End Sub


    ''' <summary>
    ''' Applies a saved column layout and returns True only when the settings file exists and is
    ''' read without error; False tells the caller to apply its own defaults. The file is chosen
    ''' from ActiveSearch.SearchFor, not from searchType.
    ''' </summary>
    Private Function SetColumns(searchType As Integer) As Boolean
        Try
            Dim ColumnsWriter As StreamReader
            Dim settingsFile As String = ""
            Select Case Controller.ActiveSearch.SearchFor
                Case "Clients"
                    settingsFile = "ClientsColumns2.txt"
                Case "Candidates"
                    settingsFile = "CandidatesColumns.txt"
                Case "Companies"
                    settingsFile = "CompaniesColumns.txt"
                Case "Vacancies"
                    settingsFile = "VacanciesColumns.txt"
            End Select
            ' Any other search type leaves settingsFile empty, so fileName names the
            ' RSFormSettings folder itself. File.Exists then reports False, and the method returns
            ' False.
            Dim fileName As String = RRdata.sMyDocs & "\RSFormSettings\" & settingsFile
            ' The snapshot is retaken from the current grid on every call.
            If listOfColumns Is Nothing Then
                'save existing columns
                listOfColumns = New Dictionary(Of String, Boolean)
            Else
                listOfColumns.Clear()
            End If
            ' The map starts as the grid's current visibility, so names absent from the file keep
            ' their present state in it.
            For Each column As DataGridViewColumn In DataGridView1.Columns
                listOfColumns.Add(column.Name, column.Visible)
            Next
            If File.Exists(fileName) Then
                Dim MyFS As FileStream = New FileStream(fileName, FileMode.Open, FileAccess.Read)
                ColumnsWriter = New StreamReader(MyFS)
                Dim stringLine As String = ColumnsWriter.ReadLine
                ' Reading stops at end of file or at the first blank line. Each line is Name,Flag:
                ' 'Salary,True' sets Salary to True, 'Salary,False' sets it to False, and a line
                ' with more or fewer commas is skipped.
                While Not String.IsNullOrEmpty(stringLine)
                    Dim visible As Boolean = False
                    Dim fields As String() = stringLine.Split(","c)
                    If fields.Length = 2 Then
                        If fields(1).ToString.StartsWith("T") Then visible = True
                        ' Indexer assignment adds names not yet in the snapshot and overwrites
                        ' existing ones, so a duplicated line keeps its last value.
                        listOfColumns(fields(0)) = visible
                    End If
                    stringLine = ColumnsWriter.ReadLine
                End While
                ColumnsWriter.Close()
                ColumnsWriter.Dispose()
                MyFS.Close()
                MyFS.Dispose()

                For Each Entry As KeyValuePair(Of String, Boolean) In listOfColumns
                    ' Only true entries are applied. False entries leave the column as the caller
                    ' left it, which is hidden, since every caller shown hides all columns first.
                    ' A name with no grid column throws and ends in the Catch, which returns
                    ' False.
                    If Not (Entry.Key Is Nothing Or Not Entry.Value) Then
                        DataGridView1.Columns(Entry.Key).Visible = Entry.Value
                    End If
                Next
                DataGridView1.Refresh()
                Return True
            Else
                Return False
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
            MessageBox.Show("There was an error reading your column settings - please select columns again")
            ' The jump lands on the shared Return False, so a read error also sends the caller to
            ' its defaults.
            GoTo noCols
        End Try
noCols:
        Return False
    End Function

#Region "other Columns"
    ''' <summary>
    ''' Hides every column and applies the saved layout if one exists. Otherwise it shows the
    ''' default company columns and snapshots their visibility, and any error is shown rather than
    ''' rethrown.
    ''' </summary>
    Private Sub CompaniesCols()
        Try
            For Each dgvc As DataGridViewColumn In DataGridView1.Columns
                dgvc.Visible = False
            Next
            If SetColumns(30) Then Exit Sub
            With DataGridView1
                .Columns("CompanyName").Visible = True
                .Columns("TelNo").Visible = True
                .Columns("Sector").Visible = True
                .Columns("Owner").Visible = True
                .Columns("Postcode").Visible = True
                .Columns("Location").Visible = True
                .Columns("DateNextCall").Visible = True
                ' HeadCount is shown only when the Companies table in dsData actually has that
                ' column.
                If dsData.Tables("Companies").Columns.Contains("HeadCount") Then .Columns("HeadCount").Visible = True
                .Columns("Distance").Visible = True

            End With

            'save columns
            If listOfColumns Is Nothing Then
                listOfColumns = New Dictionary(Of String, Boolean)
            Else
                listOfColumns.Clear()
            End If
            For Each column As DataGridViewColumn In DataGridView1.Columns
                listOfColumns.Add(column.Name, column.Visible)
            Next
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Vacancies follow the same pattern: fixed default columns, with DisplayName relabelled Client
    ''' and PermanentJob relabelled Perm/Contract, then a visibility snapshot. There is no Try here,
    ''' so a missing column name throws to the caller.
    ''' </summary>
    Private Sub VacanciesCols()
        For Each dgvc As DataGridViewColumn In DataGridView1.Columns
            dgvc.Visible = False
        Next
        ' The layout file again comes from ActiveSearch.SearchFor, so VacanciesColumns.txt is read
        ' only when the active search is for Vacancies.
        If SetColumns(0) Then Exit Sub

        With DataGridView1
            .Columns("Company").Visible = True
            .Columns("Company").DisplayIndex = 0
            .Columns("JobTitle").Visible = True
            .Columns("JobTitle").DisplayIndex = 1
            .Columns("DisplayName").Visible = True
            .Columns("DisplayName").HeaderText = "Client"
            .Columns("Sector").Visible = True
            .Columns("Location").Visible = True
            .Columns("Postcode").Visible = True
            .Columns("Salary").Visible = True
            .Columns("Salary1").Visible = True
            .Columns("PermanentJob").Visible = True
            .Columns("PermanentJob").HeaderText = "Perm/Contract"
            .Columns("Distance").Visible = True
        End With

        'save columns
        If listOfColumns Is Nothing Then
            listOfColumns = New Dictionary(Of String, Boolean)
        Else
            listOfColumns.Clear()
        End If
        For Each column As DataGridViewColumn In DataGridView1.Columns
            listOfColumns.Add(column.Name, column.Visible)
        Next
    End Sub
#End Region

End Class
