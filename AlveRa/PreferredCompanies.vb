' Shows one contact's preferred-companies list in a read-only grid, where each entry is a LogItems
' row of type 9 keyed by the contact id. The constructor captures the contact id and display name.
' Load styles the grid and calls GetData. Each menu action writes or deletes rows and then calls
' GetData again to rebind from the database. Every value spliced into SQL text passes through
' SqlLiteral first, and adds and deletes also write a history entry through the document's
' CreateLog.
Imports System.Deployment.Application
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Windows
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Contact2020
Public Class PreferredCompanies
    Dim Datasource As BusinessComponent
    Dim dtCompanies As DataTable
    Dim contactId As String
    Dim candidateName As String
    ''' <summary>
    ''' Placeholder {4} is unquoted because it takes the numeric type, 9 for these entries; the
    ''' other placeholders are quoted text.
    ''' </summary>
    Dim sqlInsertRecord As String = "Insert Into LogItems (LogItemId, ItemId, LogDate, Subject, Type, ShortUser) Values ('{0}', '{1}', '{2}', '{3}', {4}, '{5}')"

    Public Sub New(Id As String, name As String)
        InitializeComponent()
        contactId = Id
        candidateName = name
        ' Used only to write history entries through CreateLog.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
    End Sub

    Private Sub PreferredCompanies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = candidateName & " - " & "Preferred Companies"
        With Me.DataGridView1
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            .RowsDefaultCellStyle.BackColor = SystemColors.Window
            .DefaultCellStyle.Font = New Font("Verdana", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersVisible = True
            .ColumnHeadersVisible = True
            .AutoGenerateColumns = True
            .AllowUserToAddRows = False
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .AutoResizeColumns()
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ClearSelection()
            .RowHeadersVisible = False
            .GridColor = Color.White
        End With
        Call GetData()
    End Sub

    Private Sub GetData()
        ' The aliases Date, Consultant and Company are what the grid setup below and the delete
        ' handler look up, so renaming one here needs matching changes there.
        Dim sqlRecords As String = "Select LogItemId, LogDate as Date, ShortUser as Consultant, Subject As Company From LogItems Where LogItems.Type=9 AND ItemId='{0}' Order By LogDate "
        Try
            Cursor.Current = Cursors.WaitCursor
            dtCompanies = DataServer.SQLQuery(String.Format(sqlRecords, SqlLiteral(contactId)))
            ' With no rows the sub returns before binding, so the grid keeps its previous data
            ' source; after deleting the last entry, for example, it stays on the already emptied
            ' binding source.
            If dtCompanies.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try

        BindingSource1.DataSource = dtCompanies
        With DataGridView1
            .DataSource = BindingSource1
            .Columns("LogItemId").Visible = False
            .Columns("Date").Width = 75
            .Columns("Consultant").Width = 65
            .Refresh()
            .ClearSelection()
        End With
    End Sub

    Private Sub AddCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddCompanyToolStripMenuItem.Click
        Dim inp As String = InputBox("Please enter a company name and press Enter.")
        If Not String.IsNullOrEmpty(inp) Then
            ' This key becomes LogItemId, which the delete handler later uses to target the row.
            Dim sId As String = RSObjectModel.Application.Factory.GetStringKey()
            Try
                Cursor.Current = Cursors.WaitCursor
                ' The date is stored as yyyy-MM-dd text, and an entry such as O'Neil Ltd reaches
                ' the SQL as O''Neil Ltd.
                DataSave.SQLNonQuery(String.Format(sqlInsertRecord, SqlLiteral(sId), SqlLiteral(contactId), Date.Today.ToString("yyyy-MM-dd"), SqlLiteral(inp), 9, SqlLiteral(sShortUser)))
                Datasource.CreateLog(0, contactId, inp & " added to Preferred Companies list.", "", LogType2.Document, Date.Now, "")
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
            Call GetData()
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim sqlDelete = "Delete From LogItems where LogItemId='{0}'"
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Each selected row's LogItemId and Company are read through the binding source at the
            ' grid row's index, then the row is deleted, logged and removed from the binding
            ' source.
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                DataSave.SQLNonQuery(String.Format(sqlDelete, SqlLiteral(BindingSource1.Item(row.Index)("LogItemId"))))
                Datasource.CreateLog(0, contactId, BindingSource1.Item(row.Index)("Company").ToString & " removed from Preferred Companies list.", "", LogType2.Document, Date.Now, "")
                BindingSource1.Remove(BindingSource1.Item(row.Index))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        BindingSource1.EndEdit()
        ' Rebinds from the database so the grid shows what was actually deleted, including when an
        ' exception stopped the loop partway.
        Call GetData()
        DataGridView1.ClearSelection()
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim sId As String = RSObjectModel.Application.Factory.GetStringKey()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Inserts a placeholder entry whose subject is the constant "Not Known", so it is not
            ' escaped. No CreateLog entry is written for it.
            DataSave.SQLNonQuery(String.Format(sqlInsertRecord, SqlLiteral(sId), SqlLiteral(contactId), Date.Today.ToString("yyyy-MM-dd"), "Not Known", 9, SqlLiteral(sShortUser)))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Call GetData()
    End Sub

    Private Shared Function SqlLiteral(value As Object) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal.
        ' Convert.ToString turns Nothing into an empty string.
        Return Convert.ToString(value).Replace("'", "''")
    End Function
End Class
