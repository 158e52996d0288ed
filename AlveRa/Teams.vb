''' <summary>
''' Lets the user maintain the teams held in the shared custom tables: a grid lists the teams, text
''' boxes edit the description and manager, one list box shows the current team's members and
''' another shows its sectors. Loading fills a user view used both for autocomplete and for
''' reassigning members. It also loads the Settings rows with id 108 into a separate data set, where
''' each row links a team id to a sector id. Every change of grid position refills both lists from
''' these two sources through BindingSource1_PositionChanged. The save button checks each manager
''' against the users, stores the changed settings and asks Settings to rebuild team sectors, while
''' the cancel button drops the pending edit and closes.
''' </summary>
Public Class Teams
  ''' <summary>
  ''' Shared user view whose RowFilter is left in place by each method, so every method after
  ''' loading sets its own filter before reading rows.
  ''' </summary>
  Dim dvUsers As DataView
  ''' <summary>
  ''' Holds only the Settings rows loaded by GetTeamSectors; sector links are added and deleted here
  ''' and are saved only by Button2.
  ''' </summary>
  Dim dsSettings As DataSet

  Private Sub Teams_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Try
      dvUsers = RRdata.menuSource.Users()
      ' AutoComplete of User Name
      Dim autoName As New AutoCompleteStringCollection()
      ' One collection of every user name serves both the manager box and the add-member box.
      For Each r As DataRowView In dvUsers
        autoName.Add(r("Username"))
      Next
      With TextBox3
        .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        .AutoCompleteSource = AutoCompleteSource.CustomSource
        .AutoCompleteCustomSource = autoName
      End With
      With TextBox4
        .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        .AutoCompleteSource = AutoCompleteSource.CustomSource
        .AutoCompleteCustomSource = autoName
      End With

      'Setup data
      BindingSource1.DataMember = "Teams" ' before the source, as Mono lists the DataSet itself in between
      BindingSource1.DataSource = CType(RSObjectModel.Application.CustomTables, DataSet)
      BindingSource1.Sort = "TeamName ASC"

      'Formatting the DataGridView  
      With DataGridView1
        .ReadOnly = False
        .RowHeadersVisible = False
        .ColumnHeadersVisible = False
        .AllowUserToAddRows = False
        .AllowUserToDeleteRows = True
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        .MultiSelect = False
        .GridColor = SystemColors.Window
        .DataSource = BindingSource1
        .AutoGenerateColumns = False
        ' Description and manager are edited through the bound text boxes, so the grid keeps only
        ' the remaining columns visible.
        .Columns("TeamId").Visible = False
        .Columns("Description").Visible = False
        .Columns("TeamManager").Visible = False
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        .Show()
      End With
      ' LastUpdate may not exist in the table, and indexing a missing column would throw, so it is
      ' hidden only when present.
      If DataGridView1.Columns.Contains("LastUpdate") Then
        DataGridView1.Columns("LastUpdate").Visible = False
      End If
      ' Mono's grid fills its width again only on a layout, not when columns are hidden.
      DataGridView1.PerformLayout()

      'Setup Bindings
      Bindings()
      ' This first call fills the member list, but BindingSource2 gets its data only in
      ' GetTeamSectors below, which is why the handler is called again after it.
      If BindingSource1.Count > 0 Then
        DataGridView1.Rows(0).Selected = True
        BindingSource1_PositionChanged(Me, Nothing)
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
      End If

      GetTeamSectors()
      ' Attached by hand at the end of loading rather than with Handles, so no value change raised
      ' earlier reaches the duplicate check and the TeamCode write.
      AddHandler ComboBox1.SelectedValueChanged, New EventHandler(AddressOf ComboBox1_SelectedValueChanged)

      ' Positions the index back on first row
      If BindingSource1.Count > 0 Then
        BindingSource1.Position = 0
        BindingSource1_PositionChanged(Me, Nothing)
      End If
      TextBox1.Focus()
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' GetSubDataSet supplies the data set object, but its tables are cleared and replaced by the
  ''' query result; AcceptChanges marks the loaded rows unchanged, so HasChanges in Button2 reports
  ''' only additions and deletions made on this form.
  ''' </summary>
  Private Sub GetTeamSectors()
    Dim alTables As New ArrayList
    alTables.Add("Sectors")
    dsSettings = RSObjectModel.Application.DataService.DataProperties.GetSubDataSet(alTables)
    Dim dtSettings As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery("Select * From Settings Where Id=108")
    dtSettings.TableName = "Settings"
    dsSettings.Tables.Clear()
    dsSettings.Tables.Add(dtSettings)
    dsSettings.AcceptChanges()
    BindingSource2.DataSource = dsSettings
    BindingSource2.DataMember = "Settings"
  End Sub

  ''' <summary>
  ''' ComboBox1 is enabled only when the Teams table has a TeamCode column, the column that
  ''' ComboBox1_SelectedValueChanged writes.
  ''' </summary>
  Private Sub Bindings()
    '  Setup bindings
    TextBox2.DataBindings.Add("Text", BindingSource1, "Description")
    TextBox3.DataBindings.Add("Text", BindingSource1, "TeamManager")
    If CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Teams").Columns.Contains("TeamCode") Then
      ComboBox1.Enabled = True
    Else
      ComboBox1.Enabled = False
    End If
  End Sub

  Private Sub TextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyUp
    If e.KeyCode = Keys.Enter Then
      NewTeamName()
    End If
  End Sub

  Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    Try
      Dim intCount As Integer = 0  'Used to identify row if error message needs to be shown in Team Manager or User is not Found 
      Dim drvCustomTableRow As DataRowView
      ' Commits the text-box edits of the current row so that the loop reads the manager name just
      ' typed.
      BindingSource1.EndEdit()
      For Each drvCustomTableRow In BindingSource1
        If drvCustomTableRow.Item("TeamManager").ToString.Trim <> "" Then
          ' Apostrophes are doubled so the name stays a valid filter literal; for example, O'Neil
          ' becomes 'O''Neil'.
          dvUsers.RowFilter = String.Format("UserName = '{0}'", drvCustomTableRow.Item("TeamManager").ToString.Trim.Replace("'", "''"))
          If dvUsers.Count = 0 Then
            MessageBox.Show("Team Manager in " + drvCustomTableRow("TeamName") + " is not a valid user name")
            ' Moves the grid to the offending row and leaves before anything is saved; Exit Sub
            ' also skips Me.Close, so the form stays open.
            BindingSource1.Position = intCount
            Exit Sub
          End If
          ' Makes the manager a member of the team by writing the team id from column 0 into the
          ' user's TeamId, which takes the user out of any earlier team.
          If dvUsers.Item(0)("TeamId").ToString <> BindingSource1.Item(intCount)(0) Then
            ' If team id is different from the current selected row, assign the selected team id
            dvUsers.Item(0)("TeamId") = BindingSource1.Item(intCount)(0)
            dvUsers.Item(0).EndEdit()
          End If
        End If
        intCount += 1
      Next


      BindingSource1.EndEdit()
      ' Only the settings data set is passed to SaveData here; team and user row changes stay in
      ' their own tables.
      If dsSettings.HasChanges Then RSObjectModel.Application.DataService.Datasave.SaveData(dsSettings)
      dsSettings.Dispose()
      CType(RSObjectModel.Application.Settings, Settings).SetTeamSectors()
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
    ' Runs after a caught exception too, since it follows the Try block; only the invalid-manager
    ' exit keeps the form open.
    Me.Close()
  End Sub

  Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
    ' Discards only the pending edit of the current row; TeamId changes already made to users
    ' stay, and added sector rows are not saved because only Button2 saves dsSettings.
    BindingSource1.CancelEdit()
    Me.Close()
  End Sub

  ''' <summary>
  ''' Ignores empty, unknown and already listed names; otherwise it lists the user and sets their
  ''' TeamId to the current team, which moves them out of any other team.
  ''' </summary>
  Private Sub AddUserToTeam(user As String)
    Try
      If user = "" Then Exit Sub
      dvUsers.RowFilter = String.Format("UserName = '{0}'", user.Replace("'", "''"))
      If dvUsers.Count = 0 Then Exit Sub
      If ListBox1.Items.Contains(user) Then Exit Sub
      ListBox1.Items.Add(user)
      dvUsers(0)("TeamId") = BindingSource1.Current(0)
      dvUsers(0).EndEdit()
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
    AddUserToTeam(TextBox4.Text.Trim)
    TextBox4.Clear()
  End Sub

  Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    Try
      Dim strCurrentValue As String = ListBox1.SelectedItem
      ListBox1.Items.Remove(ListBox1.SelectedItem)
      ' The user's TeamId is cleared rather than the user removed; if the same name is in the
      ' manager box, it is cleared as well, comparing without case.
      dvUsers.RowFilter = String.Format("Username = '{0}'", Replace(strCurrentValue, "'", "''"))
      If dvUsers.Count = 0 Then Exit Sub
      dvUsers(0)("TeamId") = DBNull.Value
      dvUsers(0).EndEdit()
      If TextBox3.Text.ToLower = strCurrentValue.ToLower Then TextBox3.Clear()
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Private Sub BindingSource1_PositionChanged(sender As Object, e As EventArgs) Handles BindingSource1.PositionChanged
    Dim drvUser As DataRowView
    '  Get user for Team
    ListBox1.Items.Clear()
    If BindingSource1.Position < 0 Then ' Mono raises this at position -1 while binding a list that has rows, where Current throws
      ListBox2.Items.Clear()
      Exit Sub
    End If
    ' Members are the users whose TeamId equals the current team's id in column 0.
    dvUsers.RowFilter = String.Format("TeamId = '{0}'", BindingSource1.Current(0))
    For Each drvUser In dvUsers
      ListBox1.Items.Add(drvUser.Item("Username").ToString)
    Next
    ' Get Team Sectors
    Dim drRow As DataRow
    ListBox2.Items.Clear()
    ' StrValue1 holds the team id and StrValue2 the sector id; each sector id is looked up with
    ' Find, which needs a primary key on dtSectors, and ids with no sector row are skipped.
    BindingSource2.Filter = String.Format("StrValue1='{0}'", BindingSource1.Current(0).ToString)
    If BindingSource2.Count <> 0 Then
      For Each drvUser In BindingSource2
        drRow = RRdata.dtSectors.Rows.Find(drvUser.Item("StrValue2").ToString)
        If Not drRow Is Nothing Then
          ListBox2.Items.Add(drRow.Item("Sector").ToString)
        End If
      Next
    End If

  End Sub

  ''' <summary>
  ''' Deleted rows stay visible to a view filtered on the Deleted row state, so each deleted team's
  ''' id is read from there and its members are cleared; every removal of grid rows walks all
  ''' deleted rows still in the table.
  ''' </summary>
  Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
    'removes the teamID from users when row is deleted
    Try
      Dim dvDeletedTeams As New DataView(CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Teams"))
      Dim drvDeleted As DataRowView
      dvDeletedTeams.RowStateFilter = DataViewRowState.Deleted
      For Each drvDeleted In dvDeletedTeams
        dvUsers.RowFilter = String.Format("TeamId = '{0}'", drvDeleted(0))
        For Each drvUsers As DataRowView In dvUsers
          drvUsers.Item("TeamId") = DBNull.Value
        Next
      Next
      dvDeletedTeams.Dispose()
      ' With no teams left, the edit boxes are disabled because nothing is current to bind them
      ' to.
      If DataGridView1.Rows.Count = 0 Then
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
      End If
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
    NewTeamName()
  End Sub

  Private Sub NewTeamName()
    Try
      ' Names are compared exactly and with case against the grid rows, so "Sales" and "sales" are
      ' both accepted.
      If TextBox1.Text.Trim = "" Then Exit Sub
      Dim dgvRow As DataGridViewRow
      For Each dgvRow In DataGridView1.Rows
        If dgvRow.Cells("TeamName").Value.ToString = TextBox1.Text.Trim Then
          MessageBox.Show("This entry is already present")
          Exit Sub
        End If
      Next
      Dim CustomTablesRow As DataRowView = CType(BindingSource1.AddNew, DataRowView)
      ' Column 0 gets a new key from the factory and column 1 the trimmed name; the manager starts
      ' as an empty string rather than null.
      CustomTablesRow(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
      CustomTablesRow(1) = TextBox1.Text.Trim
      CustomTablesRow.Item("TeamManager") = ""
      CustomTablesRow.EndEdit()
      ' Mono's grid takes a row at AddNew and another at EndEdit, and the position stays where it
      ' was; the grid is filled again and the new team made current.
      BindingSource1.ResetBindings(False)
      ' Sorting by TeamName can place the new row anywhere, so it is located by its key; for
      ' example, adding "Alpha" to Beta and Gamma puts it at position 0.
      BindingSource1.Position = BindingSource1.Find("TeamId", CustomTablesRow(0))

      TextBox2.Enabled = True
      TextBox3.Enabled = True
      TextBox4.Enabled = True
      TextBox1.Clear()
      TextBox2.Focus()
      ListBox1.Items.Clear()
      If ComboBox1.Enabled = True Then ComboBox1.Text = ""
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Private Sub ComboBox1_SelectedValueChanged(sender As Object, e As EventArgs)
    Dim customTablesRow As DataRowView
    For Each customTablesRow In BindingSource1
      ' A code already held by any team, the current one included, is rejected and the box is
      ' emptied; otherwise the code is written to the current team and committed.
      If customTablesRow.Item("TeamCode").ToString.Equals(ComboBox1.Text) Then
        MessageBox.Show("This Team Code is already in use - please select again")
        ComboBox1.Text = ""
        Return
      End If
    Next
    BindingSource1.Current("TeamCode") = ComboBox1.Text
    BindingSource1.EndEdit()
    ComboBox1.Text = ""
  End Sub

  Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
    Dim drSector As DataRow
    If BindingSource1.Current Is Nothing Then Exit Sub
    Dim Sector As New SelectSector(False)
    If Sector.ShowDialog() = DialogResult.OK Then
      If Not ListBox2.Items.Contains(Sector.SelectedSector) Then
        ' Column 1 gets the settings id 108 that the load query filters on, and StrValue1 and
        ' StrValue2 carry the team and sector ids that the position handler reads back.
        drSector = dsSettings.Tables(0).NewRow
        drSector(0) = RSObjectModel.Application.Factory.GetStringKey
        drSector(1) = 108
        drSector(2) = "XXX"
        drSector.Item("StrValue1") = BindingSource1.Current(0)
        drSector.Item("StrValue2") = Sector.SelectedSectorId
        drSector.Item("UserId") = RRdata.userId
        dsSettings.Tables(0).Rows.Add(drSector)
        ListBox2.Items.Add(Sector.SelectedSector)
      End If
    End If
    Sector.Dispose()
  End Sub

  Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
    ' The list shows sector names, so the selected name is mapped back to its id through dtSectors
    ' before the link row is searched.
    Dim drSector As DataRow() = RRdata.dtSectors.Select(String.Format("Sector='{0}'", Replace(CStr(ListBox2.SelectedItem), "'", "''")))
    If drSector.Length = 0 Then Exit Sub
    If BindingSource1.Current Is Nothing Then Exit Sub
    drSector = dsSettings.Tables(0).Select(String.Format("StrValue1='{0}' AND StrValue2='{1}'", BindingSource1.Current(0).ToString.Replace("'", "''"), drSector(0)(0).ToString.Replace("'", "''")))
    If drSector.Length = 0 Then Exit Sub
    ' Delete marks a loaded row as deleted so that HasChanges reports it, while a row added in
    ' this session is removed outright.
    drSector(0).Delete()
    ListBox2.Items.Remove(ListBox2.SelectedItem)
  End Sub
End Class
