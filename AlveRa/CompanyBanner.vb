''' <summary>
''' Binds a text box to the shared dataset's Attachments row for whichever company the data source
''' reports as opened or clicked. OnOpenCompany adds a placeholder row when a company has none and
''' keeps its key in newRecord. That row is dropped on the next switch, or in EndEdit, unless the
''' text box was modified, and SetAdded can force it to Added state. CloseDown unhooks the two
''' events.
''' </summary>
Public Class CompanyBanner

    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private newRecord As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet
        Datasource.EditStart(Me)
        Datasource.RegisterForClose(Me)
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "Attachments"
        TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Ref"))
        TextBox1.Modified = False
        AddHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
        AddHandler Datasource.OnCompanyClicked, AddressOf OnOpenCompany

    End Sub

    Private Sub OnOpenCompany(Id As String)

        BindingSource1.EndEdit()
        ' An untouched placeholder from the previous company is removed so that empty rows do not
        ' pile up. Rows.Find matches newRecord against the table's primary key.
        If Not String.IsNullOrEmpty(newRecord) AndAlso Not TextBox1.Modified Then
            Dim oldRow As DataRow = dsData.Tables("Attachments").Rows.Find(newRecord)
            If oldRow IsNot Nothing Then dsData.Tables("Attachments").Rows.Remove(oldRow)
        End If
        ' For Id "K1" the filter becomes "AttachmentType = 44 AND Id = 'K1'", and the last row
        ' added through the binding source is expected to show under it.
        BindingSource1.Filter = String.Format("AttachmentType = 44 AND Id = '{0}'", Id)
        newRecord = ""
        If BindingSource1.Count = 0 Then
            Dim drView As DataRowView = CType(BindingSource1.AddNew, DataRowView)
            drView.Item(0) = RSObjectModel.Application.Factory.GetStringKey
            newRecord = drView.Item(0)
            drView.Item(1) = Id
            drView.Item(2) = BusinessComponent.enuAttachmentType.Notes
            drView.Item(3) = BusinessComponent.enuAttachmentId.CompanyBanner
            drView.Item(4) = ""
            drView.EndEdit()

        End If
        BindingSource1.Position = 0

    End Sub

    Public Sub SetAdded()

        If Not String.IsNullOrEmpty(newRecord) Then
            Dim row As DataRow = dsData.Tables("Attachments").Rows.Find(newRecord)
            ' DataRow.SetAdded throws unless the row is Unchanged, hence the state check before
            ' calling it.
            If row.RowState = DataRowState.Unchanged Then row.SetAdded()
        End If

    End Sub

    Public Sub EndEdit()

        Try

            BindingSource1.EndEdit()
            If Not String.IsNullOrEmpty(newRecord) Then
                Dim row As DataRow = dsData.Tables("Attachments").Rows.Find(newRecord)
                If Not TextBox1.Modified Then
                    dsData.Tables("Attachments").Rows.Remove(row)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Sub CloseDown()

        RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
        RemoveHandler Datasource.OnCompanyClicked, AddressOf OnOpenCompany
        BindingSource1.Dispose()
        Datasource = Nothing

    End Sub
End Class
