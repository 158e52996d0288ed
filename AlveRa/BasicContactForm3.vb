' Shows one row of the Contacts table, or first opens BasicContactForm to create a contact when no
' id was given. Load picks EditContact or Populate; EditContact takes the new id from the editor
' and calls Populate, which fills the controls and copies the shown values into the public
' properties. Callers read the result from DialogResult: OK after Button1 or either type link,
' Cancel after Button2 or the e-mail link, and Abort after a confirmed delete.
Imports System.Text

Public Class BasicContactForm3

    Dim contactId As String

    Public Sub New(Id As String)
        InitializeComponent()
        contactId = Id
    End Sub

    Public Property DisplayName As String
    Public Property EmailAddress As String
    Public Property Id As String
    Public Property MobileTel As String
    Public Property WorkTel As String

    Private Sub BasicContactForm3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty id means no contact exists yet, so the editor opens before anything can be
        ' loaded.
        If String.IsNullOrEmpty(contactId) Then
            EditContact()
        Else
            Populate()
        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        EditContact()
    End Sub

    Private Sub EditContact()
        Dim cform As New BasicContactForm(contactId, Nothing)
        If cform.ShowDialog = DialogResult.Cancel Then
            cform.Dispose()
            Exit Sub
        End If

        ' Only a new contact takes the editor's Id; an id given to the constructor is kept.
        If String.IsNullOrEmpty(contactId) Then
            contactId = cform.Id
        End If
        cform.Dispose()

        ' If the editor returned without an id, nothing is loaded and the form stays blank.
        If Not String.IsNullOrEmpty(contactId) Then
            Populate()
        End If
    End Sub

    Private Sub Populate()
        Dim dTable As DataTable = Nothing

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Single quotes are doubled to keep the id inside the SQL literal, so O'Neil is sent
            ' as O''Neil.
            dTable = DataServer.SQLQuery($"Select * From Contacts Where ContactId='{contactId?.Replace("'", "''")}'")
            ' On no rows or an exception the method returns before any control is set, so the
            ' labels and properties keep their earlier values.
            If dTable.Rows.Count = 0 Then
                MessageBox.Show("Contact not found")
                dTable.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Dim dRow As DataRow = dTable.Rows(0)
        Label2.Text = dRow("DisplayName").ToString
        Label4.Text = dRow("Company").ToString

        Label6.Text = dRow("WorkTel").ToString
        Label7.Text = dRow("MobileTel").ToString
        LinkLabel1.Text = dRow("Email").ToString
        RichTextBox1.Text = dRow("Comments").ToString

        'Fill ListBox with address
        ListBox1.Items.Clear()
        ' Address1 is always added, even when empty; each later part is added only when it has
        ' text.
        ListBox1.Items.Add(dRow("Address1").ToString)
        If Not String.IsNullOrEmpty(dRow("Address2").ToString) Then
            ListBox1.Items.Add(dRow("Address2").ToString)
        End If

        If Not String.IsNullOrEmpty(dRow("Address3").ToString) Then
            ListBox1.Items.Add(dRow("Address3").ToString)
        End If

        If Not String.IsNullOrEmpty(dRow("City").ToString) Then
            ListBox1.Items.Add(dRow("City").ToString)
        End If

        If Not String.IsNullOrEmpty(dRow("Postcode").ToString) Then
            ListBox1.Items.Add(dRow("Postcode").ToString)
        End If

        dTable.Dispose()

        ' The properties stay Nothing until a load succeeds, because they are set only here.
        DisplayName = Label2.Text
        EmailAddress = LinkLabel1.Text
        Id = contactId
        MobileTel = Label7.Text
        WorkTel = Label6.Text


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' If the row is found with a null AllowDelete, False is written into that row and the
        ' delete is refused. If no row is found, the delete goes on to the confirmation.
        Dim dRow As DataRow = dtUsers.Rows.Find(userId)
        If dRow IsNot Nothing Then
            If dRow.IsNull("AllowDelete") Then dRow("AllowDelete") = False
            If Not dRow("AllowDelete") Then
                MessageBox.Show("You do not have permission to delete contacts")
                Exit Sub
            End If
        End If

        If MessageBox.Show("Are you sure you want to delete this contact?", "Delete", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        ' Abort only tells the caller that the delete was confirmed; this form removes nothing
        ' itself.
        DialogResult = DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' With an empty list nothing is copied and no message appears.
        If ListBox1.Items.Count = 0 Then
        Else
            Dim str As New StringBuilder

            For Each item As String In ListBox1.Items
                str.Append(item + System.Environment.NewLine)
            Next

            str.Append(System.Environment.NewLine)   'addctionally to stop spacing being added
            Clipboard.SetDataObject(str.ToString) 'Copy full_address titles To clipboard
            MessageBox.Show("Address copied to clipboard")

        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If String.IsNullOrWhiteSpace(LinkLabel1.Text) = False Then
            Dim emailer = CType(DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer"), Emailer2)
            emailer.Recipient(contactId, LinkLabel1.Text)
            ' Closes this form with Cancel once the e-mailer has the recipient.
            Button2.PerformClick()
        End If
    End Sub

    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        'Client
        Try
            Cursor.Current = Cursors.WaitCursor
            ' A Client is stored as Descriptor 1; the Candidate link uses 2.
            DataSave.SQLNonQuery($"Update Contacts Set Descriptor=1, Type= 'Client' where ContactId= '{contactId?.Replace("'", "''")}'")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' This runs even after a failed update, so the form still closes with OK after the error
        ' message.
        Button1.PerformClick()
    End Sub

    Private Sub LinkLabel6_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        'Candidate
        Try
            Cursor.Current = Cursors.WaitCursor
            DataSave.SQLNonQuery($"Update Contacts Set Descriptor=2, Type= 'Candidate' where ContactId= '{contactId?.Replace("'", "''")}'")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Button1.PerformClick()
    End Sub
End Class
