' Edits the list of data-service connections and picks which add-in modules are enabled, then
' saves the result through ConfigObject. On load, BindingSource1 binds the Connections table of
' dsConfiguration to the grid and to three edit boxes, and the checked list can be filled with
' add-in DLL names. Handlers on the protocol and address boxes rewrite the channel as the user
' types. Saving copies a lone connection's values into ConfigObject, registers the checked modules
' and writes the file, while cancelling rolls connectionTable back to its state at opening.
Imports System.IO
Imports System.Xml.Serialization
Imports RSObjectModel
Public Class Configure2

    ''' <summary>
    ''' Set to True once CheckAddIns lists at least one add-in; the save button registers modules
    ''' only when it is set.
    ''' </summary>
    Private gotAddIns As Boolean = False
    Private showAddIns As Boolean
    Public Sub New(AddIns As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        showAddIns = AddIns
    End Sub

    Private Sub Configure2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Marks the table's current rows as the baseline, so the cancel button's RejectChanges
            ' returns to the state at opening.
            connectionTable.AcceptChanges()

            If showAddIns Then CheckAddIns()
            BindingSource1.DataSource = dsConfiguration
            BindingSource1.DataMember = "Connections"
            SetBindings()

            With DataGridView1
                .DefaultCellStyle.SelectionForeColor = Color.LawnGreen
                .DefaultCellStyle.SelectionBackColor = Color.DimGray
                .DataSource = BindingSource1
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .MultiSelect = False
                .Columns("Connection").HeaderText = "IP Address"
            End With
            ' Selecting the first row makes the bound boxes show it; the check avoids Rows(0) on
            ' an empty table.
            If BindingSource1.Count > 0 Then
                BindingSource1.Position = 0
                DataGridView1.Rows(0).Selected = True
            End If
            Label6.Text = ConfigObject.DataFolder

            ToolTip1.SetToolTip(Button5, "Delete RS Config file")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try



    End Sub
    Private Sub SetBindings()
        ' Each binding follows BindingSource1.Position, so changing the current row changes what
        ' the three boxes show and edit.
        TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "Connection"))
        ComboBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Protocol"))
        TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "ChannelNo"))
    End Sub

    Private Function CheckAddIns() As Boolean
        Dim afolder As String = CStr(Application.Settings.AddInsFolder)
        ' The setting may hold a format placeholder that is filled with the Windows user name; a
        ' blank or missing folder falls back to a fixed subfolder of programFolder.
        If Not String.IsNullOrEmpty(afolder) Then afolder = String.Format(afolder, Environment.UserName)
        If Not Directory.Exists(afolder) Then
            afolder = programFolder & "evroro\rsaddins2\"
        End If
        If Directory.Exists(afolder) Then
            Dim f As New DirectoryInfo(afolder)
            Dim fcol() As FileInfo = f.GetFiles

            If fcol.Length = 0 Then Return False
            Dim trow As DataRow()
            ' Settings rows with Id 82 form an allow-list: StrValue1 is an add-in name and
            ' StrValue2 a role. "manager" rows count only for managers, and "consultant" rows
            ' count for everyone. With no such rows newList stays Nothing and every DLL is listed.
            trow = Application.CustomTables.Tables("Settings").Select("Id = 82")
            Dim newList As ArrayList = Nothing
            If trow.Length > 0 Then
                newList = New ArrayList()
                For Each r As DataRow In trow
                    Select Case r!StrValue2.ToString.ToLower
                        Case "manager"
                            If Application.Settings.IsManager Then newList.Add(r!StrValue1.ToString.ToLower)
                        Case "consultant"
                            newList.Add(r!StrValue1.ToString.ToLower)
                    End Select
                Next
            End If
            Dim dacConfigured As Boolean = False
            For Each fi In fcol

                If Not fi.Name.StartsWith("Devexp") AndAlso Not fi.Name.StartsWith("Invoicing") AndAlso fi.Extension.ToLower = ".dll" Then
                    ' Takes the name up to the first dot, so "Reports.Extra.dll" is listed as
                    ' "Reports".
                    Dim lname As String = fi.Name.Substring(0, fi.Name.IndexOf("."))
                    ' Administrators see every DLL regardless of the allow-list.
                    If (newList Is Nothing) Or Application.Settings.IsAdministrator Then
                        If ConfigObject.IsAdded(lname) Then
                            dacConfigured = True
                        Else
                            dacConfigured = False
                        End If
                        CheckedListBox1.Items.Add(lname, dacConfigured)
                        gotAddIns = True
                    Else
                        If newList.Contains(lname.ToLower) Then
                            If ConfigObject.IsAdded(lname) Then
                                dacConfigured = True
                            Else
                                dacConfigured = False
                            End If
                            CheckedListBox1.Items.Add(lname, dacConfigured)
                            gotAddIns = True
                        End If
                    End If

                End If

            Next
        End If
        ' Returns False early for an empty folder, otherwise whether anything was listed; a
        ' missing folder leaves the field's current value.
        Return gotAddIns

    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim newName As String = InputBox("Enter a service name for the new connection", "Recruit Studio Connection")
        If newName <> "" Then
            ' A new row takes the entered name in column 0 and defaults to TCP on channel 19999,
            ' then is reselected by name so the edit boxes show it.
            Dim r As DataRowView = BindingSource1.AddNew()
            r(0) = newName
            r("Connection") = ""
            r("Protocol") = "TCP"
            r("ChannelNo") = "19999"
            r.EndEdit()

            BindingSource1.Position = BindingSource1.Find("Name", newName)
            DataGridView1.Rows(BindingSource1.Position).Selected = True
            TextBox2.Focus()
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If DataGridView1.SelectedRows(0).Index < 0 Then Exit Sub
        ' The grid's selected row index is used directly as the BindingSource index of the row to
        ' delete.
        BindingSource1(DataGridView1.SelectedRows(0).Index).delete

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' EndEdit pushes any pending box edits into the row before the changes are accepted.
        BindingSource1.EndEdit()
        connectionTable.AcceptChanges()
        ' ConfigObject holds a single service, so it is updated only when exactly one connection
        ' exists, taking the values from the edit boxes.
        If connectionTable.Rows.Count = 1 Then
            If TextBox2.Text.Trim.ToLower = "local host" Then
                TextBox2.Text = "localhost"
            End If
            ConfigObject.DataService = TextBox2.Text.Trim
            ConfigObject.Protocol = ComboBox1.Text
            ConfigObject.Channel = TextBox1.Text.Trim

        End If
        ' Clearing the module table first means unchecked add-ins are dropped when the checked
        ' ones are re-added below.
        dtAddIns.Clear()


        If gotAddIns Then
            If CheckedListBox1.CheckedItems.Count = 0 Then
            Else

                For Each itm As String In CheckedListBox1.CheckedItems
                    ConfigObject.AddModule(itm)

                Next

            End If
        End If
        ConfigObject.IsConfigured = True
        ConfigObject.SaveToFile()

        BindingSource1.Dispose()
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Discards adds, deletes and edits made since the load's AcceptChanges.
        connectionTable.RejectChanges()
        BindingSource1.Dispose()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        BindingSource1.Position = DataGridView1.SelectedRows(0).Index

    End Sub

    Private Sub ComboBox1_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedValueChanged
        ' Sets the default channel for each protocol; IPC also forces localhost and writes it to
        ' ConfigObject at once, before any save.
        Select Case ComboBox1.Text
            Case Is = "TCP"
                TextBox1.Text = "19999"
            Case Is = "HTTP"
                TextBox1.Text = "9875"
            Case Is = "IPC"
                TextBox1.Text = "N/A"
                TextBox2.Text = "localhost"
                ConfigObject.DataService = "localhost"
            Case Else

        End Select

    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Dim answer As String = TextBox2.Text.Trim
        If answer.ToLower = "local host" Then answer = "localhost"
        ' Leaving the address box always resets the protocol to TCP; localhost clears the channel,
        ' any other address gets 19999.
        If answer.ToLower = "localhost" Then
            ComboBox1.Text = "TCP"
            TextBox1.Text = ""
        Else
            ComboBox1.Text = "TCP"
            TextBox1.Text = "19999"
        End If

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If MessageBox.Show("Do you want to delete the RS Configuation file? Only do this if RS is not saving the config details", "Delete RS Configuration file", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        Try
            ' The config file is expected directly in DataFolder under this fixed name.
            If File.Exists(ConfigObject.DataFolder + "/RSConfiguration.xml") Then
                File.Delete(ConfigObject.DataFolder + "/RSConfiguration.xml")
            End If
        Catch ex As Exception
            MessageBox.Show("Error deleting config file")

        End Try
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim txt As String = Clipboard.GetText
        If String.IsNullOrEmpty(txt) Or Not txt.StartsWith("$") Then
            MessageBox.Show("Please copy the RS config credentials to Clipboard")
            Exit Sub
        End If
        Dim Credentials() As String = txt.Substring(1).Split(",")
        If Credentials.Length < 3 Then
            MessageBox.Show("Please copy the RS config credentials to Clipboard")
            Exit Sub
        End If
        TextBox2.Text = Credentials(0)
        ComboBox1.Text = Credentials(1)
        TextBox1.Text = Credentials(2)
    End Sub
End Class
