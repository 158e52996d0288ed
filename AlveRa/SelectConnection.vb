''' <summary>
''' Shows the shared connection table in an editable grid with a navigator, so the user can add,
''' edit or delete connections and pick one. The load handler binds the grid and navigator to the
''' table through one binding source and swaps the plain Protocol column for a drop-down. Choosing a
''' row copies its protocol, address and channel into the shared config object and closes the form.
''' Closing commits pending edits, saves the config file and disposes the binding source and the
''' table.
''' </summary>
Public Class SelectConnection
    Private hasChanges As Boolean = False
    Private Sub SelectConnection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'list all connections in connectiontable
        'select a connection and click connect to set RRconfig.connection

        BindingSource1.DataSource = RRdata.connectionTable
        BindingNavigator1.BindingSource = BindingSource1

        With DataGridView1
            .DefaultCellStyle.SelectionForeColor = Color.LawnGreen
            .DefaultCellStyle.SelectionBackColor = Color.DimGray
            .DataSource = BindingSource1
            .Columns.Remove("Protocol")
            .MultiSelect = False
            .Columns("Connection").HeaderText = "IP Address"

            'add protocol combobox
            Dim cb As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn
            cb = CreateComboBoxColumn()
            With cb
                .Items.Add("TCP")
                .Items.Add("HTTP")
                .Items.Add("IPC")
            End With
           
            With DataGridView1
                .DefaultCellStyle.Font = New Font("Segoe UI", 9.5, FontStyle.Regular, GraphicsUnit.Point, 0)
                .Columns.Add(cb)
                .Columns("ChannelNo").Width = 65
                .Columns("Connection").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Show()
            End With
            ' Rows(0) would throw on an empty table, so the first row is selected only when at
            ' least one connection exists.
            If BindingSource1.Count > 0 Then
                DataGridView1.Rows(0).Selected = True ' make sure the first row is selected
            End If
            BindingNavigator1.Focus()
        End With

    End Sub
    ''' <summary>
    ''' With Protocol removed, the grid holds Name, Connection and ChannelNo at indexes 0 to 2;
    ''' DisplayIndex 2 puts the drop-down third, between the address and the channel.
    ''' </summary>
    Private Function CreateComboBoxColumn() As DataGridViewComboBoxColumn
        Dim cb As New DataGridViewComboBoxColumn()
        cb.DataPropertyName = "Protocol"
        cb.HeaderText = ""
        cb.DropDownWidth = 70
        cb.Width = 65
        cb.MaxDropDownItems = 3
        cb.FlatStyle = FlatStyle.Flat
        With cb
            .DisplayIndex = 2
            .HeaderText = "Protocol"
            .Name = "Protocol"
        End With
        Return cb
    End Function
    ''' <summary>
    ''' Builds the Connections table with four string columns; the names must match those read by
    ''' the grid setup, the connect handler and the new-row defaults.
    ''' </summary>
    Private Sub CreateTable()
        RRdata.connectionTable = New DataTable("Connections")

        Dim STColumn As DataColumn = New DataColumn() ' Add columns to table
        STColumn.DataType = Type.GetType("System.String")
        STColumn.ColumnName = "Name"
        RRdata.connectionTable.Columns.Add(STColumn)

        STColumn = New DataColumn()
        STColumn.DataType = Type.GetType("System.String")
        STColumn.ColumnName = "Connection"
        RRdata.connectionTable.Columns.Add(STColumn)

        STColumn = New DataColumn()
        STColumn.DataType = Type.GetType("System.String")
        STColumn.ColumnName = "Protocol"
        RRdata.connectionTable.Columns.Add(STColumn)

        STColumn = New DataColumn()
        STColumn.DataType = Type.GetType("System.String")
        STColumn.ColumnName = "ChannelNo"
        RRdata.connectionTable.Columns.Add(STColumn)
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' set the connection, save selected connection, bindingsource.current does edits, adds, deletes etc...
        DataGridView1.EndEdit() ' hit cancel after double click. otherwise throws error
        ' With no rows, BindingSource1.Current has no row to read, so the handler returns before
        ' indexing it.
        If DataGridView1.RowCount = 0 Then ' no connections
            Exit Sub
        End If
        RRdata.ConfigObject.Protocol = BindingSource1.Current("Protocol").ToString
        RRdata.ConfigObject.DataService = BindingSource1.Current("Connection").ToString ' ip address
        RRdata.ConfigObject.Channel = BindingSource1.Current("ChannelNo").ToString
        Close()
    End Sub

    Private Sub SelectConnection_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is held as cancelled while edits are committed and the file is saved, then
        ' allowed to go ahead even if saving failed and the message was shown.
        e.Cancel = True
        DataGridView1.EndEdit()
        BindingSource1.EndEdit()
        Try
          
            RRdata.ConfigObject.SaveToFile() 'save connection info to the config file (reconfigure)
            BindingSource1.Dispose()
            RRdata.connectionTable.Dispose()

        Catch ex As Exception
            MessageBox.Show("Cannot create Connections file: " + RRdata.connectionsfile + "  " + ex.ToString())
        End Try
        e.Cancel = False
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        hasChanges = True
    End Sub

    ''' <summary>
    ''' The new row is added straight to the table and handed back through e.NewObject: blank name
    ''' and address, TCP, channel 19999. MoveLast then makes it the current row.
    ''' </summary>
    Private Sub BindingSource1_AddingNew(sender As Object, e As System.ComponentModel.AddingNewEventArgs) Handles BindingSource1.AddingNew
        ' sets default data for new adds
        Dim dr As DataRow = RRdata.connectionTable.NewRow
        dr(0) = ""
        dr(1) = ""
        dr("Protocol") = "TCP"
        dr("ChannelNo") = "19999"
        dr.EndEdit()
        e.NewObject = dr
        RRdata.connectionTable.Rows.Add(dr)
        BindingSource1.EndEdit()
        BindingSource1.MoveLast()
        DataGridView1.CurrentRow.Cells(0).Selected = True ' reset the grid selector
        hasChanges = True
    End Sub

    ''' <summary>
    ''' End stops the whole application at once instead of closing only this form.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        End
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        ' A double-click acts as the connect button. Nothing is passed as the event args because
        ' the handler does not read them.
        ToolStripButton1_Click(Me, Nothing)
    End Sub
End Class
