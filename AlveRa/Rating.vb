' Collects a contact's name, job title, email and skills, then either inserts a new Contacts row
' with one SkillInstances row per skill, or searches existing contacts and adds one star to a
' chosen one. The skills dictionary is shared by the add, remove and save buttons, and ListBox1 is
' rebuilt from it after each change. Search fills DataGridView1 through BindingSource1, which the
' rating button reads, so a search must come before rating. Saving and rating close the form with
' OK, and Button4 closes it with Cancel.
Imports System.Text

Public Class Rating

    ''' <summary>
    ''' Keys are skill ids and values are display names; the list box shows only names, so removal
    ''' maps a name back to its id.
    ''' </summary>
    Dim skills As New Dictionary(Of String, String)

    Private Sub Rating_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Function SqlText(value As String) As String
        ' Doubles each single quote so the text can sit inside a quoted SQL literal, and Nothing
        ' becomes an empty string; for example O'Brien becomes O''Brien.
        Return If(value, "").Replace("'", "''")
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim frm As SelectSkills = New SelectSkills(0, "")
        If frm.ShowDialog() = DialogResult.Cancel Then
            frm.Dispose()
            Exit Sub
        End If
        For Each kvp As KeyValuePair(Of String, String) In frm.SelectedSkills
            ' Dictionary.Add throws on a duplicate key, so ids already held are skipped and the
            ' first name stays.
            If Not skills.ContainsKey(kvp.Key) Then
                skills.Add(kvp.Key, kvp.Value)
            End If
        Next
        ListBox1.Items.Clear()
        For Each kvp As KeyValuePair(Of String, String) In skills
            ListBox1.Items.Add(kvp.Value)
        Next
        frm.Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Each selected name is matched to the first id with an equal value; if none matches,
        ' skillId stays empty and nothing is removed.
        For Each selectedItem As Object In ListBox1.SelectedItems
            Dim skillName As String = selectedItem
            Dim skillId As String = ""
            For Each kvp As KeyValuePair(Of String, String) In skills
                If String.Equals(kvp.Value, skillName) Then
                    skillId = kvp.Key
                    Exit For
                End If
            Next
            If Not String.IsNullOrEmpty(skillId) Then
                skills.Remove(skillId)
            End If
        Next selectedItem
        ' The list is rebuilt only after the loop, so the SelectedItems collection being iterated
        ' is not changed mid-loop.
        ListBox1.Items.Clear()
        For Each kvp As KeyValuePair(Of String, String) In skills
            ListBox1.Items.Add(kvp.Value)
        Next
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Save the record to the database with key expertise details
        Dim contactId As String = RSObjectModel.Application.Factory.GetStringKey
        Dim DisplayName As String = TextBox1.Text + " " + TextBox2.Text
        Try
            Cursor.Current = Cursors.WaitCursor
            RRdata.DataSave.SQLNonQuery($"Insert Into Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Type, JobTitle, Email, StarRating) Values('{contactId}', 0,'{SqlText(TextBox1.Text)}', '{SqlText(TextBox2.Text)}', '{SqlText(DisplayName)}', 'Rated', '{SqlText(TextBox3.Text)}', '{SqlText(TextBox6.Text)}', 1)")
            If skills.Count > 0 Then
                For Each kvp As KeyValuePair(Of String, String) In skills
                    ' Each skill row gets its own fresh key and starts with HitsCount 1.
                    RRdata.DataSave.SQLNonQuery($"Insert Into SkillInstances (SkillInstId, ObjectId, SkillId, HitsCount) Values('{RSObjectModel.Application.Factory.GetStringKey}', '{contactId}','{kvp.Key}',1)")
                Next
            End If
        Catch ex As Exception
            ' On failure the success message is skipped and the form stays open, while Finally
            ' still restores the cursor.
            MessageBox.Show(ex.ToString)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try
        MessageBox.Show("New Contact record created")
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Attempt to find a record for the datavalues entered on the form
        If String.IsNullOrEmpty(TextBox1.Text) Or String.IsNullOrEmpty(TextBox2.Text) Then
            MessageBox.Show("Please enter the name details for Contact lookup")
            Exit Sub
        End If
        Dim sql As New StringBuilder()
        ' Conditions are joined with AND; email must match exactly, and company is a prefix match,
        ' so Acme matches Acme Ltd.
        sql.Append($"FirstName='{SqlText(TextBox1.Text)}' AND LastName='{SqlText(TextBox2.Text)}' ")
        If Not String.IsNullOrEmpty(TextBox6.Text) Then sql.Append($"AND Email='{SqlText(TextBox6.Text)}' ")
        If Not String.IsNullOrEmpty(TextBox4.Text) Then sql.Append($"AND Company Like '{SqlText(TextBox4.Text)}%' ")
        ' Descriptor<3 keeps contacts saved by this form, which use Descriptor 0.
        Dim dt As DataTable = RRdata.DataServer.SQLQuery("Select DisplayName, JobTitle, Email, Company, StarRating, ContactId From Contacts Where Descriptor<3 AND " + sql.ToString)
        BindingSource1.DataSource = dt
        DataGridView1.DataSource = BindingSource1
        With DataGridView1
            ' ContactId stays in the table though hidden, because Button6 reads it to target its
            ' update.
            .Columns("ContactId").Visible = False
            .Columns("DisplayName").HeaderText = "Name"
        End With
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' update the selected record with a new star rating
        Dim i As Integer
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' The grid row's index is used to fetch the matching row from BindingSource1.
        i = DataGridView1.SelectedRows(0).Index
        Dim d As DataRowView = BindingSource1.Item(i)
        Dim rating As Integer
        ' A null rating counts as 0, so it becomes 1; a rating of 3 becomes 4.
        If d.Row.IsNull("StarRating") Then rating = 0 Else rating = CType(d("StarRating"), Integer)
        rating += 1
        Dim updated As String = Date.Today.ToString("yyyy-MM-dd")
        RRdata.DataSave.SQLNonQuery($"Update Contacts Set StarRating = {rating}, DateStarsSet='{updated}' Where ContactId='{SqlText(d("ContactId").ToString)}'")
        MessageBox.Show("Selected Contact has been updated with an additional rating")
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
