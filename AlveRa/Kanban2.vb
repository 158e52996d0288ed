' Shows the candidates on one vacancy's longlist as a DevExpress Kanban tile board, one group per
' pipeline stage. A vacancy arrives either as a comma-separated drag payload or through
' FromLonglistForm; both call GetLonglistData, which joins Collections to Contacts and copies each
' row into the shared dtKanbanData with a stage enum and a colour label, and then ShowBoard binds
' the table. Dropping a tile into another group writes that stage's name back to Collections,
' stamps the contact's LastUpdate and refills the same table in place. CreateKanbanTable runs on
' Load and must run before any load, because it defines the columns that GetLonglistData fills.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Tile

Public Class Kanban2
    ''' <summary>
    ''' Stages of the pipeline. TileView1_ItemDrop stores a stage's name, with underscores turned
    ''' into spaces, as the list name, and GetLonglistData maps names back by prefix. Renaming a
    ''' member therefore changes what is written to the database and can break that round trip.
    ''' </summary>
    Enum ATSEvent
        Attempted_Contact
        Initial_Screening
        Possible_Candidate
        Confirmed_Candidate
        Rejected
        Other_Status
        Invitado
        Acepta
        Sin_Respuesta
        Segundo_Mensaje
        Info_Ok
        En_RS
        Contactado
        Evaluacion
        Prospect
        Candidato
        Desisitir
    End Enum
    ''' <summary>
    ''' Data object of the active document, taken on Load and passed to OutlookDirect when an email
    ''' is started.
    ''' </summary>
    Dim Datasource As BusinessComponent
    ''' <summary>
    ''' The one table the board is bound to. It is cleared and refilled for each load instead of
    ''' being replaced, so the grid keeps its binding across reloads.
    ''' </summary>
    Dim dtKanbanData As New DataTable
    ''' <summary>
    ''' Set by GetLonglistData from the vacancy row. The drag-drop path builds its caption from
    ''' these after the load has set them.
    ''' </summary>
    Dim companyCaption As String
    Dim positionCaption As String
    ''' <summary>
    ''' Vacancy last loaded with success. TileView1_ItemDrop reloads it after saving a move.
    ''' </summary>
    Dim currentVacancyId As String
    Dim statusList As New List(Of String)
    ''' <summary>
    ''' Schema creation comes first, because every later load writes into columns created here. Each
    ''' context button is added once per form, and its click handler reads the row from the tile it
    ''' belongs to.
    ''' </summary>
    Private Sub Kanban2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TileView1.ViewCaption = "Drag in a Vacancy"
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        CreateKanbanTable()

        TileView1.ContextButtonOptions.BottomPanelColor = Color.LightYellow
        Dim BtnShowCandidate = New ContextButton
        BtnShowCandidate.AlignmentOptions.Panel = ContextItemPanel.Top
        BtnShowCandidate.AlignmentOptions.Position = ContextItemPosition.Near
        BtnShowCandidate.ImageOptionsCollection.ItemNormal.Image = My.Resources.Candidate16
        BtnShowCandidate.ToolTip = "Show Form"

        'Assign the Click handler to show this record.
        AddHandler BtnShowCandidate.Click, AddressOf ShowForm
        TileView1.ContextButtons.Add(BtnShowCandidate)

        Dim BtnSendEmail = New ContextButton
        BtnSendEmail.AlignmentOptions.Panel = ContextItemPanel.Top
        BtnSendEmail.AlignmentOptions.Position = ContextItemPosition.Far
        BtnSendEmail.ImageOptionsCollection.ItemNormal.Image = My.Resources.email_16x16
        BtnSendEmail.ToolTip = "Send Email"
        'Assign the Click handler to email this record.
        AddHandler BtnSendEmail.Click, AddressOf Email
        TileView1.ContextButtons.Add(BtnSendEmail)
    End Sub

    ''' <summary>
    ''' The handler does nothing when the contact has no email address. Otherwise it opens a message
    ''' addressed to that contact, using the name and contact id from the same tile row.
    ''' </summary>
    Private Sub Email(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        ' The clicked tile carries its grid row handle, which is resolved to the bound DataRow in
        ' dtKanbanData.
        Dim selectedItem As DevExpress.XtraGrid.Views.Tile.TileViewItem = DirectCast(e.DataItem, DevExpress.XtraGrid.Views.Tile.TileViewItem)
        Dim rowHandle As Integer = selectedItem.RowHandle
        Dim row As DataRow = TileView1.GetDataRow(rowHandle)

        Dim strEmail As String = row.Item("Email").ToString
        If Not String.IsNullOrEmpty(strEmail) Then
            Dim strName As String = row.Item("Name").ToString
            Dim contactId As String = row.Item("ContactId").ToString
            Dim outlookMail As New OutlookDirect(Me, contactId, strEmail, Datasource) With {.RecipientName = strName} ' For direct recipient.
            outlookMail.ShowEmail()
        End If
    End Sub
    ''' <summary>
    ''' Opens the contact form for the tile's contact. Descriptor is read back through its string
    ''' form; the column is filled from CInt in GetLonglistData, so it holds a whole number.
    ''' </summary>
    Private Sub ShowForm(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)

        Dim selectedItem As DevExpress.XtraGrid.Views.Tile.TileViewItem = CType(e.DataItem, DevExpress.XtraGrid.Views.Tile.TileViewItem)
        Dim rowHandle As Integer = selectedItem.RowHandle
        Dim row As DataRow = TileView1.GetDataRow(rowHandle)

        Dim name As String = row.Item("Name").ToString
        Dim contactId As String = row.Item("ContactId").ToString
        Dim descriptor As Integer = CInt(row.Item("Descriptor").ToString)
        DisplayForms.ShowForm(GetType(Contact2), name, contactId, descriptor)
    End Sub
    ''' <summary>
    ''' Binds the table and applies the Kanban display options each time a board is shown. Groups
    ''' are sorted by the value of the group column, in descending order, and not by display text.
    ''' dt is passed ByRef but is never reassigned.
    ''' </summary>
    Public Sub ShowBoard(ByRef dt As DataTable, ByVal caption As String)
        GridControl1.DataSource = dt
        TileView1.OptionsKanban.ShowGroupBackground = DevExpress.Utils.DefaultBoolean.True
        TileView1.OptionsTiles.LayoutMode = TileViewLayoutMode.List
        TileView1.ColumnSet.GroupColumn.SortMode = ColumnSortMode.Value
        TileView1.ColumnSet.GroupColumn.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        TileView1.ViewCaption = caption
    End Sub
    ''' <summary>
    ''' Maps the label names written by GetLonglistData to tile colours. Any other non-empty label
    ''' falls through to grey.
    ''' </summary>
    Private Function GetLabelColor(ByVal label As String) As Color
        Select Case label
            Case "Red"
                Return ColorTranslator.FromHtml("#f06562")
            Case "Green"
                Return ColorTranslator.FromHtml("#1fb876")
            Case "Yellow"
                Return ColorTranslator.FromHtml("#fca90a")
            Case "Blue"
                Return Color.Blue
            Case Else
                Return ColorTranslator.FromHtml("#969696")

        End Select
    End Function

    ''' <summary>
    ''' Colours the tile element named "Label" from the row's Label value. An empty value leaves the
    ''' default appearance.
    ''' </summary>
    Private Sub TileView1_ItemCustomize(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Tile.TileViewItemCustomizeEventArgs) Handles TileView1.ItemCustomize
        Dim View As TileView = CType(sender, TileView)
        Dim categoryColor As String = View.GetRowCellValue(e.RowHandle, "Label").ToString()
        If Not String.IsNullOrEmpty(categoryColor) Then
            e.Item("Label").Appearance.Normal.BackColor = GetLabelColor(categoryColor)
        End If

    End Sub

    ''' <summary>
    ''' Every drag is accepted, so the payload format is checked only on drop.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles GridControl1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' The payload is text in the comma-separated format. The first field is an event code and the
    ''' second a vacancy id, so "1,V123" loads vacancy V123. Code "0" is accepted and ignored, and
    ''' any other code is ignored too.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles GridControl1.DragDrop
        Dim data As DataObject = e.Data
        Dim strEvent As String
        If data.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then

            Dim stringArray() As String = data.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            strEvent = stringArray(0)
            Select Case strEvent
                Case "0"

                Case "1"
                    ' The table is cleared before the load. If the load finds nothing, the board
                    ' stays bound but shows no tiles.
                    dtKanbanData.Clear()
                    Dim dtlonglist As DataTable = GetLonglistData(stringArray(1))
                    If Not dtlonglist Is Nothing Then
                        currentVacancyId = stringArray(1)
                        ' Captions are read only after GetLonglistData has returned, so they come
                        ' from the vacancy just loaded.
                        ShowBoard(dtlonglist, companyCaption & " - " & positionCaption)
                    End If
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Entry point for callers that already know the company and position. Here the caption uses
    ''' the arguments and not the values read from the vacancy.
    ''' </summary>
    Public Sub FromLonglistForm(vacancyId As String, company As String, position As String)
        dtKanbanData.Clear()
        Dim dtlonglist As DataTable = GetLonglistData(vacancyId)
        If Not dtlonglist Is Nothing Then
            currentVacancyId = vacancyId
            ShowBoard(dtlonglist, company & " - " & position)
        End If

    End Sub
    ''' <summary>
    ''' Builds the board rows for a vacancy and returns the shared table. It returns Nothing after
    ''' showing a message when the longlist is empty or when any step throws; the throw case also
    ''' clears the table. A missing vacancy row (Rows(0)) and a null Descriptor (CInt of DBNull)
    ''' both throw and end up on that path.
    ''' </summary>
    Private Function GetLonglistData(vacancyId As String) As DataTable

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Quotes in the id are doubled before it is put into the SQL text. ItemType 3 picks
            ' the longlist entries, and each entry's list name serves as the candidate's stage.
            Dim dt As DataTable = DataServer.SQLQuery($"SELECT Collections.ListItemId, Contacts.DisplayName, Contacts.LastName, Contacts.Company, Contacts.JobTitle,Contacts.Descriptor,
                                Contacts.MobileTel, Contacts.Email, Contacts.Location, Contacts.ContactStatus, Collections.ListName as Status, Contacts.ContactId, Contacts.LastUpdate 
                                FROM Collections INNER JOIN Contacts ON Collections.ObjectId = Contacts.ContactId 
                                Where ItemType=3 AND Collections.ListId='{Replace(vacancyId, "'", "''")}' Order by LastName")

            If dt.Rows.Count = 0 Then
                MessageBox.Show($"There is no Longlist for this vacancy")
                Return Nothing
            Else
                ' Only the first matching vacancy row is used. Its client, company and position
                ' are copied onto every tile.
                Dim drVacancy As DataRow = DataServer.SQLQuery($"Select ContactId as ClientId, DisplayName as ClientName, JobTitle as Position, Company From Vacancies Where JobNumber='{Replace(vacancyId, "'", "''")}'").Rows(0)
                dtKanbanData.Clear()
                For Each row As DataRow In dt.Rows
                    Dim lItem As DataRow = dtKanbanData.NewRow
                    lItem.Item("ListItemId") = row.Item("ListItemId").ToString
                    lItem.Item("ContactId") = row.Item("ContactId").ToString
                    lItem.Item("Label") = "Yellow"
                    lItem.Item("Name") = row.Item("DisplayName").ToString
                    lItem.Item("JobTitle") = row.Item("JobTitle").ToString
                    lItem.Item("Employer") = row.Item("Company").ToString
                    lItem.Item("Location") = row.Item("Location").ToString
                    ' LastUpdate is left as DBNull when the source has no date, because the column
                    ' is DateTime.
                    If Not row.IsNull("LastUpdate") Then lItem.Item("LastUpdate") = CDate(row.Item("LastUpdate"))
                    lItem.Item("EMail") = row.Item("Email").ToString
                    lItem.Item("Descriptor") = CInt(row.Item("Descriptor"))
                    ' Matching is done on a lower-cased copy. Where a detail is cut off after the
                    ' dash, it comes from the original text so that its casing is kept.
                    Dim status As String = row.Item("Status").ToString.ToLower
                    lItem.Item("Status2") = String.Empty
                    ' Select Case True takes the first prefix that matches, so the order of the
                    ' cases decides which stage a status gets. Label starts as Yellow and only
                    ' some stages change it.
                    Select Case True
                        Case status.StartsWith("attempted contact")
                            lItem.Item("ATSEvent") = ATSEvent.Attempted_Contact
                            If status.Contains("-") Then
                                Dim start As Integer = status.IndexOf("-")
                                ' A status of "Attempted contact - No answer" has its dash at
                                ' index 18, so Substring(19).Trim gives "No answer".
                                lItem.Item("Status2") = row.Item("Status").ToString.Substring(start + 1).Trim
                            End If
                        Case status.StartsWith("initial")
                            lItem.Item("ATSEvent") = ATSEvent.Initial_Screening
                            If status.Contains("-") Then
                                Dim start As Integer = status.IndexOf("-")
                                lItem.Item("Status2") = row.Item("Status").ToString.Substring(start + 1).Trim
                            End If
                        Case status.StartsWith("possible candidate")
                            lItem.Item("ATSEvent") = ATSEvent.Possible_Candidate
                        Case status.StartsWith("confirmed candidate")
                            lItem.Item("ATSEvent") = ATSEvent.Confirmed_Candidate
                            lItem.Item("Label") = "Green"
                        Case status.StartsWith("rejected")
                            lItem.Item("ATSEvent") = ATSEvent.Rejected
                            lItem.Item("Label") = "Red"
                            If status.Contains("-") Then
                                Dim start As Integer = status.IndexOf("-")
                                lItem.Item("Status2") = row.Item("Status").ToString.Substring(start + 1).Trim
                            End If

                        Case status.StartsWith("invitado")
                            lItem.Item("ATSEvent") = ATSEvent.Invitado
                        Case status.StartsWith("acepta")
                            lItem.Item("ATSEvent") = ATSEvent.Acepta
                            lItem.Item("Label") = "Green"
                        Case status.StartsWith("sin respuesta")
                            lItem.Item("ATSEvent") = ATSEvent.Sin_Respuesta
                            lItem.Item("Label") = "Red"
                        Case status.StartsWith("segundo mensaje")
                            lItem.Item("ATSEvent") = ATSEvent.Segundo_Mensaje
                        Case status.StartsWith("info ok")
                            lItem.Item("ATSEvent") = ATSEvent.Info_Ok
                            lItem.Item("Label") = "Green"
                        Case status.StartsWith("en rs")
                            lItem.Item("ATSEvent") = ATSEvent.En_RS
                            lItem.Item("Label") = "Green"
                        Case status.StartsWith("contactado")
                            lItem.Item("ATSEvent") = ATSEvent.Contactado
                            lItem.Item("Label") = "Green"
                        Case status.StartsWith("evaluacion")
                            lItem.Item("ATSEvent") = ATSEvent.Evaluacion
                            lItem.Item("Label") = "Yellow"
                        Case status.StartsWith("prospect")
                            lItem.Item("ATSEvent") = ATSEvent.Prospect
                            lItem.Item("Label") = "Yellow"
                        Case status.StartsWith("candidato")
                            lItem.Item("ATSEvent") = ATSEvent.Candidato
                            lItem.Item("Label") = "Green"
                        Case status.StartsWith("desisitir")
                            lItem.Item("ATSEvent") = ATSEvent.Desisitir
                            lItem.Item("Label") = "Red"
                        ' Unknown statuses go to the Other_Status group in blue, and the whole
                        ' lower-cased text is kept as the detail.
                        Case Else
                            lItem.Item("ATSEvent") = ATSEvent.Other_Status
                            lItem.Item("Label") = "Blue"
                            lItem.Item("Status2") = status
                    End Select

                    lItem.Item("ClientName") = drVacancy.Item("ClientName").ToString
                    lItem.Item("ClientId") = drVacancy.Item("ClientId").ToString
                    lItem.Item("CompanyName") = drVacancy.Item("Company").ToString
                    ' Assigned on every pass with the same vacancy values. It is left unset when
                    ' the longlist is empty.
                    companyCaption = drVacancy.Item("Company").ToString
                    positionCaption = drVacancy.Item("Position").ToString
                    lItem.Item("Position") = drVacancy.Item("Position").ToString
                    lItem.Item("VacancyId") = vacancyId

                    dtKanbanData.Rows.Add(lItem)
                Next
                ' Only the query table is disposed; dtKanbanData stays bound to the grid.
                dt.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            dtKanbanData.Clear()
            Return Nothing
        Finally
            Cursor.Current = Cursors.Default
        End Try

        ' Every path except an empty longlist or an exception returns the shared table.
        Return dtKanbanData

    End Function

    ''' <summary>
    ''' Runs after a tile is dropped into a group. The group's enum value becomes a name such as
    ''' Confirmed_Candidate, which is stored as "Confirmed Candidate". That text lower-cases to the
    ''' "confirmed candidate" prefix, so the tile lands in the same group on reload. Any detail
    ''' after a dash is not kept by this write.
    ''' </summary>
    Private Sub TileView1_ItemDrop(sender As Object, e As ItemDropEventArgs) Handles TileView1.ItemDrop
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim action As String = System.Enum.GetName(GetType(ATSEvent), e.GroupColumnValue).Replace("_", " ")
            ' Both ids are read from the dropped row and have their quotes doubled before they go
            ' into the SQL text.
            Dim ListItemid As String = Replace(CType(CType(sender, DevExpress.XtraGrid.Views.Tile.TileView).GetRowCellValue(e.RowHandle, "ListItemId"), String), "'", "''")
            Dim ContactId As String = Replace(CType(CType(sender, DevExpress.XtraGrid.Views.Tile.TileView).GetRowCellValue(e.RowHandle, "ContactId"), String), "'", "''")
            Dim statement As String = $"Update Collections Set ListName='{action}' where ListItemId='{ListItemid}'"
            DataSave.SQLNonQuery(statement)
            ' The contact's LastUpdate is set to today's date, with no time part, as a yyyy-MM-dd
            ' literal.
            Dim updateDate As String = Date.Today.ToString("yyyy-MM-dd")
            statement = $"Update Contacts Set LastUpdate = '{updateDate}' where ContactId='{ContactId}'"
            DataSave.SQLNonQuery(statement)
            ' The return value is ignored: the grid is already bound to dtKanbanData, which this
            ' call refills in place. If the reload fails, the table is cleared and the board goes
            ' empty.
            GetLonglistData(currentVacancyId)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Column names and types must match what GetLonglistData writes and what the handlers read:
    ''' Descriptor is Int32, LastUpdate is DateTime, and ATSEvent holds the enum type.
    ''' </summary>
    Private Sub CreateKanbanTable()

        dtKanbanData.TableName = "Kanban"
        Dim col As DataColumn

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "ListItemId"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "ContactId"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.Int32")
        col.ColumnName = "Descriptor"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Label"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Name"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Employer"
        dtKanbanData.Columns.Add(col)


        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "JobTitle"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Location"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Email"
        dtKanbanData.Columns.Add(col)


        ' Typed with the enum so that a group's value can be turned back into a stage name by
        ' System.Enum.GetName when a tile is dropped.
        dtKanbanData.Columns.Add("ATSEvent", GetType(ATSEvent))

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Status2"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.DateTime")
        col.ColumnName = "LastUpdate"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "ClientName"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "ClientId"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "CompanyName"
        dtKanbanData.Columns.Add(col)


        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Position"
        dtKanbanData.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "VacancyId"
        dtKanbanData.Columns.Add(col)


    End Sub
End Class
