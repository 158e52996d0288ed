''' <summary>
''' Records a new lead from a contact's record: the company, the hiring client and the position,
''' with its status (the lead statuses of the Settings table, Id 220), next contact date and notes.
''' OK saves it to the Leads table as an open lead of the logged-in consultant, referred by the
''' contact.
''' </summary>
Public Class LeadsCapture
    Private ReadOnly referrer As String
    Private clientId As String = ""

    Public Sub New(ByVal contactId As String, ByVal name As String)
        InitializeComponent()
        referrer = name
        Dim statuses As New DataView(RRdata.dtSettings, "Id=220", "StrValue1 ASC", DataViewRowState.CurrentRows)
        For Each status As DataRowView In statuses
            ComboBox1.Items.Add(status("StrValue1").ToString)
        Next
        statuses.Dispose()
        DateTimePicker1.Value = Date.Today
    End Sub

    Public Sub LeadCompany(ByVal company As String)
        TextBox1.Text = company
    End Sub

    Public Sub LeadClient(ByVal name As String, ByVal Id As String)
        TextBox2.Text = name
        clientId = Id
    End Sub

    ''' <summary>
    ''' Fills the new row's columns from values; a column the table lacks is skipped.
    ''' </summary>
    Public Shared Sub FillRow(ByVal row As DataRow, ByVal values As Dictionary(Of String, Object))
        For Each item As KeyValuePair(Of String, Object) In values
            If row.Table.Columns.Contains(item.Key) Then row(item.Key) = item.Value
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(TextBox1.Text) Then
            MessageBox.Show("Please enter the company")
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim client As DataRow = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).FindContact(clientId)
            Dim data As DataSet = RRdata.DataProperties.GetSubDataSet(New ArrayList From {"Leads"})
            Dim lead As DataRow = data.Tables("Leads").NewRow
            lead(0) = RSObjectModel.Application.Factory.GetStringKey
            FillRow(lead, New Dictionary(Of String, Object) From {
                {"LeadDate", Date.Now}, {"LastUpdated", Date.Now}, {"NextContactDate", DateTimePicker1.Value.Date},
                {"Username1", RRdata.sLogInName}, {"Username2", ""}, {"Company", TextBox1.Text.Trim},
                {"CompanyId", If(client Is Nothing, "", client("CompanyId").ToString)}, {"HiringClient", TextBox2.Text},
                {"ClientId", clientId}, {"Position", TextBox3.Text.Trim}, {"Status", ComboBox1.Text.Trim},
                {"ReferredBy", referrer}, {"Notes", TextBox4.Text}, {"FeeShare1", 100}, {"FeeShare2", 0}, {"Closed", False}})
            data.Tables("Leads").Rows.Add(lead)
            Dim result As String = RRdata.DataSave.SaveData(data)
            If Not String.Equals(result, "ok", StringComparison.OrdinalIgnoreCase) Then
                MessageBox.Show("The lead was not saved: " & result)
                Exit Sub
            End If
            DialogResult = DialogResult.OK
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
