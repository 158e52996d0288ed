' Shows a grid of client or candidate contacts for the active document and lets the user filter,
' search, print, e-mail, reassign, delete and check them for duplicates. ShowListing is the hub:
' it saves pending edits, queries the data server with the current user and column filter, merges
' the result into the shared dataset's Contacts table, trims restricted, team-blocked and
' location-blocked rows, and then lays out the grid via ContactsGridSet and SetColumns. Most
' toolbar and menu handlers only change sUser, filterBy or filterValue and then call ShowListing
' again. Clicking or moving through rows pushes the selected contact to the business component.
' The duplicate tools write a marker into each row's SkillsHitCount, which RowPostPaint turns into
' coloured dots.
Imports RSDelegates
Imports RSObjectModel2
Imports RSFunctions2


Public Class ListContacts

    ''' <summary>
    ''' Business component of the active document; it supplies the dataset, the save and edit calls,
    ''' and the contact open, find and delete operations used throughout.
    ''' </summary>
    Dim Datasource As BusinessComponent

    ''' <summary>
    ''' Dataset shared with Datasource; its Contacts table is cleared and refilled on every
    ''' ShowListing, and its pending changes decide whether ShowListing saves first.
    ''' </summary>
    Private dsData As DataSet
    ''' <summary>
    ''' Holds the most recent server query result until it is merged into dsData and disposed.
    ''' </summary>
    Private dt As DataTable
    ''' <summary>
    ''' Username filter for the query; an empty string means all users and becomes the SQL wildcard
    ''' '%' or the filter wildcard '*'.
    ''' </summary>
    Private sUser As String
    ''' <summary>
    ''' 1 for clients and 2 for candidates; 0 is queried like 1 (Descriptor=1) but has its own
    ''' column settings file.
    ''' </summary>
    Private contactType As Integer
    Private alConWidth As New ArrayList
    ''' <summary>
    ''' Set by SaveChanges when dsData has pending changes; ShowListing reads it to decide whether
    ''' to call Datasource.Save.
    ''' </summary>
    Private bSaveChanges As Boolean = False
    Private contactDescrip As String
    ''' <summary>
    ''' True when the contacts table has a Restricted column, which enables the removal of
    ''' restricted rows in ShowListing.
    ''' </summary>
    Private hasRestricted As Boolean = False
    ''' <summary>
    ''' Column name for the optional equality filter added to the SQL; an empty value turns the
    ''' filter off, and filterValue is then ignored.
    ''' </summary>
    Private filterBy As String
    Private filterValue As String
    Public Event SaveData()
    ''' <summary>
    ''' While either flag is set, RowPostPaint draws the duplicate markers; the summary view clears
    ''' the first flag and sets the second so the dots stay visible.
    ''' </summary>
    Private showDuplicates As Boolean = False
    Private summaryDuplicates As Boolean = False
    ''' <summary>
    ''' Lower-cased, trimmed value from the last non-empty row seen during a duplicate scan,
    ''' compared with the current row.
    ''' </summary>
    Private contactInPrevRow As String = String.Empty
    ''' <summary>
    ''' Column name to visibility map, built lazily from the grid's columns and then updated from
    ''' the settings file or the column chooser.
    ''' </summary>
    Private listOfColumns As Dictionary(Of String, Boolean)

    ''' <summary>
    ''' ConType is stored as contactType before anything else so the label and later queries use it;
    ''' the dataset is taken from the active document at construction time.
    ''' </summary>
    Public Sub New(ConType As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        contactType = ConType

        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)

        dsData = Datasource.GetDataSet

        ' Only 1 reads as "Clients"; 0 and 2 both read as "Candidates" in messages and status
        ' text.
        If contactType = 1 Then
            contactDescrip = "Clients"
        Else
            contactDescrip = "Candidates"
        End If

        ' Registers this form with the business component so it is included when the document
        ' closes its views.
        Datasource.RegisterForClose(Me)

    End Sub

    Private Sub ListContacts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Re-reads the active document's business component at load time, replacing the one
            ' captured in the constructor.
            Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)

            If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
                Style(RSObjectModel.Application.UIStyle)
            End If
            ' Keeps the form subscribed to later style changes; CloseDown removes this handler.
            AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

            With DataGridView1
                .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
                .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                .RowHeadersVisible = True
                .ColumnHeadersVisible = True
                .AutoGenerateColumns = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = True
                .AutoResizeColumns()
                .MultiSelect = True
                ' The grid is read-only, so every change to contacts goes through menu actions,
                ' never cell edits.
                .ReadOnly = True
                .BackgroundColor = SystemColors.Window
                .RowsDefaultCellStyle.BackColor = Color.FromArgb(252, 252, 220)
                .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .Show()
            End With

            ' Copying to the clipboard stays disabled unless the current user's row in the Users
            ' table has AllowExport set, in which case copies include the header text.
            If CBool(CType(RSObjectModel.Application.CustomTables, DataSet).Tables.Item("Users").Rows.Find(RRdata.userId).Item("AllowExport")) Then DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

            ' With ListAllContacts on, sUser is empty and the first query lists every user's
            ' contacts; otherwise only the login user's contacts are listed.
            If CType(RSObjectModel.Application.Settings, Settings).ListAllContacts Then
                sUser = ""
            Else
                sUser = RSObjectModel.Application.LoginName
            End If

            ToolStripLabel2.Text = RSObjectModel.Application.LoginName

            If Datasource.ContactsTable.Columns.Contains("Restricted") Then
                hasRestricted = True
            End If

            ' Loads the data and lays out the grid; this must follow the grid setup and the sUser
            ' and hasRestricted values above, which it depends on.
            ShowListing()

            ' Users limited to personal views cannot use the Show All button.
            If RRdata.PersonalViewsOnly Then ToolStripButton2.Enabled = False
            Return
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)

        End Try
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)

    End Sub

    ''' <summary>
    ''' Escapes a value for use inside single quotes in SQL and filter text by doubling each quote,
    ''' so O'Brien becomes O''Brien; Nothing gives an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        If value Is Nothing Then Return String.Empty
        Return value.ToString.Replace("'", "''")
    End Function

    Private Sub ShowListing()
        Try

            Cursor.Current = Cursors.WaitCursor

            ' Pending edits are saved before the Contacts table is cleared below, otherwise they
            ' would be thrown away by the Clear call.
            SaveChanges() ' we need to save any changes to the proper dataset
            If bSaveChanges Then Datasource.Save()


            ' Detaches the grid and its click handler while the table is rebuilt, so refilling the
            ' data does not fire row clicks on half-loaded rows.
            DataGridView1.DataSource = Nothing
            If dt IsNot Nothing Then dt.Dispose()
            RemoveHandler DataGridView1.Click, AddressOf DataGridview1_Click

            ' now apply the proper filter to effect the chosen display
            Dim filter As String = ""
            ' Builds an extra clause such as "AND Sector = 'Finance' " that is appended to the
            ' query; only the value is escaped, the column name is used as given.
            If Not String.IsNullOrEmpty(filterBy) Then filter = "AND " & filterBy & " = '" & SqlText(filterValue) & "' "

            dsData.Tables("Contacts").Clear()


            Dim SQL As String
            Select Case contactType
                Case 0, 1
                    ' Types 0 and 1 both read Descriptor 1 rows; an empty sUser becomes '%' so
                    ' LIKE matches every username, otherwise LIKE with no wildcard acts as an
                    ' exact match.
                    SQL = String.Format("SELECT * From Contacts Where Contacts.Descriptor=1 AND Contacts.Username Like '{0}' {1}", If(sUser = "", "%", SqlText(sUser)), filter)

                    dt = RRdata.DataServer.SQLQuery(SQL)
                Case 2
                    SQL = String.Format("SELECT * FROM Contacts Where Descriptor=2 AND Username like '{0}' {1}", If(sUser = "", "%", SqlText(sUser)), filter)

                    dt = RRdata.DataServer.SQLQuery(SQL)

            End Select

            ' The result is renamed to Contacts so Merge lines it up with the existing table in
            ' dsData rather than adding a new one.
            dt.TableName = "Contacts"
            dsData.Tables("Contacts").Merge(dt)
            dt.Dispose()

            BindingSource1.DataSource = dsData
            BindingSource1.DataMember = "Contacts"

            ' Repeats the descriptor split on the client side, so rows of the other kind already
            ' in the table stay hidden.
            If contactType = 2 Then
                BindingSource1.Filter = "Descriptor=2"
            Else
                BindingSource1.Filter = "Descriptor=1"
            End If

            ' now set the gird's data source to our dataView
            DataGridView1.AutoGenerateColumns = True
            DataGridView1.DataSource = BindingSource1

            BindingSource1.Sort = "LastName ASC"

            ContactsGridSet()

            ' Count is used as a Boolean, so the restriction passes below run only when at least
            ' one row is listed.
            If BindingSource1.Count Then
                ' Restricted rows are taken out of the dataset itself, not just hidden, unless the
                ' user's settings allow restricted access.
                If hasRestricted And Not CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess() Then
                    Dim myDataRows As DataRow() = dsData.Tables("Contacts").Select("Restricted = 'True'")
                    If myDataRows.Length > 0 Then
                        For Each Row As DataRow In myDataRows
                            dsData.Tables("Contacts").Rows.Remove(Row)
                        Next
                    End If
                End If

                If CType(RSObjectModel.Application.Settings, Settings).ApplyTeamRules Then
                    Dim contactsTable As DataTable = dsData.Tables("Contacts")
                    ' Rows failing the team access check are gathered first and removed
                    ' afterwards, because removing rows while enumerating the Rows collection
                    ' would break the enumeration.
                    Dim newTable As List(Of DataRow) = New List(Of DataRow)
                    For Each row As DataRow In Datasource.ContactsTable.Rows
                        If Not RRdata.TeamAccessRules.AllowAccess(row.Item("AccessList").ToString) Then
                            newTable.Add(row)
                        End If
                    Next
                    If newTable.Count > 0 Then
                        For Each item As DataRow In newTable
                            dsData.Tables("Contacts").Rows.Remove(item)
                        Next
                    End If
                End If
            End If

            If CType(RSObjectModel.Application.Settings, Settings).AllowedLocations IsNot Nothing Then

                Dim newTable As List(Of DataRow) = New List(Of DataRow)
                Dim allowedLocations As List(Of String) = CType(RSObjectModel.Application.Settings, Settings).AllowedLocations
                For Each row As DataRow In Datasource.ContactsTable.Rows
                    ' Locations are lower-cased before the lookup, so the allowed list must hold
                    ' lower-case names to match; for example "London" is checked as "london".
                    If Not allowedLocations.Contains(row.Item("Location").ToString.ToLower) Then
                        newTable.Add(row)
                    End If
                Next
                If newTable.Count > 0 Then
                    For Each item As DataRow In newTable
                        dsData.Tables("Contacts").Rows.Remove(item)
                    Next
                End If
                ' With a location restriction in force the Clear Filter button is disabled.
                ToolStripButton1.Enabled = False
            End If

            If BindingSource1.Count Then
                DataGridView1.Rows(0).Selected = True
            End If

            DataGridView1.Show()
            AddHandler DataGridView1.Click, AddressOf DataGridview1_Click

            ' Status text is the user, the row count and the label, for example "jsmith  42
            ' Clients"; with all users it starts with the two spaces only.
            RSObjectModel.Application.ShowStatus(Me, sUser & "  " & BindingSource1.Count.ToString & " " & contactDescrip)

            Return

        Catch ex As System.Net.Sockets.SocketException

            ' A socket failure is reported to the caller as NoDataException; all other errors are
            ' only shown in a message box.
            Throw New NoDataException("Data Service not available")

        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Always returns True; its real output is bSaveChanges, which records whether dsData held
    ''' changes after the business component ended its edits.
    ''' </summary>
    Public Function SaveChanges() As Boolean

        ' Ending edits first makes any in-progress row edits count towards HasChanges.
        Datasource.EndEdits()
        If dsData.HasChanges = False Then
            bSaveChanges = False
            Return True
        Else
            bSaveChanges = True
            Return True
        End If

    End Function

    Private Sub ContactsGridSet()
        ' Change various column properties

        ' Hide all columns
        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.Visible = False
        Next

        With DataGridView1
            .AutoGenerateColumns = False
            ' Contacts - Default listing

            .Columns("DisplayName").Visible = True
            .Columns("FirstName").Visible = True
            .Columns("LastName").Visible = True
            .Columns("Company").Visible = True
            .Columns("JobTitle").Visible = True
            .Columns("WorkTel").Visible = True
            .Columns("MobileTel").Visible = True
            .Columns("Email").Visible = True
            .Columns("DirectTel").Visible = True
            .Columns("Location").Visible = True
            .Columns("Postcode").Visible = True
            .Columns("Sector").Visible = True
            .Columns("ContactStatus").Visible = True

            .Columns("ContactId").Visible = False
            .Columns("LastUpdate").Visible = True

            ' DisplayIndex values are applied in sequence and each assignment shifts other
            ' columns; Location and ContactStatus are set twice, so their later values of 11 and
            ' 14 are the ones applied last.
            .Columns("DisplayName").DisplayIndex = 0
            .Columns("DisplayName").HeaderText = "Full Name"

            .Columns("FirstName").DisplayIndex = 1
            .Columns("LastName").DisplayIndex = 2
            .Columns("JobTitle").DisplayIndex = 3
            .Columns("Company").DisplayIndex = 4
            .Columns("MobileTel").DisplayIndex = 5
            .Columns("Email").DisplayIndex = 6
            .Columns("Location").DisplayIndex = 7
            .Columns("ContactStatus").DisplayIndex = 8

            .Columns("ContactId").DisplayIndex = 9
            .Columns("DirectTel").DisplayIndex = 10
            .Columns("Location").DisplayIndex = 11
            .Columns("Postcode").DisplayIndex = 12
            .Columns("Sector").DisplayIndex = 13
            .Columns("ContactStatus").DisplayIndex = 14
            .Columns("LastUpdate").DisplayIndex = 15
        End With
        ' Saved user choices from the settings file are applied last, so they override the default
        ' visibility set above.
        SetColumns()
    End Sub

    ''' <summary>
    ''' Applies saved column visibility from the per-type file; returns True when a file was read
    ''' and applied and False when there is no file or reading failed.
    ''' </summary>
    Private Function SetColumns() As Boolean
        Try
            Dim settingsFile As String = String.Empty
            Select Case contactType
                Case 1
                    settingsFile = "MyClients.txt"
                Case 2
                    settingsFile = "MyCandidates.txt"
                Case 0
                    settingsFile = "MyContacts.txt"
            End Select

            ' The file sits in an RSFormSettings folder under RRdata.sMyDocs and uses the same
            ' per-type names as the Columns button handler, so both must stay in step.
            Dim ColListFileName As String = RRdata.sMyDocs & "\RSFormSettings\" & settingsFile
            ' The map is filled from the grid only once; later calls reuse it, so names read from
            ' the file are added to or overwrite the earlier entries.
            If listOfColumns Is Nothing Then


                listOfColumns = New Dictionary(Of String, Boolean)()
                For Each column As DataGridViewColumn In DataGridView1.Columns
                    listOfColumns.Add(column.Name, column.Visible)
                Next
            End If
            'now read the selected data file and reset the values selected there
            If System.IO.File.Exists(ColListFileName) Then
                'create a file stream to be used in the reader
                Dim columnListStream As IO.FileStream = New IO.FileStream(ColListFileName, IO.FileMode.Open, IO.FileAccess.Read)
                'create a stream reader
                Dim columnListReader As IO.StreamReader = New IO.StreamReader(columnListStream)
                'read the first row in the file
                Dim lineIn As String = columnListReader.ReadLine()
                Dim parsed() As String
                'now loop through the file until end of file
                While Not String.IsNullOrEmpty(lineIn)
                    Dim OnOff As Boolean = False
                    parsed = lineIn.Split(","c)
                    ' Each line is "ColumnName,Flag"; lines without exactly one comma are skipped,
                    ' and the flag counts as visible only when it starts with a capital T, so
                    ' "Email,True" shows Email and "Email,true" hides it.
                    If parsed.Length = 2 Then
                        'parsed(0) is the column name, parsed(1) the on off switch
                        If parsed(1).ToString.StartsWith("T") Then
                            'set the value to true
                            OnOff = True
                        End If
                        'now set the value in the global array based on the file
                        listOfColumns(parsed(0)) = OnOff
                    End If

                    lineIn = columnListReader.ReadLine()
                End While
                columnListReader.Close()
                columnListReader.Dispose()
                columnListStream.Close()
                columnListStream.Dispose()
                For Each keyValues As KeyValuePair(Of String, Boolean) In listOfColumns
                    ' Every entry except one named source (in any case) is applied to the grid
                    ' column of the same name.
                    If Not String.Equals(keyValues.Key.ToLower.ToLower, "source") Then DataGridView1.Columns(keyValues.Key).Visible = keyValues.Value
                Next
                DataGridView1.Refresh()
                Return True
            Else
                Return False
            End If
        Catch ex As System.Exception
            MessageBox.Show("There was an error reading your column settings - please select columns again")
            Return False
        End Try

    End Function


    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If CType(RSObjectModel.Application.Settings, Settings).TruncateEmailAddresses Then
            Dim colName As String = DataGridView1.Columns.Item(e.ColumnIndex).HeaderText

            If String.Equals(colName, "Email") Or String.Equals(colName, "Email2") Or String.Equals(colName, "Email3") Then

                Dim email As String = e.Value.ToString()

                ' Values that already contain "...." are left alone, so a value formatted once is
                ' not shortened again.
                If String.IsNullOrWhiteSpace(email) = False And Not email.Contains("....") Then
                    email = email.Substring(0, Math.Min(5, email.Length)) & "...."
                    e.Value = email
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' During duplicate display, draws a 10 by 10 dot in the row header area, 20 pixels in and 4
    ''' down: red for an exact duplicate (marker 1), blue for a possible one (marker 2), and nothing
    ''' for any other marker.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Try
            If showDuplicates Or summaryDuplicates Then
                Dim bsh As SolidBrush

                Select Case CInt(BindingSource1.Item(e.RowIndex).Item("SkillsHitCount"))
                    Case 1
                        bsh = New SolidBrush(Color.Red)
                    Case 2
                        bsh = New SolidBrush(Color.Blue)
                    Case Else
                        Return
                End Select

                e.Graphics.FillEllipse(bsh, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the first selected row's contact to the business component: loads its logs, finds it
    ''' and opens it, then returns focus to the grid. Other handlers call this directly to load the
    ''' row they have just selected.
    ''' </summary>
    Private Sub DataGridview1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If DataGridView1.SelectedRows.Count = 0 Then Return
            Dim index As Integer = DataGridView1.SelectedRows(0).Index
            If index < 0 Then Return


            ' Only when the Comments value is exactly 3500 characters long are the contact's notes
            ' fetched and merged into dsData; the ContactId is taken from column 0 of the row.
            If BindingSource1.Item(index).Item("Comments").ToString.Length = 3500 Then

                Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Notes", String.Format("ContactId = '{0}'", SqlText(BindingSource1.Item(index).Item(0).ToString)))

                dt.TableName = "Notes"
                ' AcceptChanges marks the fetched notes as unchanged, so merging them does not
                ' make dsData look edited and trigger a save in ShowListing.
                dt.AcceptChanges()
                dsData.Merge(dt)
                dt.Dispose()

            End If


            Datasource.GetContactLogs(BindingSource1.Item(index).Item("ContactId").ToString)
            Datasource.FindContact(BindingSource1.Item(index).Item("ContactId").ToString)
            Dim id As String = BindingSource1.Item(index).Item("ContactId").ToString
            Datasource.OpenContact(id)
            DataGridView1.Focus()

        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As System.Exception
        End Try

    End Sub

    Private Sub DataGridview1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try

            ' Opens the full contact form for the current row, passing its display name, id and
            ' the list's contact type; failures are ignored.
            Dim index As Integer = DataGridView1.CurrentRow.Index
            If index < 0 Then Return

            Dim rowView As DataRowView = BindingSource1.Item(index)
            RRdata.DisplayForms.ShowForm(GetType(Contact2), CStr(rowView.Item("DisplayName")), rowView.Item("ContactId"), contactType)

        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub DataGridview1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged

        Try
            Dim index As Integer = DataGridView1.CurrentRow.Index
            If index < 0 Then Return

            ' Keeping the current cell's row selected lets the shared click logic, which reads
            ' SelectedRows, load the row reached by keyboard as well.
            DataGridView1.Rows(index).Selected = True
            DataGridview1_Click(Me, Nothing)

        Catch ex As System.Exception
        End Try

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            ' Client-side filter for rows registered today, from 00:00:00 to 23:59:59, for sUser
            ' or '*' for everyone; it replaces the Descriptor filter set by ShowListing.
            BindingSource1.Filter = String.Format("RegDate >= '{1}T00:00:00' AND RegDate <= '{1}T23:59:59' AND UserName LIKE '{0}'", If(sUser = "", "*", sUser), System.DateTime.Today.ToString("yyyy-MM-dd"))

            RSObjectModel.Application.ShowStatus(Me, "New " & contactDescrip & " today for user " & sUser)

        Catch ex As System.Exception
        End Try
    End Sub


    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Try
            ' Same pattern as above, but the lower bound is the DateTime ten days before today
            ' inserted with its default text form, and the upper bound is the end of today.
            BindingSource1.Filter = String.Format("RegDate >= '{2}' AND RegDate <= '{1}T23:59:59' AND UserName LIKE '{0}' ", If(sUser = "", "*", sUser), System.DateTime.Today.ToString("yyyy-MM-dd"),
                System.DateTime.Today.Subtract(New System.TimeSpan(10, 0, 0, 0)))

            RSObjectModel.Application.ShowStatus(Me, "New " & contactDescrip & " in last 10 days for user " & sUser)

        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Goes back to the login user's own contacts and reloads; the column filter in filterBy still
    ''' applies.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        sUser = RSObjectModel.Application.LoginName
        ToolStripLabel2.Text = RSObjectModel.Application.LoginName
        ShowListing()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        DataGridView1.SelectAll()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        Dim i, count As Integer
        Dim contactId As String

        Try

            ' Deletion is allowed only when the current user's record has AllowDelete set.
            If Not CType(RSObjectModel.Application.Factory.GetUserRecord, DataRow)!AllowDelete Then Return

            Dim deleteArray As New ArrayList

            ' Contact ids (column 0) are collected before anything is deleted, so deleting does
            ' not shift the row indexes still to be read.
            For count = 0 To DataGridView1.SelectedRows.Count - 1
                i = DataGridView1.SelectedRows(count).Index
                deleteArray.Add(BindingSource1.Item(i).Item(0))
            Next

            If deleteArray.Count = 0 Then Return

            If MessageBox.Show("Are you sure you want to delete the selected " & contactDescrip & "?", "Delete " & contactDescrip, MessageBoxButtons.YesNo) = DialogResult.No Then Return

            For Each contactId In deleteArray
                Datasource.DeleteContact(contactId)
            Next

            MessageBox.Show("Selected " & contactDescrip & " Deleted")

            ' After deleting, the first row is selected and its details loaded, so the open
            ' contact is not one that was just removed.
            If BindingSource1.Count Then
                DataGridView1.Rows(0).Selected = True
                DataGridview1_Click(Me, Nothing)
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub ContextMenu2_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu2.Popup
        Try
            ' The user submenu is the third item of the context menu; it is filled with one entry
            ' per user the first time the menu opens and never rebuilt after that.
            If Not CType(RSObjectModel.Application.Factory.GetUserRecord, DataRow)!AllowMenuAccess Then Return

            Dim ContextSecurity As MenuItem = ContextMenu2.MenuItems.Item(2)

            If ContextSecurity.MenuItems.Count Then Return

            Dim dr As DataRowView
            For Each dr In RRdata.menuSource.Users
                ContextSecurity.MenuItems.Add(CStr(dr.Item("UserName")), New EventHandler(AddressOf RSUsers_Click))
            Next
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reassigns every selected contact to the user whose menu entry was clicked; sender.text is
    ''' read late-bound from that menu item.
    ''' </summary>
    Protected Sub RSUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Return
            Dim cRow As DataGridViewRow
            Dim contactId As String
            If Not DataGridView1.Columns.Contains("ContactId") Then
                MessageBox.Show("You must include the ContactId column to change user names")
                Return
            End If

            For Each cRow In DataGridView1.SelectedRows
                contactId = BindingSource1.Item(cRow.Index).Item("ContactId").ToString
                ' The local row changes only when a Username column is in the grid, but the server
                ' row is updated either way, with both the username and the id escaped.
                If DataGridView1.Columns.Contains("Username") Then BindingSource1.Item(cRow.Index).Item("Username") = sender.text
                RRdata.DataSave.SQLNonQuery(String.Format("Update Contacts Set Username='{0}' where ContactId='{1}'", SqlText(sender.text), SqlText(contactId)))
            Next
            BindingSource1.EndEdit()
            DataGridView1.Refresh()
            MessageBox.Show("Username changes have been made")
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the style, toolbar, grid, menu and load handlers, releases the binding source,
    ''' dataset and grid, and closes the form.
    ''' </summary>
    Public Sub CloseDown()

        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler ToolStripTextBox1.KeyDown, AddressOf ToolStripTextBox1_KeyDown
        RemoveHandler TextBox1.GotFocus, AddressOf TextBox1_GotFocus
        RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
        RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
        RemoveHandler ToolStripButton3.Click, AddressOf ToolStripButton3_Click
        RemoveHandler ToolStripButton4.Click, AddressOf ToolStripButton4_Click
        RemoveHandler ToolStripButton5.Click, AddressOf ToolStripButton5_Click
        RemoveHandler ToolStripButton6.Click, AddressOf ToolStripButton6_Click
        RemoveHandler ToolStripButton7.Click, AddressOf ToolStripButton7_Click
        RemoveHandler ToolStripTextBox1.Click, AddressOf ToolStripTextBox1_Click
        RemoveHandler ToolStripLabel1.Click, AddressOf ToolStripTextBox1_Click

        RemoveHandler DataGridView1.Click, AddressOf DataGridview1_Click
        RemoveHandler DataGridView1.DoubleClick, AddressOf DataGridview1_DoubleClick
        RemoveHandler DataGridView1.CurrentCellChanged, AddressOf DataGridview1_CurrentCellChanged
        RemoveHandler ContextMenu2.Popup, AddressOf ContextMenu2_Popup

        RemoveHandler Load, AddressOf ListContacts_Load

        RemoveHandler MenuItem6.Click, AddressOf MenuItem6_Click
        RemoveHandler MenuItem8.Click, AddressOf MenuItem8_Click
        RemoveHandler MenuItem10.Click, AddressOf MenuItem10_Click
        RemoveHandler MenuItem1.Click, AddressOf MenuItem1_Click
        RemoveHandler MenuItem5.Click, AddressOf MenuItem5_Click
        RemoveHandler ChangeSelectedSectorsToolStripMenuItem.Click, AddressOf ChangeSelectedSectorsToolStripMenuItem_Click
        Dim count As Integer


        ' Runs once per row of RRdata.dtUsers, each time removing the RSUsers_Click handler from
        ' the third context menu item.
        For count = 0 To RRdata.dtUsers.Rows.Count - 1
            RemoveHandler ContextMenu2.MenuItems.Item(2).Click, AddressOf RSUsers_Click
        Next

        BindingSource1.Dispose()

        ' The dataset is cleared before the reference is dropped; since it came from Datasource,
        ' its tables are emptied for the business component as well.
        dsData.Clear()
        dsData = Nothing

        DataGridView1.Dispose()

        Datasource = Nothing

        ToolStrip1.Dispose()

        Close()

    End Sub

    ''' <summary>
    ''' Enter jumps to the first listed row whose LastName starts with the typed text, ignoring
    ''' case; for example "sm" finds "Smith" before "Smyth" in the sorted list.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If ToolStripTextBox1.Text = "" Then
                Return
            End If

            ' The jump sets the current cell in the LastName column, so that column must be
            ' visible.
            If Not DataGridView1.Columns.Item("LastName").Visible Then
                MessageBox.Show("The Find function requires the LastName column to be visible - use the Columns button")
                Return
            End If
            Dim rowIndex As Integer = 0
            For Each row As DataRowView In BindingSource1
                Dim lname As String = row.Item("LastName").ToString.ToLower
                If lname.StartsWith(ToolStripTextBox1.Text.ToLower) Then
                    Exit For
                Else
                    rowIndex += 1
                End If
            Next
            ' With no match the loop counts past the last row, so rowIndex equals Count and
            ' nothing is selected.
            If rowIndex > BindingSource1.Count - 1 Then
                Exit Sub
            End If
            DataGridView1.Rows(rowIndex).Selected = True
            DataGridView1.CurrentCell = DataGridView1.SelectedRows(0).Cells("LastName")
            DataGridview1_Click(Me, Nothing)
        End If
    End Sub

    Private Sub TextBox1_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Drops the column filter but keeps the current user filter, then reloads.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'Clear Filter
        filterBy = ""
        filterValue = ""
        ToolStripTextBox2.Clear()
        ShowListing()
    End Sub

    ''' <summary>
    ''' Drops both the user and the column filter, so the next query lists every user's contacts.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Show All
        sUser = ""
        filterBy = ""
        filterValue = ""
        ToolStripTextBox2.Clear()

        ToolStripLabel2.Text = "All Users"
        ShowListing()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        'Selections
        ContextMenu3.Show(ToolStrip1, New Point(190, 20))
        ToolStripButton2.Checked = False
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        'Actions
        ContextMenu2.Show(ToolStrip1, New Point(270, 20))
        ToolStripButton2.Checked = False
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Try
            ' Prints the current grid view in landscape; the report reads its rows from
            ' BindingSource1, so any filter and sort in force are reflected.
            Dim rr As New vbReport.ReportDocument
            With rr
                .DefaultPageSettings.Landscape = True
                .SubTitleRight = Date.Today.ToShortDateString
                .FooterLeft = "Recruit Studio"
                .Font = New Font("Ariel", 10)
                .SubTitleLeft = sUser
                .AutoDiscover = False    ' indicates columns will be defined next
                .DataSource = BindingSource1

                ' Types 0 and 1 use the client layout and 2 the candidate layout; the numbers are
                ' each column's horizontal position, and three-argument calls give a header plus a
                ' different data field.
                Select Case contactType
                    Case 0, 1
                        rr.Title = "Clients"
                        With rr
                            .Columns.Add("Name", "DisplayName", 0)
                            .Columns.Add("Company", 180)
                            .Columns.Add("JobTitle", 350)
                            .Columns.Add("Status", "ContactStatus", 600)
                            .Columns.Add("Location", 710)
                            .Columns.Add("Tel", "WorkTel", 860)

                        End With

                    Case 2
                        rr.Title = "Candidates"
                        With rr
                            .Columns.Add("Name", "DisplayName", 0)
                            .Columns.Add("JobTitle", 185)
                            .Columns.Add("Location", 340)
                            .Columns.Add("County", 500)
                            .Columns.Add("Status", "ContactStatus", 700)
                            .Columns.Add("Tel", "WorkTel", 860)
                        End With

                End Select


            End With

            Dim PPV As New System.Windows.Forms.PrintPreviewDialog
            PPV.Document = rr
            PPV.WindowState = FormWindowState.Maximized
            PPV.ShowDialog()
            rr.Dispose()

        Catch ex As System.Exception
            MessageBox.Show("Error in printing")
        End Try
    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click, ToolStripLabel1.Click
        Try
            ToolStripTextBox1.Text = ""
            ToolStripTextBox1.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Raises SaveData for whatever listens to this form; nothing here saves directly.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        RaiseEvent SaveData()
    End Sub

    Private Sub ChangeSelectedSectorsToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ChangeSelectedSectorsToolStripMenuItem.Click

        ' One settings table is reused for every row and both server updates; Table, KeyColumn
        ' and, after the first update, Id stay the same while Column and Value change.
        Dim settings As New Hashtable
        settings.Add("Column", "")
        settings.Add("Table", "Candidates")
        settings.Add("Value", "")
        settings.Add("KeyColumn", "ContactId")
        settings.Add("Id", "")
        Dim input As String = InputBox("Enter Sector", "Change Sector")
        If input = "" Then
            Return
        End If

        Dim rowsCount As Integer = DataGridView1.SelectedRows.Count - 1
        For count As Integer = 0 To rowsCount
            Dim i As Integer = DataGridView1.SelectedRows(count).Index
            ' The new sector is written to the local row and committed with EndEdit.
            BindingSource1.Item(i).Item("Sector") = input
            BindingSource1.Item(i).EndEdit()

            ' On the server each selected contact gets JobType set to Permanent and SectorWanted
            ' set to the entered text; only a failure of the first update is reported.
            settings.Item("Column") = "JobType"
            settings.Item("Value") = "Permanent"
            settings.Item("Id") = BindingSource1.Item(i).Item(0)
            If RRdata.DataSave.SetStringItem(settings) = False Then
                MessageBox.Show("Error in " & BindingSource1.Item(i).Item(0))
            End If
            settings.Item("Column") = "SectorWanted"
            settings.Item("Value") = input
            RRdata.DataSave.SetStringItem(settings)
        Next

    End Sub

    ''' <summary>
    ''' Opens the column chooser on listOfColumns and then applies the map to the grid, skipping any
    ''' entry named source and any name with no matching column.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As System.EventArgs) Handles ToolStripButton7.Click
        'Columns

        If listOfColumns Is Nothing Then
            listOfColumns = New Dictionary(Of String, Boolean)()
            For Each column As DataGridViewColumn In DataGridView1.Columns
                listOfColumns.Add(column.Name, column.Visible)
            Next
        End If

        Dim settingsFile As String = String.Empty
        ' The loop below reads listOfColumns after the dialog closes, so changes show up only if
        ' the dialog writes into the dictionary it was given.
        Dim settingsPrompt As SelectCols = New SelectCols(listOfColumns)
        Select Case contactType
            Case 0
                settingsFile = "MyContacts.txt"
            Case 1
                settingsFile = "MyClients.txt"
            Case 2
                settingsFile = "MyCandidates.txt"
        End Select

        ' The chooser gets the same per-type file name that SetColumns reads.
        settingsPrompt.Filename = settingsFile
        settingsPrompt.ShowDialog()
        settingsPrompt.Dispose()

        With DataGridView1
            For Each keyValues As KeyValuePair(Of String, Boolean) In listOfColumns
                If Not String.Equals(keyValues.Key.ToLower.ToLower, "source") Then
                    If .Columns.Contains(keyValues.Key) Then .Columns(keyValues.Key).Visible = keyValues.Value
                End If
            Next
        End With

        DataGridView1.Refresh()
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        'User
        If RRdata.PersonalViewsOnly Then Return

        ' Cancelling clears sUser without reloading, so the grid keeps its rows and the next
        ' reload lists all users; choosing a user shows that user's contacts straight away.
        Dim usersDialog As New UsersExplorer()
        If usersDialog.ShowDialog() = DialogResult.Cancel Then
            usersDialog.Dispose()
            sUser = ""
        Else
            sUser = usersDialog.SelectedUser
            ToolStripLabel2.Text = sUser
            usersDialog.Dispose()
            ShowListing()
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click
        'Status
        filterBy = "ContactStatus"

        Dim FilterStatusSelection = New FilterSelection

        FilterStatusSelection.SetLabel("Status")

        ' Only types 1 and 2 fill the status list; for type 0 the dialog gets no items from here.
        Select Case contactType
            Case 1
                FilterStatusSelection.SetDropDownItems(RRdata.menuSource.ClientStatus, "StatusValue")
            Case 2
                FilterStatusSelection.SetDropDownItems(RRdata.menuSource.CandidateStatus, "StatusValue")
        End Select

        If FilterStatusSelection.ShowDialog = DialogResult.Cancel Then
            filterBy = ""
            FilterStatusSelection.Dispose()
            ToolStripTextBox2.Clear()
        Else
            filterValue = FilterStatusSelection.SelectedValue
            ToolStripTextBox2.Text = "Status = " & filterValue
            FilterStatusSelection.Dispose()
            ShowListing()
        End If
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click
        'JobTitle
        filterBy = "JobTitle"
        Dim selectjt As New SelectJobTitle
        selectjt.SingleSelect()
        ' Uses the first non-empty title selected; if the dialog is cancelled or every value is
        ' empty, the filter is cleared and nothing is reloaded.
        If selectjt.ShowDialog = DialogResult.OK Then
            For Each title As KeyValuePair(Of String, String) In selectjt.SelectedTitles
                If Not String.IsNullOrEmpty(title.Value) Then
                    filterValue = title.Value
                    selectjt.Dispose()
                    ToolStripTextBox2.Text = "JobTitle = " & filterValue
                    ShowListing()
                    Exit Sub
                End If
            Next
        End If
        filterBy = ""
        ToolStripTextBox2.Clear()
        selectjt.Dispose()
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem4.Click
        'Sector
        filterBy = "Sector"
        Dim FilterStatusSelection = New FilterSelection

        FilterStatusSelection.SetLabel("Sector")
        FilterStatusSelection.SetDropDownItems(RRdata.menuSource.Sectors, "Sector")

        If FilterStatusSelection.ShowDialog = DialogResult.Cancel Then
            filterBy = ""
            FilterStatusSelection.Dispose()
            ToolStripTextBox2.Clear()
        Else
            filterValue = FilterStatusSelection.SelectedValue
            ToolStripTextBox2.Text = "Sector = " & filterValue
            FilterStatusSelection.Dispose()
            ShowListing()
        End If

    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem5.Click
        'Location
        filterBy = "Location"
        Dim FilterStatusSelection = New FilterSelection

        FilterStatusSelection.SetLabel("Location")
        FilterStatusSelection.SetDropDownItems(RRdata.menuSource.Locations, "Location")

        If FilterStatusSelection.ShowDialog = DialogResult.Cancel Then
            filterBy = ""
            FilterStatusSelection.Dispose()
            ToolStripTextBox2.Clear()
        Else
            filterValue = FilterStatusSelection.SelectedValue
            ToolStripTextBox2.Text = "Location = " & filterValue
            FilterStatusSelection.Dispose()
            ShowListing()
        End If

    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem6.Click
        'Sublocation

        filterBy = "Sublocation"
        Dim FilterStatusSelection = New FilterSelection

        FilterStatusSelection.SetLabel("Sublocation")
        FilterStatusSelection.SetDropDownItems(RRdata.menuSource.Sublocations, "Sublocation")

        If FilterStatusSelection.ShowDialog = DialogResult.Cancel Then
            filterBy = ""
            FilterStatusSelection.Dispose()
            ToolStripTextBox2.Clear()
        Else
            filterValue = FilterStatusSelection.SelectedValue
            ToolStripTextBox2.Text = "Sublocation = " & filterValue
            FilterStatusSelection.Dispose()
            ShowListing()
        End If
    End Sub

    Private Sub MenuItem12_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem12.Click

        If DataGridView1.SelectedRows.Count = 0 Then Return

        Dim eMail As Emailer3
        Dim drv As DataRowView
        Dim drw As DataGridViewRow

        Try
            ' Opens or gets the e-mailer form and adds every selected contact that has an e-mail
            ' address; rows with no address are skipped without notice.
            eMail = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer3), "E-Mailer"), Emailer3)
            Dim activeDocument As Object = RSObjectModel.Application.ActiveDocument
            For Each drw In DataGridView1.SelectedRows
                drv = BindingSource1.Item(drw.Index)
                If Not String.IsNullOrEmpty(drv("Email").ToString) Then
                    eMail.AddRecipient(drv("ContactId").ToString, drv("DisplayName").ToString, drv("FirstName").ToString, drv("LastName").ToString, drv("Email").ToString)
                End If
            Next
        Catch ex As System.Exception
            MessageBox.Show("Error transfering contacts")
        End Try
    End Sub

    Private Sub MenuItem13_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem13.Click

        If DataGridView1.SelectedRows.Count = 0 Then Return

        Dim oldOd As OutlookDirect
        Dim drv As DataRowView = Nothing
        Dim drw As DataGridViewRow
        Try
            ' Builds an Outlook message for the selected contacts that have an e-mail address and
            ' shows it once all recipients are added.
            oldOd = New OutlookDirect(Me, "", "", Datasource)
            For Each drw In DataGridView1.SelectedRows
                drv = BindingSource1.Item(drw.Index)
                If Not String.IsNullOrEmpty(drv("Email").ToString) Then
                    oldOd.AddRecipient(drv("ContactId").ToString, drv("DisplayName").ToString, drv("Email").ToString)
                End If
            Next

            oldOd.ShowEmail()
        Catch ex As System.Exception
            MessageBox.Show("Error transfering contacts")
        End Try
    End Sub

    'Showing Duplicate

    Private Sub ToolStripMenuItem7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem7.Click
        'Show duplicates based on email

        ShowDuplicated("email")

    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem8.Click
        'Show duplicates based on matching names

        ShowDuplicated("DisplayName")

    End Sub

    ''' <summary>
    ''' Marks each listed row by how close its value in the given column is to the previous
    ''' non-empty value in sort order, then reports the counts; sorting first puts exact and near
    ''' matches next to each other.
    ''' </summary>
    Private Sub ShowDuplicated(ByVal dataItem As String)

        Try
            Cursor.Current = Cursors.WaitCursor
            ' The filter is removed so the scan covers every row held in the table, not just the
            ' current view.
            BindingSource1.RemoveFilter()
            showDuplicates = True
            summaryDuplicates = False
            contactInPrevRow = String.Empty


            Select Case dataItem
                Case "email"
                    BindingSource1.Sort = "Email ASC"
                Case "DisplayName"
                    BindingSource1.Sort = "DisplayName ASC"
            End Select


            ' The compared column is made visible so the user can see the values that caused each
            ' marker.
            DataGridView1.Columns(dataItem).Visible = True

            Dim duplicateCount As Integer = 0
            Dim possibleDuplicates As Integer = 0
            Dim damerauLevenshteinDistance As Integer

            For Each itm As DataRowView In BindingSource1

                ' Empty values get marker 0 and do not update contactInPrevRow, so the next row is
                ' compared with the last non-empty value before the gap.
                If String.IsNullOrEmpty(itm.Item(dataItem).ToString) Then
                    itm.Item("SkillsHitCount") = 0
                    Continue For
                End If

                'Compare with the value of the previous row, then keep the current value for the next pass
                damerauLevenshteinDistance = GetDamerauLevenshteinDistance(contactInPrevRow.ToLower().Trim(), itm.Item(dataItem).ToString.ToLower.Trim)

                Select Case damerauLevenshteinDistance
                    Case 0
                        itm.Item("SkillsHitCount") = 1
                        duplicateCount += 1
                    Case 1, 2
                        itm.Item("SkillsHitCount") = 2
                        possibleDuplicates += 1
                    Case Else
                        itm.Item("SkillsHitCount") = 0
                End Select

                contactInPrevRow = itm.Item(dataItem).ToString.ToLower.Trim

            Next

            DataGridView1.Refresh()

            MessageBox.Show(duplicateCount.ToString & " Duplicates " & possibleDuplicates.ToString & " Possible duplicates")
            RSObjectModel.Application.ShowStatus(Me, "")

        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Returns the number of single-character insertions, deletions and substitutions needed to
    ''' turn s into t, keeping only two rows of the table; for example "kitten" to "sitting" gives
    ''' 3. An empty or Nothing argument returns 100 instead of a length.
    ''' </summary>
    Public Shared Function GetDamerauLevenshteinDistance(s As String, t As String) As Integer
        'Calculates the edit distance between two strings

        If String.IsNullOrEmpty(s) Then
            Return 100
        End If

        If String.IsNullOrEmpty(t) Then
            Return 100
        End If
        Dim len As Integer = s.Length
        Dim i As Integer
        Dim j As Integer
        Dim cost As Integer
        Dim t_j As Char
        Dim s_i As Char
        Dim len_t As Integer = t.Length

        If len = 0 Then
            Return len_t
        End If

        If len_t = 0 Then
            Return len
        End If

        ' Each row has one slot per character of s plus one for the empty prefix; prevRow starts
        ' as 0, 1, 2 and so on, the cost of building each prefix of s from nothing.
        Dim currentRow(0 To len), prevRow(0 To len) As Integer

        For i = 0 To len
            prevRow(i) = i
        Next

        For j = 1 To len_t
            t_j = t.Chars(j - 1)
            currentRow(0) = j
            For i = 1 To len
                s_i = s(i - 1)
                If s_i = t_j Then
                    cost = 0
                Else
                    cost = 1
                End If
                ' Each cell takes the smallest of an insertion (left neighbour + 1), a deletion
                ' (cell above + 1) and a match or substitution (diagonal + cost).
                currentRow(i) = Math.Min(Math.Min(currentRow(i - 1) + 1, prevRow(i) + 1), prevRow(i - 1) + cost)
            Next

            Dim tempRow() As Integer
            ' The rows are swapped instead of copied, so after the last pass prevRow holds the
            ' final row and its last cell is the distance.
            tempRow = prevRow
            prevRow = currentRow
            currentRow = tempRow

        Next

        Return prevRow(len)

    End Function

    ''' <summary>
    ''' Only works right after a duplicate scan: it switches to summary mode, which still draws the
    ''' dots, and filters the view to rows with a non-zero marker. A second click finds
    ''' showDuplicates false and shows the hint instead.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem9.Click
        If showDuplicates Then
            showDuplicates = False
            summaryDuplicates = True
            BindingSource1.Filter = "SkillsHitCount>0"
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Duplicate and possible duplicate records")
        Else
            MessageBox.Show("List the Duplicates using the name or email address and then click the Summary")
            Exit Sub
        End If
    End Sub
End Class
