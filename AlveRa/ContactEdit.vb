Imports System.Text.RegularExpressions

''' <summary>
''' Edits chosen text columns of one row, a label and a box for each, written to the row on OK.
''' New() enters a new candidate, saved through the data server and then opened; New(contact,
''' data object) edits that contact in the caller's data object, which saves it. The other contact
''' dialogs (BasicContactForm, QuickEntry, ContactMore, ContactRefs) are built on this one.
''' </summary>
Public Class ContactEdit
    Protected DataSource As BusinessComponent
    Protected Row As DataRow
    ''' <summary>
    ''' True when the data object is the dialog's own, so OK saves it.
    ''' </summary>
    Protected ownData As Boolean

    Public Property ContactObj As Contact

    Public Sub New()
        Me.New(New BusinessComponent)
        ownData = DataSource.GetContactData("")
        If Not ownData Then Exit Sub
        Row = Contact2.NewContact(DataSource, 2)
        ShowFields("Title", "FirstName", "LastName", "JobTitle", "Company", "Email", "MobileTel", "HomeTel", "Address1", "City", "Postcode")
    End Sub

    Public Sub New(ByVal conObj As Contact, ByVal bedo As BusinessComponent)
        Me.New(bedo)
        ContactObj = conObj
        Row = bedo.FindContact(conObj.ContactId)
        ShowFields("Title", "FirstName", "LastName", "JobTitle", "Company", "Department", "Email", "Email2", "WorkTel", "DirectTel", "MobileTel", "HomeTel")
    End Sub

    Protected Sub New(ByVal bedo As BusinessComponent)
        InitializeComponent()
        DataSource = bedo
    End Sub

    ''' <summary>
    ''' A label and a box for each named text column the row's table has, in that order.
    ''' </summary>
    Protected Sub ShowFields(ByVal ParamArray columns() As String)
        If Row Is Nothing Then Exit Sub
        For Each column As String In columns
            If Not Row.Table.Columns.Contains(column) OrElse Row.Table.Columns(column).DataType IsNot GetType(String) Then Continue For
            TableLayoutPanel1.Controls.Add(New Label With {.Text = Regex.Replace(column, "(?<=[a-z])(?=[A-Z0-9])", " "), .AutoSize = True, .Anchor = AnchorStyles.Left})
            TableLayoutPanel1.Controls.Add(New TextBox With {.Name = column, .Text = Row(column).ToString, .Width = 250})
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Row Is Nothing Then
            MessageBox.Show("Data Service not available")
            DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        For Each box As TextBox In TableLayoutPanel1.Controls.OfType(Of TextBox)()
            If Row(box.Name).ToString = box.Text.Trim Then Continue For
            ' a number as the contact window keeps it: as typed in its template column, digits only
            Dim template As String = EditTels.Template(box.Name)
            If template IsNot Nothing Then Row(template) = box.Text.Trim
            Row(box.Name) = If(template Is Nothing, box.Text.Trim, EditTels.Digits(box.Text))
        Next
        If TableLayoutPanel1.Controls.ContainsKey("LastName") Then
            Row("DisplayName") = (Row("FirstName").ToString & " " & Row("LastName").ToString).Trim
        End If
        Row.EndEdit()
        If Accepted() Then DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Runs on OK once the row holds the entries; False keeps the dialog open. A dialog's own data
    ''' is saved, and a new client or candidate is then opened in its window.
    ''' </summary>
    Protected Overridable Function Accepted() As Boolean
        If ownData Then
            Dim opened As Boolean = DataSource.NewItem
            If Not Contact2.SaveData(DataSource.GetDataSet) Then Return False
            DataSource.NewItem = False
            If opened AndAlso CInt(Row("Descriptor")) > 0 Then
                ' the "Entered" log and journal entry of the contact window's first save (Contact2.SaveRecord)
                DataSource.CreateLog(0, Row(0).ToString, "Entered", "", 1, Now, Row("CompanyId").ToString)
                DataSource.InsertJournalEntry(13 + CInt(Row("Descriptor")), Row(0).ToString, Row("DisplayName").ToString, Row("Company").ToString)
                RRdata.DisplayForms.ShowForm(GetType(Contact2), Row("DisplayName").ToString, Row(0).ToString, Row("Descriptor"))
            End If
        End If
        If Row.Table Is DataSource.ContactsTable Then ContactObj = DataSource.GetContactObj(Row(0).ToString)
        Return True
    End Function
End Class
