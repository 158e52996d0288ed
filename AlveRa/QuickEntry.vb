''' <summary>
''' Quick entry of a new client or candidate: its name, company and contact details, saved through
''' the data server and then opened in its window.
''' </summary>
Public Class QuickEntry
    Inherits ContactEdit

    Private ReadOnly kind As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 250}

    Public Sub New()
        MyBase.New(New BusinessComponent)
        Text = "Quick Entry"
        ownData = DataSource.GetContactData("")
        If Not ownData Then Exit Sub
        kind.Items.AddRange(New String() {"Client", "Candidate"})
        kind.SelectedIndex = 1
        TableLayoutPanel1.Controls.Add(New Label With {.Text = "Type", .AutoSize = True, .Anchor = AnchorStyles.Left})
        TableLayoutPanel1.Controls.Add(kind)
        ' The entries are held in a row of no kind until OK makes the contact of the chosen kind.
        Row = DataSource.ContactsTable.NewRow
        ShowFields("FirstName", "LastName", "Company", "JobTitle", "Email", "MobileTel", "WorkTel")
    End Sub

    Protected Overrides Function Accepted() As Boolean
        If Row.RowState = DataRowState.Detached Then
            Dim entered As DataRow = Row
            Row = Contact2.NewContact(DataSource, kind.SelectedIndex + 1)
            For Each box As TextBox In TableLayoutPanel1.Controls.OfType(Of TextBox)()
                Row(box.Name) = entered(box.Name)
            Next
            Row("DisplayName") = entered("DisplayName")
        End If
        ' The numbers as the contact window keeps them: as typed in their templates, digits only.
        Row("TelTemplate") = TableLayoutPanel1.Controls("WorkTel").Text.Trim
        Row("WorkTel") = EditTels.Digits(Row("TelTemplate").ToString)
        Row("MobileTelTemplate") = TableLayoutPanel1.Controls("MobileTel").Text.Trim
        Row("MobileTel") = EditTels.Digits(Row("MobileTelTemplate").ToString)
        Row.EndEdit()
        Return MyBase.Accepted()
    End Function
End Class
