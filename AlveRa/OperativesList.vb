' Shows the active company's operatives with their summed units worked in a grid, and opens a
' contact form when a row is double-clicked. The load handler runs the query, binds the result
' through BindingSource1 and styles the grid. The double-click handler reads rows back through
' that same binding source. CloseDown releases what the load acquired.
Imports System.Windows.Forms

Public Class OperativesList
    ''' <summary>
    ''' {0} receives the company id. Grouping includes ContactId, so two operatives sharing a
    ''' display name stay separate rows, each totalled across all that company's contracts.
    ''' </summary>
    Private sqlOperatives As String = "SELECT Contacts.DisplayName As Teacher, Contacts.JobTitle, Contacts.ContactId, " &
                   "SUM(TimeRegister.UnitsWorked) AS TotalDays " &
                   "FROM TimeRegister " &
                   "INNER JOIN Contacts ON TimeRegister.OperativeId = Contacts.ContactId " &
                   "INNER JOIN Contracts2 ON TimeRegister.ContractId = Contracts2.ContractId " &
                   "WHERE (Contracts2.CompanyId = '{0}') " &
                   "GROUP BY Contacts.DisplayName, Contacts.JobTitle, Contacts.ContactId " &
                   "Order By Contacts.DisplayName"

    Private Datasource As BusinessComponent
    Private companyId As String
    Private dt As DataTable

    Private Sub OperativesList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Populates data grid with agency's teaching staff
        '   and shows the days each has worked

        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Datasource.RegisterForClose(Me)
        companyId = Datasource.ActiveCompany
        ' A null company id becomes an empty string, and each quote is doubled so O'Neil becomes
        ' O''Neil and cannot end the SQL literal.
        dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlOperatives, If(companyId, String.Empty).Replace("'", "''")))

        ' With no rows the grid stays unbound and unstyled, which also skips the ContactId column
        ' lookup below.
        If dt IsNot Nothing AndAlso dt.Rows.Count <> 0 Then
            BindingSource1.DataSource = dt
            DataGridView1.DataSource = BindingSource1

            With DataGridView1
                .BackgroundColor = Color.White
                .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .EnableHeadersVisualStyles = False
                .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AllowDrop = True
                .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
                .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
                .RowsDefaultCellStyle.BackColor = Color.White
                .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
                .GridColor = Color.Gainsboro
                ' ContactId is hidden but stays in the bound data, because the double-click
                ' handler reads it.
                .Columns("ContactId").Visible = False
            End With
        End If
    End Sub

    Public Sub CloseDown()
        Datasource = Nothing
        ' The check covers the case where the load never ran.
        If dt IsNot Nothing Then dt.Dispose()
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Dim rowIndex As Integer

        Try
            ' With MultiSelect off, this exits only when no row is selected.
            If DataGridView1.SelectedRows.Count <> 1 Then Exit Sub
            rowIndex = DataGridView1.SelectedRows(0).Index
            Cursor.Current = Cursors.WaitCursor

            ' Open contact
            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1(rowIndex)("Teacher").ToString, BindingSource1(rowIndex)("ContactId").ToString, RRModule.Candidates)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' This runs even after the early Exit Sub or a caught exception.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
