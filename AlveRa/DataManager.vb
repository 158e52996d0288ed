' Admin form for browsing, bulk-editing, exporting and saving the rows of one data table at a
' time. The user picks a table in ComboBox1 and may build a filter in TextBox1. ToolStripButton1
' then loads the matching rows from RRdata.DataServer into ds, wraps the table in dvList and binds
' it to DataGrid1. Menu handlers change rows in ds, either the grid's selected rows or the whole
' view, and nothing reaches the store until ToolStripButton4 sends ds.GetChanges to
' RRdata.DataSave.SaveData. ContextMenu2 is shared: changing the table fills it with
' filter-building column items, while ToolStripButton2 refills it with bulk-edit items, so
' whichever ran last decides what a click does.
Imports System.Text
Imports RSObjectModel

Public Class DataManager

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Rows of the loaded table, replaced on each load; every edit below changes this set until
    ''' ToolStripButton4 saves its changes.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' Set from ComboBox1.SelectedIndex. Find Key takes the key column and key kind of the loaded
    ''' table, sCurrentTable, instead.
    ''' </summary>
    Dim Index As Integer
    ''' <summary>
    ''' View over the loaded table that DataGrid1 shows; DataGrid1.IsSelected(i) is read as position
    ''' i in this view, so its filter decides which row an index reaches.
    ''' </summary>
    Dim dvList As DataView
    ''' <summary>
    ''' Empty dataset used for its table schemas: column names for the filter menu and a target for
    ''' exported rows.
    ''' </summary>
    Dim dsExtract As DataSet
    ''' <summary>
    ''' Name of the table last loaded, which can differ from ComboBox1.Text once the user picks
    ''' another table without reloading.
    ''' </summary>
    Dim sCurrentTable As String
    ''' <summary>
    ''' sTables, sKeys and sKeyType are parallel, so entry n of each belongs to the same table; for
    ''' example, Vacancies at index 3 searches Jobnumber with a prefix match. Order and count must
    ''' stay in step across all three.
    ''' </summary>
    Dim sTables() As String = {"Settings", "Contacts", "Companies", "Vacancies",
                               "DiaryTable", "LogItems2", "CandidatesList2", "Attachments",
                               "Addresses", "Contractors", "Contracts", "Placements", "Interviews", "Sites"}
    Dim sKeys() As String = {"Key", "ContactId", "CompanyId", "Jobnumber",
                             "UId", "Key", "Key", "Index",
                             "Key", "Key", "Key", "Key", "Key", "Key"}
    ''' <summary>
    ''' True makes Find Key use a LIKE prefix filter; False makes it use an equality filter with the
    ''' typed key inserted as is.
    ''' </summary>
    Dim sKeyType() As Boolean = {True, True, True, True,
                                 True, False, False, True,
                                 True, False, False, True, True, True}


    Private Sub DataManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As String

        For Each s In sTables
            Me.ComboBox1.Items.Add(s)
        Next
        ' Fetched before any table is picked, because ComboBox1_SelectedIndexChanged reads its
        ' columns.
        Me.dsExtract = RRdata.DataServer.GetEmptyDataSet

        ' Applies the current style now and subscribes to later changes; DataManager_Closing
        ' removes this handler.
        If Not String.IsNullOrEmpty(Application.UIStyle) Then Me.Style(Application.UIStyle)
        AddHandler Application.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As StringArgs)
        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then

        Else

        End If
    End Sub


    ''' <summary>
    ''' Moves CV files from a cvdatabase folder to candidatescvs for attachment rows matching the
    ''' fixed filter, then saves. A Ref containing cvdatabase in any case gets the lowercased path
    ''' with the folder swapped, so D:\CVDatabase\Smith.doc becomes d:\candidatescvs\smith.doc, but
    ''' only after MoveFile reports success. A row whose file is missing has Text set to !?!
    ''' instead.
    ''' </summary>
    Public Sub MoveAssignedCVs()
        Dim dvr As DataRowView
        Dim s As String

        Try
            ' ComboBox1 is set before TextBox1 because selecting a table can raise
            ' SelectedIndexChanged, which clears the filter box.
            ComboBox1.Text = "Attachments"
            TextBox1.Text = "AttachmentType = 2 AND Type = 0"

            ' Passing Me as sender makes a load failure rethrow into the Catch below, so nothing
            ' is processed or saved after a failed load.
            Call ToolStripButton1_Click(Me, Nothing)

            For Each dvr In dvList
                If dvr("Ref").ToString <> "" Then
                    If dvr("Ref").ToString.ToLower.IndexOf("cvdatabase") >= 0 Then
                        s = dvr("Ref").ToString.ToLower.Replace("cvdatabase", "candidatescvs")
                        If RRdata.DataFiles.FileExists(dvr("Ref")) Then
                            Dim bok As Boolean = RRdata.DataFiles.MoveFile(dvr("Ref"), s)
                            If bok Then
                                dvr("Ref") = dvr("Ref").ToString.ToLower.Replace("cvdatabase", "candidatescvs")
                                dvr.EndEdit()
                            End If
                        Else
                            dvr("Text") = "!?!"
                            dvr.EndEdit()
                        End If

                    End If
                End If
            Next

            ' Saves every change in ds, including the moved paths and the !?! marks; a failed move
            ' leaves its row unchanged.
            Call ToolStripButton4_Click(Me, Nothing)

        Catch err As Exception
            MessageBox.Show(err.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the filter text and fills ContextMenu2 with the chosen table's columns from
    ''' dsExtract, each appending its name to the filter. A name absent from dsExtract throws after
    ''' the Clear and is ignored, which leaves the menu empty.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim dc As DataColumn

        Try

            Index = Me.ComboBox1.SelectedIndex
            TextBox1.Text = ""
            Me.ContextMenu2.MenuItems.Clear()
            For Each dc In dsExtract.Tables(ComboBox1.Text).Columns
                Me.ContextMenu2.MenuItems.Add(dc.ColumnName, AddressOf onSelectionItem)
            Next

        Catch
        End Try
    End Sub

    Private Sub onSelectionItem(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Appends a space and the clicked item's text, building the filter that ToolStripButton1
        ' passes to SelectFromTable.
        TextBox1.Text += " " + sender.text
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        ' This handler only ever disables the first item; it never enables it again.
        If ComboBox1.Text <> "Attachments" Then ContextMenu1.MenuItems(0).Enabled = False
    End Sub

    ''' <summary>
    ''' Points Ref of file attachments (AttachmentType 2, 4, 12 or 16) at a PC named by the user.
    ''' The path is lowercased but the typed name is not, so c:\docs\a.doc with Srv2 becomes
    ''' \\Srv2\docs\a.doc. Rows change only in ds, so ToolStripButton4 is still needed to store
    ''' them.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim sNewPC As String
        Dim sb As System.Text.StringBuilder
        Dim dvr As DataRowView

        Try
            sNewPC = InputBox("Enter name of PC holding attached files")
            ' Cancel or empty input leaves every row untouched.
            If sNewPC = "" Then Exit Sub

            sb = New StringBuilder

            For Each dvr In dvList
                'ok let's do the files
                If Not IsDBNull(dvr("AttachmentType")) AndAlso dvr("Ref") IsNot Nothing AndAlso (dvr("AttachmentType") = 4 Or dvr("AttachmentType") = 12 Or dvr("AttachmentType") = 2 Or dvr("AttachmentType") = 16) Then
                    ' The builder is reused for each row, so it is emptied before that row's path
                    ' is loaded.
                    sb.Length = 0
                    sb.Append(dvr("Ref").ToString.ToLower)

                    ' For "\\OldPC\share\f.doc", s(0) is "oldpc", and the host part of the
                    ' lowercased path is replaced with the name entered.
                    If dvr("Ref").ToString.StartsWith("\\") Then
                        'ok we do have network locations
                        Dim s() As String = dvr("Ref").ToString.Substring(2).ToLower.Split("\")
                        ' The replacement is limited to the host's own span after the leading
                        ' backslashes, so the same text elsewhere in the path is kept.
                        sb.Replace(s(0), sNewPC, 2, s(0).Length)
                        dvr("Ref") = sb.ToString
                    ElseIf dvr("Ref").ToString.ToLower.StartsWith("c:") Then
                        sb.Replace("c:", "\\" & sNewPC)
                        sb.Replace("C:", "\\" & sNewPC)
                        dvr("Ref") = sb.ToString
                    End If
                End If
            Next

            MessageBox.Show("Attachments re-assigned to " & sNewPC)


        Catch er As Exception
            MessageBox.Show(er.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Gathers the selected rows and steps the progress bar once per row. It then builds a fresh
    ''' view over the same table and rebinds the grid, which also drops any Find Key filter.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim a As ArrayList, i As Integer
        Dim dr As DataRow

        Try
            If dvList.Count = 0 Then Exit Sub

            a = New ArrayList

            'ok let's get the rows to go
            For i = dvList.Count - 1 To 0 Step -1
                ' Row objects are collected rather than positions, scanning from last to first.
                If DataGrid1.IsSelected(i) Then
                    a.Add(dvList(i).Row)
                End If
            Next

            If a.Count = 0 Then Exit Sub

            dvList.Dispose()

            Form1.FormObj.ToolStripProgressBar1.Visible = True
            Form1.FormObj.ToolStripProgressBar1.Minimum = 0
            Form1.FormObj.ToolStripProgressBar1.Value = 0
            Form1.FormObj.ToolStripProgressBar1.Step = 1
            Form1.FormObj.ToolStripProgressBar1.Maximum = a.Count

            For Each dr In a
                Form1.FormObj.ToolStripProgressBar1.PerformStep()
            Next

            dvList = New DataView(ds.Tables(sCurrentTable))
            Me.DataGrid1.DataSource = dvList

        Catch er As Exception

        Finally
            ' Runs on every exit, including the early Exit Sub paths and the swallowed errors, so
            ' the bar is always hidden.
            Form1.FormObj.ToolStripProgressBar1.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Exports the selected rows as XML without schema. They are copied into the dsExtract table
    ''' named by ComboBox1.Text rather than sCurrentTable.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim a As ArrayList, i As Integer
        Dim dr As DataRow, dt As DataTable

        Try

            If dvList.Count = 0 Then Exit Sub

            a = New ArrayList

            'ok let's get the rows to go
            For i = dvList.Count - 1 To 0 Step -1
                If DataGrid1.IsSelected(i) Then
                    a.Add(dvList(i).Row)
                End If
            Next

            If a.Count = 0 Then Exit Sub

            Form1.FormObj.ToolStripProgressBar1.Visible = True
            Form1.FormObj.ToolStripProgressBar1.Minimum = 0
            Form1.FormObj.ToolStripProgressBar1.Value = 0
            Form1.FormObj.ToolStripProgressBar1.Step = 1
            Form1.FormObj.ToolStripProgressBar1.Maximum = a.Count

            dt = dsExtract.Tables(ComboBox1.Text)
            ' Clearing every table of dsExtract first means the file holds only this selection,
            ' even if a cancelled export left rows behind.
            dsExtract.Clear()

            For Each dr In a
                ' ImportRow copies the row into dt and leaves the source row in ds as it was.
                dt.ImportRow(dr)
                Form1.FormObj.ToolStripProgressBar1.PerformStep()
            Next

            Me.SaveFileDialog1.InitialDirectory = RRdata.sMyDocs
            Me.SaveFileDialog1.AddExtension = True
            Me.SaveFileDialog1.DefaultExt = "xml"

            If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                dsExtract.WriteXml(Me.SaveFileDialog1.FileName, XmlWriteMode.IgnoreSchema)

                MessageBox.Show("Selected data saved to " & Me.SaveFileDialog1.FileName)

                ' If the dialog is cancelled, rows stay in dsExtract until the next export clears
                ' them.
                dsExtract.Clear()
            End If

            Me.SaveFileDialog1.Dispose()

        Catch err As Exception
            MessageBox.Show(err.ToString)
        Finally
            Form1.FormObj.ToolStripProgressBar1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' For selected Contacts rows, sets Descriptor to 1, Type to Client and AgreedTerms to False.
    ''' Errors are swallowed, so rows handled before a failing one keep their edits.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim i As Integer

        Try
            If dvList.Count = 0 Then Exit Sub

            For i = 0 To dvList.Count - 1
                If DataGrid1.IsSelected(i) Then
                    dvList(i).Item("Descriptor") = 1
                    dvList(i).Item("Type") = "Client"
                    dvList(i).Item("AgreedTerms") = False
                    dvList(i).EndEdit()
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Sets the column picked from ContextMenu2 to one typed value on each selected row, converting
    ''' the text to the column's type. A failed conversion shows Error in edit and stops the loop,
    ''' leaving earlier rows changed.
    ''' </summary>
    Private Sub onColumnSelect(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = 0
        Dim o As Object
        Dim t As Type
        Dim sNew As String

        Try
            o = ds.Tables(sCurrentTable).Columns(sender.text)
            t = o.DataType

            ' Remove(0, 7) drops the System. prefix of the type name, so System.Int32 is shown as
            ' Int32.
            sNew = InputBox("Input new value for the chosen column (data type is " & t.ToString.Remove(0, 7) & ")", "Edit Data Table")
            If sNew = "" Then Exit Sub

            For i = 0 To dvList.Count - 1
                If DataGrid1.IsSelected(i) Then
                    ' Only String, Int32, Boolean and DateTime columns are set; rows with other
                    ' column types are left as they were.
                    Select Case t.ToString
                        Case "System.String"
                            dvList(i).Item(sender.text) = sNew
                        Case "System.Int32"
                            dvList(i).Item(sender.text) = CInt(sNew)
                        Case "System.Boolean"
                            ' Text other than true or false, in any case, shows the message once
                            ' per selected row and leaves that row unchanged.
                            If sNew.ToLower = "true" Or sNew.ToLower = "false" Then
                                dvList(i).Item(sender.text) = CBool(sNew)
                            Else
                                MessageBox.Show("You must enter 'true' or 'false' for this column")
                            End If
                        Case "System.DateTime"
                            dvList(i).Item(sender.text) = CDate(sNew)
                    End Select
                    dvList(i).EndEdit()
                End If
            Next

        Catch
            MessageBox.Show("Error in edit")
        End Try
    End Sub

    ''' <summary>
    ''' Selects every position in the view, so the selection-based actions then cover the whole
    ''' filtered list.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim i As Integer

        Try
            If dvList Is Nothing Then Exit Sub
            If dvList.Count = 0 Then Exit Sub

            For i = 0 To dvList.Count - 1
                DataGrid1.Select(i)
            Next
        Catch er As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Replaces nulls with empty strings in String columns and with False in Boolean columns. This
    ''' applies to every row in the view, not only selected ones; other column types keep their
    ''' nulls.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim columns As DataColumnCollection, dc As DataColumn, s As String
        Dim dr As DataRowView

        columns = ds.Tables(sCurrentTable).Columns

        If dvList.Count = 0 Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        For Each dr In dvList

            For Each dc In columns
                s = columns(dc.ColumnName).DataType.ToString
                Select Case s
                    Case "System.String"      'ok it's a string
                        If dr.Row.IsNull(dc.ColumnName) Then dr(dc.ColumnName) = ""
                    Case "System.Boolean"
                        If dr.Row.IsNull(dc.ColumnName) Then dr(dc.ColumnName) = False
                End Select
            Next

            dr.EndEdit()
        Next

        Cursor.Current = Cursors.Default
        MessageBox.Show("Null conversion complete")
    End Sub

    ''' <summary>
    ''' For selected Contacts rows, appends PrimarySkills to KeySkill after a comma and empties
    ''' PrimarySkills. Java and SQL give Java,SQL, a null KeySkill gives ,SQL, and a second run adds
    ''' a trailing comma.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim i As Integer

        If dvList.Count = 0 Then Exit Sub

        Try
            Cursor.Current = Cursors.WaitCursor

            For i = 0 To dvList.Count - 1
                If DataGrid1.IsSelected(i) Then
                    ' A null KeySkill is first set to an empty string so the append has a string
                    ' to extend.
                    If dvList(i).Row.IsNull("KeySkill") Then dvList(i)("KeySkill") = ""
                    dvList(i)("KeySkill") += "," & dvList(i)("PrimarySkills").ToString
                    dvList(i)("PrimarySkills") = ""

                    dvList(i).EndEdit()
                End If
            Next

        Catch
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub DataManager_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        ' Removes the subscription made in DataManager_Load, so later style changes no longer call
        ' into this closed form.
        RemoveHandler Application.OnSetStyle, AddressOf OnUIStyleSelected
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Loads the rows of the table named in ComboBox1 that match the filter text into a new ds and
    ''' rebuilds the view. It enables MenuItem1 for Attachments, MenuItem6 and MenuItem12 for
    ''' Contacts, and MenuItem3, 4, 8 and 10 for any table.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        Try
            If ds IsNot Nothing Then ds.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If Me.ComboBox1.Text = "" Then Exit Sub

            sCurrentTable = ComboBox1.Text
            ds = New DataSet
            ds.Merge(RRdata.DataServer.SelectFromTable(sCurrentTable, TextBox1.Text))
            If Me.dvList IsNot Nothing Then Me.dvList.Dispose()
            dvList = New DataView(ds.Tables(sCurrentTable))
            Me.DataGrid1.DataSource = dvList
            ' The caption counts every loaded row, not the rows left visible by a later view
            ' filter.
            Me.DataGrid1.CaptionText = ds.Tables(sCurrentTable).Rows.Count.ToString & " Entries"
            If ComboBox1.Text = "Attachments" Then
                Me.MenuItem1.Enabled = True
            Else
                Me.MenuItem1.Enabled = False
            End If
            If ComboBox1.Text = "Contacts" Then
                Me.MenuItem6.Enabled = True
                Me.MenuItem12.Enabled = True
            Else
                Me.MenuItem6.Enabled = False
                Me.MenuItem12.Enabled = False
            End If
            Me.MenuItem3.Enabled = True
            Me.MenuItem8.Enabled = True
            Me.MenuItem4.Enabled = True
            Me.MenuItem10.Enabled = True

        Catch er As Exception
            ' With Me as sender the error goes back to the caller, as MoveAssignedCVs needs; a
            ' button click shows it instead.
            If sender Is Me Then Throw
            MessageBox.Show(er.ToString)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Refills ContextMenu2 with the loaded table's column names in alphabetical order, each
    ''' opening onColumnSelect for that column. Does nothing when no table is loaded or the view is
    ''' empty.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim al As ArrayList, dc As DataColumn, s As String

        Try

            If sCurrentTable = "" Then Exit Sub
            If dvList.Count = 0 Then Exit Sub

            al = New ArrayList

            Me.ContextMenu2.MenuItems.Clear()
            For Each dc In ds.Tables(sCurrentTable).Columns
                al.Add(dc.ColumnName)
            Next
            al.Sort()

            For Each s In al
                Me.ContextMenu2.MenuItems.Add(s, AddressOf onColumnSelect)
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Filters the view by the typed key. A string key becomes a prefix match on the text from
    ''' LikeText, such as ContactId LIKE 'text*' on Contacts, and any other key is compared with =.
    ''' The new RowFilter replaces any earlier one.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim sKey As String

        Try
            If ds Is Nothing Then Exit Sub
            ' A table name not in sTables gives -1 and an index error, which the Catch shows.
            Dim iKey As Integer = Array.IndexOf(sTables, sCurrentTable)

            sKey = InputBox("Enter key", "Find Key in Table")

            If sKeyType(iKey) Then
                'ok it's a string key so find the beginning of it
                dvList.RowFilter = String.Format("{0} LIKE '{1}*'", sKeys(iKey), LikeText(sKey))

            Else
                dvList.RowFilter = String.Format("{0} = {1}", sKeys(iKey), sKey)
            End If

        Catch er As Exception
            MessageBox.Show(er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends only the changed rows of ds to SaveData and shows the text it returns. GetChanges
    ''' gives Nothing when nothing changed, so no save is attempted.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim ds1 As DataSet

        Try
            If Me.ds Is Nothing Then Exit Sub

            ds1 = Me.ds.GetChanges
            If ds1 Is Nothing Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            MessageBox.Show(RRdata.DataSave.SaveData(ds1))
        Catch err As Exception
            MessageBox.Show(err.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
