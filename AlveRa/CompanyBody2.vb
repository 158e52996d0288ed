' A form that shows the active document's contacts in a grid, with a log panel above and a notes
' panel beside it, and passes grid actions back to the business component. The constructor hosts
' the log panel and routes both company events to OnOpen. On its first successful run, OnOpen
' binds the "Contacts" table through BindingSource1, hides restricted rows and lays out the
' columns with SetGrid. Only after that does it subscribe to the contact events, which highlight
' the matching row. Row clicks request attachments and logs for that contact, a double-click opens
' its form, and CloseDown detaches every handler before closing.
Imports System.Windows.Forms
Imports office = Microsoft.Office.Core
Imports RSApp = RSObjectModel.Application

Public Class CompanyBody2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Filled from Datasource.GetDataSet in OnOpen; the grid shows its "Contacts" table through
    ''' BindingSource1.
    ''' </summary>
    Dim dsData As DataSet
    Dim sCompanyId As String

    Private Datasource As BusinessComponent
    Private LogTextBox As RichTextBox
    Private company As Company2
    Private Logs As LogPanel
    Dim sContact As String = ""
    Private RichTextBox1 As RichTextBox
    Private Notes As ContactNotes
    Dim iCurrentClient As Integer
    Dim iPrimeCon As Integer = 0
    ''' <summary>
    ''' Set only at the end of a successful OnOpen, so later company events are ignored and the grid
    ''' is bound once; if OnOpen throws first, the flag stays False and the next event retries.
    ''' </summary>
    Dim bAlreadySetup As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Randomize()

        'Add any initialization after the InitializeComponent() call

        Datasource = CType(RSApp.ActiveDocument.DataObject, BusinessComponent)
        Datasource.RegisterForClose(Me)
        Logs = New LogPanel(0)
        With Logs
            ' A Form must stop being top-level before it can be added to another control's
            ' Controls collection, or Windows Forms rejects it.
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Dock = DockStyle.Fill
            .Show()
        End With

        OutlookPanelEx1.Controls.Add(Logs)
        ' Both events go to the same handler; OnOpen ignores the Id and rebuilds from the whole
        ' data set.
        AddHandler Datasource.OnOpenCompany, AddressOf OnOpen
        AddHandler Datasource.OnCompanyClicked, AddressOf OnOpen
    End Sub

#End Region
    Event ContactClicked(ByVal Id As String)

    Private currentSelection As String

    Private Sub CompanyBody2_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The notes form is hosted the same way as the log panel, but in the lower half of the
        ' second splitter.
        Notes = New ContactNotes("Contacts")
        With Notes
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Dock = DockStyle.Fill
            .Show()
        End With
        SplitContainer2.Panel2.Controls.Add(Notes)

        If Not IsNothing(RSApp.UIStyle) Then
            If RSApp.UIStyle <> "" Then Style(RSApp.UIStyle)
        End If
        ' CloseDown removes this subscription, so the form doesn't outlive its style events.
        AddHandler RSApp.OnSetStyle, AddressOf OnUIStyleSelected

        DataGridView1.ClearSelection()
    End Sub

    Private Sub CompanyBody2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Gives the top pane two thirds of the height, e.g. Height 500 gives 500 / 3 * 2 = 333.33,
        ' which CInt rounds to 333.
        SplitContainer1.SplitterDistance = CInt(Me.Height / 3 * 2)
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)

        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)

    End Sub

    Private Sub OnOpen(ByVal Id As String)
        Try
            If bAlreadySetup Then Exit Sub

            dsData = Datasource.GetDataSet

            BindingSource1.DataSource = dsData
            BindingSource1.DataMember = "Contacts"

            ' Mono's grid makes all its columns again when its window is made, so the window is
            ' made first.
            Dim gridWindow As IntPtr = DataGridView1.Handle
            DataGridView1.DataSource = BindingSource1
            ' Keeps rows whose Restricted text is 'false' or empty; grid row indices then match
            ' positions in this filtered view, and the other handlers rely on that.
            BindingSource1.Filter = "Restricted = 'false' OR Restricted is null"

            ' Must follow binding because SetGrid looks up the generated columns by name; a
            ' missing column throws into the Catch below and leaves bAlreadySetup False.
            SetGrid()
            ' Subscribed only once rows exist, so OnContactSelected has something to search.
            AddHandler Datasource.OnOpenContact, AddressOf OnContactSelected
            AddHandler Datasource.OnContactClicked, AddressOf OnContactSelected
            bAlreadySetup = True

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub SetGrid()

        ' Every generated column is hidden first, so that only the columns named in the second
        ' With block are shown.
        For Each c As DataGridViewColumn In DataGridView1.Columns
            c.Visible = False
        Next

        With DataGridView1
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            .EnableHeadersVisualStyles = False

            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray

            .DefaultCellStyle.Font = New Drawing.Font("Tahoma", 8.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
            .DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight


            .BorderStyle = BorderStyle.None
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .AllowDrop = True
            ' Sizes the columns to their content once before Fill mode spreads them across the
            ' grid width.
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = True
            .BackgroundColor = Color.White

            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = System.Drawing.SystemColors.Window
            .RowsDefaultCellStyle.BackColor = Color.White
            .ClearSelection()
        End With

        With DataGridView1
            ' Each named column must exist in the Contacts table; indexing an absent name throws.
            .Columns("ContactId").Visible = False
            .Columns("DisplayName").Visible = True
            .Columns("DisplayName").DisplayIndex = 0
            .Columns("DisplayName").HeaderText = "Name"
            .Columns("Type").Visible = True
            .Columns("JobTitle").Visible = True
            .Columns("Department").Visible = True
            .Columns("Sector").Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Undoes the subscriptions made in the constructor, Load and OnOpen. RemoveHandler on a
    ''' delegate that was never added does nothing, so calling this before OnOpen has run is
    ''' harmless.
    ''' </summary>
    Sub CloseDown()
        Try
            RemoveHandler Datasource.OnOpenContact, AddressOf OnContactSelected
            RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpen
            RemoveHandler Datasource.OnCompanyClicked, AddressOf OnOpen
            RemoveHandler Datasource.OnContactClicked, AddressOf OnContactSelected
            RemoveHandler RSApp.OnSetStyle, AddressOf OnUIStyleSelected
            RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpen
            RemoveHandler Datasource.OnCompanyClicked, AddressOf OnOpen
            RemoveHandler Me.Shown, AddressOf CompanyBody2_Shown

            RemoveHandler MenuItem8.Click, AddressOf MenuItem8_Click

            RemoveHandler MenuItem3.Click, AddressOf MenuItem3_Click
            RemoveHandler MenuItem4.Click, AddressOf MenuItem4_Click

            RemoveHandler MenuItem6.Click, AddressOf MenuItem6_Click

            Datasource = Nothing
            Logs = Nothing
            If Not RichTextBox1 Is Nothing Then
                RichTextBox1.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs even if a removal throws, so the form always closes.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Selects the contact's row and scrolls to it; it is the handler for the contact open and
    ''' click events.
    ''' </summary>
    Private Sub OnContactSelected(ByVal Id As String)
        'highlight contact
        Dim Index As Integer

        DataGridView1.ClearSelection()
        ' Searches the filtered view, so an unknown or restricted Id returns -1 and leaves nothing
        ' selected.
        Index = BindingSource1.Find("ContactId", Id)
        If Index < 0 Then Exit Sub
        DataGridView1.Rows(Index).Selected = True

        ' Scrolls only when the row is off screen, so a visible row keeps the current scroll
        ' position.
        If Not DataGridView1.Rows(Index).Displayed Then DataGridView1.FirstDisplayedScrollingRowIndex = Index

    End Sub

    Sub ShowLogs(ByVal Id As String)

        Try
            ' Rows.Find searches ContactsTable by its primary key, and any failure is swallowed.
            Dim dr As DataRow = Datasource.ContactsTable.Rows.Find(Id)
            If dr Is Nothing Then Exit Sub

            OutlookPanelEx1.HeaderText = "Log for " & dr("DisplayName").ToString

        Catch

        End Try

    End Sub

#Region "ContextMenu"

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

    End Sub


    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

    End Sub

    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Expects comma-separated text whose first field picks the case and whose second is an id; an
    ''' input with no second field fails at arr(1) and the outer Catch ignores it.
    ''' </summary>
    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        Dim objDO As DataObject = e.Data

        Try
            If objDO.GetDataPresent(System.Windows.Forms.DataFormats.CommaSeparatedValue, False) = False Then Exit Sub

            Dim arr() As String = objDO.GetData(DataFormats.CommaSeparatedValue, False).split(",")

            Select Case arr(0)
                Case "0"
                    Dim dr As System.Data.DataRow = company.DataSource.FindContact(arr(1))
                    If dr Is Nothing Then Exit Sub
                    dr.EndEdit()

                    company.DataSource.GetContactLogs(arr(1))
                Case "9"
                    Try
                        ' Administrators only; other users' drops of this kind are ignored.
                        If Not CType(RSApp.Settings, Settings).IsAdministrator Then Exit Sub
                        Dim drC As DataRow = company.DataSource.FindCompany(arr(1))
                        ' Single quotes are doubled so names stay valid in the filter, e.g. O'Neil
                        ' becomes 'O''Neil'.
                        Dim sFilter As String = String.Format("Company = '{0}' OR CompanyId = '{1}'", drC("CompanyName").ToString.Replace("'", "''"), arr(1).Replace("'", "''"))

                        Dim dsC As New DataSet
                        dsC.Tables.Add(RRdata.DataServer.SelectFromTable("Contacts", sFilter))
                        ' AcceptChanges marks the fetched rows unchanged, so after the merge they
                        ' don't count as local edits.
                        dsC.AcceptChanges()

                        company.dsData.Merge(dsC.Tables(0))

                        ' Reuses drC as the loop variable and asks for logs for each fetched
                        ' contact by its first column.
                        For Each drC In dsC.Tables("Contacts").Rows
                            company.DataSource.GetContactLogs(CStr(drC(0)))
                        Next

                    Catch ex As System.Net.Sockets.SocketException
                        MessageBox.Show("Data service unavailable")
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString)
                    End Try
            End Select

        Catch
        End Try

    End Sub

    Private Sub MenuItem8_Click(sender As Object, e As EventArgs) Handles MenuItem8.Click

        Try
            Dim iIndex As Integer
            iIndex = iCurrentClient

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Loads the first selected contact's attachments and logs, then hands it to the data source;
    ''' KeyUp also calls this handler.
    ''' </summary>
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim Index As Integer = DataGridView1.SelectedRows(0).Index
            ' The grid row index is used as the BindingSource position because both show the same
            ' filtered view; field 0 of that row is taken as the contact id.
            Dim sContactId As String = BindingSource1(Index)(0).ToString

            Datasource.GetAttachments(String.Format("AttachmentType = 42 AND Id = '{0}'", sContactId.Replace("'", "''")))
            Datasource.GetLogs(sContactId)
            Datasource.ContactClicked(sContactId)

            ' Records the contact shown last.
            sContact = sContactId

            OutlookPanelEx1.HeaderText = "Log for " & BindingSource1(Index)("DisplayName").ToString
            ' Gives focus back to the grid after the data calls.
            DataGridView1.Select()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            Dim Index As Integer = DataGridView1.SelectedRows(0).Index
            ' Passes the row's DisplayName, ContactId and Descriptor to open a Contact2 form; a
            ' socket failure gets a message and every other error is ignored.
            RRdata.DisplayForms.ShowForm(GetType(Contact2), CStr(BindingSource1(Index)("DisplayName")), BindingSource1(Index)("ContactId"), BindingSource1(Index)("Descriptor"))
        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch

        End Try
    End Sub
    Private Sub DataGridView1_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyUp
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' Runs the click logic after each key release, so moving the selection with the keyboard
        ' loads the new row's logs; passing Nothing is fine because the click handler never reads
        ' e.
        DataGridView1_Click(Me, Nothing)
    End Sub

    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter
        ' The grid takes focus as soon as the mouse enters it.
        DataGridView1.Select()
    End Sub
#End Region

End Class
