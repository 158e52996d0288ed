''' <summary>
''' The contact's data-protection state: its consent status and the e-mail, terms, newsletter and
''' embargo flags of its Contacts row, with the GDPR requests sent to it (journal event 40).
''' </summary>
Public Class GDPRTab
    ''' <summary>
    ''' Datasource is the active document's data object at construction, and it also provides the
    ''' data set that BindingSource1 reads.
    ''' </summary>
    Private Datasource As BusinessComponent

    Public Sub New()
        InitializeComponent()
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        ' EditStart(Me) runs before any binding is made, with this tab passed to the data object.
        Datasource.EditStart(Me)
        BindingSource1.DataSource = Datasource.GetDataSet
        BindingSource1.DataMember = "Contacts"
        TextBox1.DataBindings.Add("Text", BindingSource1, "GDPRStatus")
        ' Formatting is on and DBNull shows as False, so an empty flag is unchecked;
        ' OnPropertyChanged writes each click to the row at once.
        CheckBox1.DataBindings.Add("Checked", BindingSource1, "AgreedToEmail", True, DataSourceUpdateMode.OnPropertyChanged, False)
        CheckBox2.DataBindings.Add("Checked", BindingSource1, "AgreedTerms", True, DataSourceUpdateMode.OnPropertyChanged, False)
        CheckBox3.DataBindings.Add("Checked", BindingSource1, "Newsletter", True, DataSourceUpdateMode.OnPropertyChanged, False)
        CheckBox4.DataBindings.Add("Checked", BindingSource1, "Embargoed", True, DataSourceUpdateMode.OnPropertyChanged, False)
    End Sub

    Public Sub OnOpenContact(ByVal Id As String)
        ' Find locates the Contacts row by ContactId, and moving Position makes the text box and
        ' check boxes show that contact.
        BindingSource1.Position = BindingSource1.Find("ContactId", Id)
        Try
            ' Quotes in Id are doubled so it stays one SQL literal.
            DataGridView1.DataSource = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Select EventDate, Username, Text From Journal Where Event = 40 AND EntityId = '{0}' Order By EventDate DESC", Id.Replace("'", "''")))
        Catch ex As Net.Sockets.SocketException
            ' The exception comes before DataSource is set, so the grid keeps its earlier rows.
            RSObjectModel.Application.ShowStatus(Me, "Data Service not available")
        End Try
    End Sub

    Public Sub EndEdit()
        ' Edits still pending in the bound controls reach the Contacts row only through this.
        BindingSource1.EndEdit()
    End Sub
End Class
