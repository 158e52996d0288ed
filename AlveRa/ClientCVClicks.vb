' A form with two read-only grids: the upper grid lists CV-sent attachment rows that
' ClientClickController loads, and the lower grid shows viewing statistics for the row the user
' clicks. Load binds the lower grid to the controller's Results table, subscribes to DataReady,
' then calls GetData, which binds the upper grid from its event handler. Clicking an upper row
' sends that row's Ref to ShowClientClicks, which refills Results in place, so the lower grid
' updates through BindingSource2. Clicking a lower row opens that client's contact record.
Imports DevExpress.XtraBars

Public Class ClientCVClicks

   Private DataSource As BusinessComponent
   Private dsData As DataSet
   Private ClickController As ClientClickController

   Private Sub ClientCVClicks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      DataSource = RSObjectModel.Application.ActiveDocument.DataObject
      dsData = DataSource.GetDataSet()
      ' The controller builds its empty Results table in its constructor, so SetResults can bind
      ' it and reach its named columns before any data arrives.
      ClickController = New ClientClickController

      SetResults()

      ' The handler must be attached before GetData, because GetData raises DataReady
      ' synchronously and an event raised before subscription would leave the upper grid unbound.
      AddHandler ClickController.DataReady, AddressOf OnCVDataReady
      ClickController.GetData()

   End Sub

   Private Sub SetResults()

      BindingSource2.DataSource = ClickController.Results
      DataGridView2.DataSource = BindingSource2
      With DataGridView2
         .AllowDrop = False
         .BackgroundColor = Color.FromArgb(237, 237, 237)
         .ReadOnly = True
         .EnableHeadersVisualStyles = False
         .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
         .RowHeadersVisible = True
         .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
         .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
         .SelectionMode = DataGridViewSelectionMode.FullRowSelect
         .BackgroundColor = Color.WhiteSmoke
         .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
         .AllowUserToAddRows = False
         .AllowUserToDeleteRows = False
         .GridColor = Color.FromArgb(208, 194, 159)
         .MultiSelect = False
         .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

         ' A date shown this way has no year, for example 05 Mar, because the lower grid only
         ' needs day and month.
         Dim newStyle As New DataGridViewCellStyle
         newStyle.Format = "dd MMM"

         With DataGridView2
            ' ClientId stays in the bound table even though it is hidden, because the row click
            ' reads it to open the contact.
            .Columns("ClientId").Visible = False
            .Columns("FirstView").DefaultCellStyle = newStyle
            .Columns("LastView").DefaultCellStyle = newStyle
         End With

      End With

   End Sub

   ''' <summary>
   ''' Runs inside GetData's Try block, so any error thrown while binding or styling this grid is
   ''' caught and shown by GetData.
   ''' </summary>
   Private Sub OnCVDataReady()

      BindingSource1.DataSource = ClickController.CVSentData
      DataGridView1.DataSource = BindingSource1
      With DataGridView1
         .AllowDrop = False
         .BackgroundColor = Color.FromArgb(237, 237, 237)
         .ReadOnly = True
         .EnableHeadersVisualStyles = False
         .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
         .RowHeadersVisible = True
         .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
         .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
         .SelectionMode = DataGridViewSelectionMode.FullRowSelect
         .BackgroundColor = Color.WhiteSmoke
         .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
         .AllowUserToAddRows = False
         .AllowUserToDeleteRows = False
         .GridColor = Color.FromArgb(208, 194, 159)
         .MultiSelect = False
         .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

         Dim newStyle As New DataGridViewCellStyle
         newStyle.Format = "dd MMM yyyy"

         With DataGridView1
            ' These column names come from the controller's SQL SELECT. Ref is hidden but still
            ' read on click, because it holds the shared CV url.
            .Columns("Folder").Visible = False
            .Columns("Ref").Visible = False
            .Columns("DisplayName").HeaderText = "Candidate"
            .Columns("Text").HeaderText = "Consultant"
            .Columns("DateAttached").HeaderText = "Date CV Sent"
            .Columns("DateAttached").DefaultCellStyle = newStyle
            ' Clearing the selection stops the first row from counting as already selected, so the
            ' first click picks a row deliberately.
            .ClearSelection()
         End With


      End With

   End Sub

   Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
      If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
      ' The selected grid row's index picks the matching BindingSource1 item, and its Ref value is
      ' passed on to build the statistics url.
      ClickController.ShowClientClicks(Me.BindingSource1.Item(DataGridView1.SelectedRows(0).Index)("Ref").ToString)

   End Sub

   Private Sub DataGridView2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView2.Click
      If DataGridView2.SelectedRows.Count = 0 Then Exit Sub
      ' Index 0 is the ClientId column, because CreateTable adds that column first.
      Dim clientId As String = Me.BindingSource2.Item(DataGridView2.SelectedRows(0).Index)(0)
      ' An id with no matching contact is ignored, so no logs are loaded and nothing opens.
      If DataSource.FindContact(clientId) Is Nothing Then Exit Sub
      DataSource.GetContactLogs(clientId)
      DataSource.OpenContact(clientId)
      DataGridView2.Focus()

   End Sub

End Class
