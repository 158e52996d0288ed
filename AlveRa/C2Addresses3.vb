''' <summary>
''' Shows the addresses of one contact or company, held in the active document's DataSet, in a grid
''' filtered by ContactId. The constructor used sets whether the panel follows both contact and
''' company open or click events or only company ones. OnOpenData binds the grid once and afterwards
''' only moves the filter and the remembered id. Toolbar buttons add, edit and delete rows through
''' ContactAddress dialogs. Rows can be dragged out as "11,key" CSV text, and a dropped contact or
''' address is copied in as the new Main address. CloseDown detaches the event handlers and disposes
''' the controls.
''' </summary>
Public Class C2Addresses3
    Private alGrid As New ArrayList
    ''' <summary>
    ''' Id of the contact or company being shown; it drives the filter, the owner of new rows and
    ''' the drop rules.
    ''' </summary>
    Private sContactId As String = ""
    Private Colour As String
    ''' <summary>
    ''' Makes the grid binding and column layout happen only on the first OnOpenData call.
    ''' </summary>
    Private bAlreadySetup As Boolean = False
    ''' <summary>
    ''' Either "contact" or "company"; it is written to the Contact column of added rows and decides
    ''' whether button 5 is shown.
    ''' </summary>
    Private parentType As String
    Private Datasource As AlveRa.BusinessComponent
    Dim dsData As DataSet
    Private dragsize As Size
    ''' <summary>
    ''' Area around the last left mouse-down; a drag starts only once the pointer leaves it.
    ''' </summary>
    Private DragRectangle As Rectangle
    ''' <summary>
    ''' Row index captured at mouse-down and read by MouseMove to find the dragged row's key.
    ''' </summary>
    Private gridRow As Integer

    ''' <summary>
    ''' Contact mode: reacts to all four open and click events, so it follows both contacts and
    ''' companies.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
        Datasource.EditStart(Me)

        Datasource.RegisterForClose(Me)
        parentType = "contact"
        AddHandler Datasource.OnOpenContact, AddressOf OnOpenData
        AddHandler Datasource.OnOpenCompany, AddressOf OnOpenData
        AddHandler Datasource.OnContactClicked, AddressOf OnOpenData
        AddHandler Datasource.OnCompanyClicked, AddressOf OnOpenData

    End Sub

    ''' <summary>
    ''' Company mode: the argument only picks this overload, and only company events are followed.
    ''' </summary>
    Public Sub New(ByVal sender As Object)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
        Datasource.EditStart(Me)
        Datasource.RegisterForClose(Me)
        parentType = "company"
        AddHandler Datasource.OnOpenCompany, AddressOf OnOpenData
        AddHandler Datasource.OnCompanyClicked, AddressOf OnOpenData
    End Sub

    Private Sub OnOpenData(ByVal Id As String)
        Try
            ' If SetGrid throws, the flag stays False and the whole setup is tried again on the
            ' next open.
            If Not bAlreadySetup Then
                dragsize = SystemInformation.DragSize
                BindingSource1.DataSource = dsData
                BindingSource1.DataMember = "Addresses"
                ' Mono's grid makes all its columns again when its window is made, so the window
                ' is made first.
                Dim gridWindow As IntPtr = DataGridView1.Handle
                DataGridView1.DataSource = BindingSource1
                SetGrid()
                bAlreadySetup = True
            End If
            sContactId = Id
            ' Only the filter changes per open; for Id "C12" the view shows rows where ContactId =
            ' 'C12'.
            BindingSource1.Filter = String.Format("ContactId = '{0}'", Id)
        Catch ex As Exception
            MessageBox.Show("C2Addresses/OnOpenData " + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removing a handler that was never added does nothing in VB, so the same list works for both
    ''' modes.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenData
        RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpenData
        RemoveHandler Datasource.OnContactClicked, AddressOf OnOpenData
        RemoveHandler Datasource.OnCompanyClicked, AddressOf OnOpenData

        RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
        RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
        RemoveHandler ToolStripButton3.Click, AddressOf ToolStripButton3_Click
        ToolStrip1.Dispose()
        DataGridView1.Dispose()
        Datasource = Nothing
        BindingSource1.Dispose()
        Me.Close()
    End Sub

    Public Sub EndEdit()
        ' The grid's pending cell edit is pushed first, so BindingSource1.EndEdit then commits it
        ' to the DataRow.
        DataGridView1.EndEdit()
        BindingSource1.EndEdit()
    End Sub

    ''' <summary>
    ''' Needs the bound columns to exist; a missing column name throws, which OnOpenData reports.
    ''' </summary>
    Private Sub SetGrid()
        DataGridView1.Columns.Item("Department").DisplayIndex = 0
        If RSObjectModel.Application.Settings.IsSolsano Then
            ' Only the header text changes; the data column is still Department.
            DataGridView1.Columns("Department").HeaderText = "Back Office Ref"
        End If
        DataGridView1.Columns.Item("Address1").DisplayIndex = 1
        DataGridView1.Columns.Item("Address2").DisplayIndex = 2
        DataGridView1.Columns.Item("Address3").DisplayIndex = 3
        DataGridView1.Columns.Item("City").DisplayIndex = 4
        DataGridView1.Columns.Item("County").DisplayIndex = 5
        DataGridView1.Columns.Item("Postcode").DisplayIndex = 6
        DataGridView1.Columns("Company").Visible = False
        DataGridView1.Columns("Country").Visible = False
        DataGridView1.Columns("Email").Visible = True
        DataGridView1.Columns.Item("AddressId").Visible = False
        DataGridView1.Columns.Item("ContactId").Visible = False
        DataGridView1.Columns("LastName").Visible = False
        DataGridView1.Columns("ContactId").Visible = False
        DataGridView1.Columns("Contact").Visible = False
        DataGridView1.Columns("Company").Visible = False
        DataGridView1.Columns("JobTitle").Visible = False
        DataGridView1.Columns("AgreedToEmail").Visible = False
        DataGridView1.Columns("Lastupdate").Visible = False
    End Sub
    ''' <summary>
    ''' Records where a possible drag began; right clicks, an empty view and a negative row index
    ''' leave the previous rectangle unchanged.
    ''' </summary>
    Private Sub DataGridview1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Exit Sub
            End If
            If BindingSource1.Count = 0 Then
                Exit Sub
            End If
            gridRow = DataGridView1.CurrentRow.Index
            If gridRow < 0 Then
                Exit Sub
            End If
            ' The rectangle is centred on the click: with a 4x4 drag size and a click at (100,50),
            ' it spans (98,48) to (102,52).
            DragRectangle = New Rectangle(New Point(e.X - (dragsize.Width / 2), e.Y - (dragsize.Height / 2)), dragsize)
        Catch
        End Try

    End Sub
    Private Sub DataGridview1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        ' Any data is accepted on entry; DragDrop then ignores everything that is not CSV with a
        ' known tag.
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' The first CSV field says what was dropped: "0" means a contact id, "11" means an address
    ''' key. Both cases copy the source address into a new row, which becomes this owner's only Main
    ''' address.
    ''' </summary>
    Private Sub DataGridview1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        Dim Obj As DataObject = e.Data
        Try
            If Obj.GetDataPresent(DataFormats.CommaSeparatedValue, False) = True Then
                Dim dragData() As String
                Dim thisAddressRow As DataRow
                Dim thisMainRow As DataRow
                Dim thisNewRow As DataRow
                ' For example "11,A7" splits into {"11", "A7"}; the tag is dragData(0) and the key
                ' is dragData(1).
                dragData = Obj.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                Select Case dragData(0)
                    Case "0"
                        'the rule here is let's check for a Main address if one doesn't exist.
                        'Dragging a contact to can have three use cases
                        'The first is if the main address is dragged from the company panel back to the host contact panel
                        'The second is if a different contact is dragged onto the main address of another contact
                        'The third is if the main address is dragged to a panel where the main address does not exist
                        'Thus, we will search to see if a Main address exists, with contactidid = sContactId
                        'all other addresses remain with an empty department value.
                        'if the dragged address is not the Main address it should not be able to be made the main address for the copied address
                        'simply because, if they wanted the Main address, they would not drag from a different address
                        'Rule 1
                        If dragData(1) = sContactId Then Exit Sub 'we don't want to copy the Main address to  a different Address of the same Contact
                        ' The contact's own row supplies the address fields copied below.
                        thisAddressRow = Datasource.FindContact(dragData(1))
                        If thisAddressRow Is Nothing Then Exit Sub
                    Case "11"
                        thisAddressRow = dsData.Tables("Addresses").Rows.Find(dragData(1))
                        If thisAddressRow Is Nothing Then Exit Sub
                        ' An address that already belongs to this owner is ignored, so dragging
                        ' within the same grid changes nothing.
                        If thisAddressRow("ContactId") = sContactId Then Exit Sub
                    Case Else
                        Exit Sub
                End Select
                Dim arr() As DataRow
                ' Every current Main row of this owner is cleared, leaving the row added below as
                ' the only Main.
                arr = dsData.Tables("Addresses").Select(String.Format("ContactId = '{0}' AND Department = 'Main'", sContactId))
                For Each thisMainRow In arr
                    If thisMainRow("Department").ToString = "Main" Then
                        thisMainRow("Department") = ""
                    End If
                Next

                ' JobTitle and TelNo are blanked and Email is not copied. ToString turns DBNull
                ' fields into empty strings.
                thisNewRow = Datasource.GetNewAddress
                thisNewRow("ContactId") = sContactId
                'Rule 2
                thisNewRow("Department") = "Main"
                thisNewRow("JobTitle") = ""
                thisNewRow("TelNo") = ""
                thisNewRow("Address1") = thisAddressRow("Address1").ToString
                thisNewRow("Address2") = thisAddressRow("Address2").ToString
                thisNewRow("Address3") = thisAddressRow("Address3").ToString
                thisNewRow("City") = thisAddressRow("City").ToString
                thisNewRow("County") = thisAddressRow("County").ToString
                thisNewRow("PostCode") = thisAddressRow("PostCode").ToString
                thisNewRow("Country") = thisAddressRow("Country").ToString
                thisNewRow.EndEdit()
            End If
        Catch eX As System.Net.Sockets.SocketException
            ' Other exceptions are dropped silently, so a failed drop leaves no message.
            MessageBox.Show("Data Service not available")
        Catch
        End Try
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' The row is committed before the dialog opens, so ContactAddress can find it by its
            ' key in Item(0).
            Dim newRow As DataRow = Datasource.GetNewAddress
            ' The column at index 1 is set by position, not by name.
            newRow.Item(1) = sContactId
            newRow.Item("Contact") = parentType
            newRow.EndEdit()
            Dim f As New ContactAddress(newRow.Item(0), "Addr", Datasource)
            If f.ShowDialog(Me) = DialogResult.Cancel Then
                ' Cancelling removes the placeholder row, so no empty address is left behind.
                newRow.Delete()
            End If
            f.Dispose()
        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Try
            Dim index As Integer
            index = DataGridView1.CurrentRow.Index
            ' Guards against a stale current row that lies outside the filtered view.
            If index < 0 Or index > BindingSource1.Count - 1 Then Exit Sub
            Dim f As New ContactAddress(BindingSource1.Item(index).Item(0), "Addr", Datasource)
            ' The result is not checked; any changes are made by the dialog through Datasource.
            f.ShowDialog()
            f.Dispose()
        Catch
        End Try
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Try
            If BindingSource1.Count = 0 Then Exit Sub
            ' Marks the current row deleted in the DataSet; an empty view or a missing current row
            ' just ends in the silent catch.
            BindingSource1.Item(DataGridView1.CurrentRow.Index).Delete()
            BindingSource1.EndEdit()
        Catch
        End Try
    End Sub

    Private Sub DataGridView1_MouseMove(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseMove
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            ' Comparing with Nothing means the empty Rectangle, so nothing is dragged before a
            ' qualifying mouse-down.
            If DragRectangle <> Nothing And Not DragRectangle.Contains(e.X, e.Y) Then
                Try
                    ' Item(0) must be the Addresses primary key, because the drop side resolves
                    ' dragData(1) with Rows.Find.
                    Dim str As String = "11," + BindingSource1.Item(gridRow).Item(0)
                    Dim Data As New DataObject(DataFormats.CommaSeparatedValue, str)
                    ' Offered as Copy; the target's DragDrop builds a new row and the source row
                    ' is untouched.
                    DataGridView1.DoDragDrop(Data, DragDropEffects.Copy)
                Catch
                End Try
            End If
        End If
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        ' Only the first selected row's Email is copied, as plain text.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Clipboard.SetData(DataFormats.StringFormat, DataGridView1.SelectedRows(0).Cells("Email").Value.ToString)
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        ' Opens with the current owner id; on OK its back-office data overwrites the first row of
        ' the filtered view.
        Dim F2 As New BSClientData(sContactId)
        If F2.ShowDialog = DialogResult.Cancel Then
            F2.Dispose()
            Exit Sub
        End If
        If BindingSource1.Count > 0 Then
            ' Department is the column labelled Back Office Ref under IsSolsano.
            BindingSource1.Item(0).Item("Department") = F2.ClientDetails.BackOfficeRef
            BindingSource1.Item(0).Item("Email") = F2.ClientDetails.InvoiceEmailAddress
            BindingSource1.Item(0).Item("TelNo") = F2.ClientDetails.AccountsTelNo
            BindingSource1.Item(0).EndEdit()
        End If
        F2.Dispose()
    End Sub

    Private Sub C2Addresses3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only contact panels under IsSolsano show button 5 here; otherwise its visibility is left
        ' as the designer set it.
        If RSObjectModel.Application.Settings.IsSolsano And parentType.ToLower = "contact" Then
            ToolStripButton5.Visible = True
        End If
    End Sub
End Class
