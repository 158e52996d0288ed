''' <summary>
''' Edits a contact's market map entry: the MarketMap row of the contact on the data server, made
''' when there is none, with every column but the keys listed for editing. OK saves it.
''' </summary>
Public Class MarketMapEdit
    Private ReadOnly contactId As String
    Private ReadOnly data As New DataSet
    Private entry As DataRow

    Public Sub New(ByVal Id As String)
        InitializeComponent()
        contactId = Id
    End Sub

    Private Sub MarketMapEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Quotes in the id are doubled so it stays inside the filter's string literal.
            Dim map As DataTable = RRdata.DataServer.SelectFromTable("MarketMap", String.Format("ContactId = '{0}'", contactId.Replace("'", "''")))
            data.Tables.Add(map)
            ' Only the first matching row is edited when there are several.
            If map.Rows.Count > 0 Then
                entry = map.Rows(0)
            Else
                entry = map.NewRow
                ' Column 0 is taken as the key and gets a fresh string key; the new row stays
                ' detached until OK.
                entry(0) = RSObjectModel.Application.Factory.GetStringKey
                entry("ContactId") = contactId
            End If
            ' Columns at ordinal 0 and ContactId are left out, so neither key can be edited.
            CompanyDetails.ShowFields(DataGridView1, entry, (From c As DataColumn In map.Columns Where c.Ordinal > 0 AndAlso c.ColumnName <> "ContactId" Select c.ColumnName).ToArray)
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Button1.Enabled = False
        Catch ex As Exception
            MessageBox.Show("The market map cannot be read: " & ex.Message)
            ' Any failure leaves entry as Nothing, so OK is disabled to keep Button1_Click from
            ' using it.
            Button1.Enabled = False
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A non-empty return names the field to check, and nothing is saved then.
        Dim wrong As String = CompanyDetails.SaveFields(DataGridView1, entry)
        If wrong <> "" Then
            MessageBox.Show("Please check the value of " & wrong)
            Exit Sub
        End If
        ' Username and Lastupdate are filled only when the table has those columns.
        If entry.Table.Columns.Contains("Username") Then entry("Username") = RRdata.sLogInName
        If entry.Table.Columns.Contains("Lastupdate") Then entry("Lastupdate") = Date.Now
        ' A new row must join the table to count as Added for GetChanges; an existing one ends its
        ' edit so its new values are kept.
        If entry.RowState = DataRowState.Detached Then entry.Table.Rows.Add(entry) Else entry.EndEdit()
        ' With no changes the result is "ok" and no save call is made.
        Dim result As String = If(data.HasChanges, RRdata.DataSave.SaveData(data.GetChanges), "ok")
        If Not String.Equals(result, "ok", StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show("The market map entry was not saved: " & result)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
