' Shows a grid of the companies linked to the active contact, each with the total units worked on
' its contracts, and opens a company form when a row is double-clicked. Load runs the query, binds
' the grid through BindingSource1 and styles it. Load also registers the form with the document's
' data object, and CloseDown drops that reference and disposes the table.
Imports System.ComponentModel
Imports Microsoft.Office.Interop

Public Class CompaniesList

    ''' <summary>
    ''' The inner join leaves out companies with no TimeRegister rows, and {0} sits inside quotes to
    ''' take the contact id.
    ''' </summary>
    Dim sqlCompanies As String = "SELECT Contracts2.CompanyName,  Contracts2.CompanyId, SUM(TimeRegister.UnitsWorked) AS TotalDays FROM Contracts2 INNER JOIN " &
    "    TimeRegister ON Contracts2.ContractId = TimeRegister.ContractId Where Contracts2.OperativeId = '{0}' Group By Contracts2.CompanyName,  Contracts2.CompanyId Order By CompanyName"
    Dim Datasource As BusinessComponent
    Dim contactId As String
    Dim dt As DataTable


    Private Sub CompaniesList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Datasource.RegisterForClose(Me)
        contactId = Datasource.ActiveContact
        ' Single quotes are doubled so an id such as O'Neil becomes O''Neil and stays inside the
        ' SQL string literal.
        dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlCompanies, Replace(contactId, "'", "''")))
        ' On a null or empty result the grid is left unbound and unstyled.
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
                ' CompanyId stays in the bound rows, though hidden, because the double-click
                ' handler reads it to open the form.
                .Columns.Item("CompanyId").Visible = False
            End With
        End If

    End Sub

    Public Sub CloseDown()
        Datasource = Nothing
        If dt IsNot Nothing Then dt.Dispose()
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            If DataGridView1.SelectedRows.Count = 1 Then
                ' The grid row index is used to index BindingSource1, the grid's data source.
                Dim rowpos As Integer = DataGridView1.SelectedRows.Item(0).Index
                Cursor.Current = Cursors.WaitCursor
                RRdata.DisplayForms.ShowForm(GetType(Company2), BindingSource1.Item(rowpos)("CompanyName").ToString(), BindingSource1.Item(rowpos)("CompanyId").ToString())
            End If
        Catch ex As Exception
            ' Any failure shows the full exception text, and Finally restores the cursor either
            ' way.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
