''' <summary>
''' Edits one lead of the Leads Tracker. ShowDetails edits a lead of the list, NewLead a new one for
''' the user, SetClient fills the client and company from a contact. Save writes the lead's Leads row
''' through the data server; Save and Cancel both raise DetailsClosed.
''' </summary>
Public Class LeadDetails
    Public Event DetailsClosed(ByVal saved As Boolean)

    Private lead As LeadObj

    Public Sub New()
        InitializeComponent()
        ' Status and outcome choices are settings rows 220 and 224, as the list filters use.
        For Each row As DataRow In RRdata.dtSettings.Select("Id=220", "StrValue1 ASC")
            ComboBoxStatus.Items.Add(row("StrValue1").ToString)
        Next
        For Each row As DataRow In RRdata.dtSettings.Select("Id=224", "StrValue1 ASC")
            ComboBoxOutcome.Items.Add(row("StrValue1").ToString)
        Next
        ' Each editor is named after its type and the lead property it edits, e.g. TextBoxCompany.
        BindingSource1.DataSource = GetType(LeadObj)
        For Each editor As Control In TableLayoutPanel1.Controls
            If TypeOf editor Is Label Then Continue For
            Dim field As String = editor.Name.Substring(editor.GetType.Name.Length)
            Dim prop As String = If(TypeOf editor Is CheckBox, "Checked", If(TypeOf editor Is DateTimePicker, "Value", "Text"))
            editor.DataBindings.Add(New Binding(prop, BindingSource1, field, True))
        Next
    End Sub

    Public Sub ShowDetails(leadItem As LeadObj)
        lead = leadItem
        BindingSource1.DataSource = lead
    End Sub

    Public Sub NewLead()
        lead = New LeadObj With {.LeadId = RSObjectModel.Application.Factory.GetStringKey, .Username1 = RSObjectModel.Application.LoginName, .CompanyId = ""}
        BindingSource1.DataSource = lead
    End Sub

    ''' <summary>
    ''' The contact becomes the lead's hiring client, with the contact's company.
    ''' </summary>
    Public Sub SetClient(Id As String)
        Dim dt As DataTable = RRdata.DataServer.GetContact(Id)
        If dt.Rows.Count > 0 Then
            Dim contact As DataRow = dt.Rows(0)
            lead.ClientId = Id
            lead.HiringClient = contact("DisplayName").ToString
            lead.Company = contact("Company").ToString
            lead.CompanyId = contact("CompanyId").ToString
            BindingSource1.ResetBindings(False)
        End If
        dt.Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If lead Is Nothing Then Exit Sub
        Me.Validate()
        BindingSource1.EndEdit()
        lead.LastUpdated = Date.Now
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Leads", String.Format("LeadId = '{0}'", lead.LeadId.Replace("'", "''")))
            Dim row As DataRow = If(dt.Rows.Count = 0, dt.NewRow, dt.Rows(0))
            ' Each lead property goes to the column of its name.
            For Each p As Reflection.PropertyInfo In GetType(LeadObj).GetProperties
                If dt.Columns.Contains(p.Name) Then row(p.Name) = If(p.GetValue(lead), DBNull.Value)
            Next
            If row.RowState = DataRowState.Detached Then dt.Rows.Add(row)
            If dt.DataSet Is Nothing Then
                Dim ds As New DataSet
                ds.Tables.Add(dt)
            End If
            Dim result As String = RRdata.DataSave.SaveData(dt.DataSet.GetChanges)
            If result.ToLower <> "ok" Then
                MessageBox.Show("The lead was not saved: " & result)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try
        RaiseEvent DetailsClosed(True)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RaiseEvent DetailsClosed(False)
    End Sub
End Class
