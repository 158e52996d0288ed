' Reading a file fills two index-aligned lists: ToProfiles turns each sheet row into a
' SalesQLModel by reflection, and Status checks each profile against Contacts to fill one row of
' the grid table. Adding walks the grid table and uses the same index to pick up the profile, so
' row i always describes profiles(i). Only rows still both ticked and "New" are inserted, through
' ImportExcel.InsertSql as clients. Each inserted row is then marked so that a second click does
' not add it again.
Imports System.Reflection

''' <summary>
''' Imports a SalesQL export (CSV or Excel, its columns named as SalesQLModel's properties) as
''' clients. Each profile is looked for in the database by e-mail address and by name and company
''' (SalesQLContact); the ticked new ones are added, with their LinkedIn link as an attachment
''' (type 50, as the LinkedIn explorer lists them).
''' </summary>
Public Class ImportSalesQL
    ''' <summary>
    ''' view.Rows keeps table order when the grid is sorted, so its indexes stay aligned with this
    ''' list.
    ''' </summary>
    Private profiles As New List(Of SalesQLModel)
    Private ReadOnly view As New DataTable

    Public Sub New()
        InitializeComponent()
        ' A Boolean column makes the grid show check boxes.
        view.Columns.Add("Import", GetType(Boolean))
        For Each name As String In {"Name", "Position", "Company", "Email", "Phone", "City", "Status"}
            view.Columns.Add(name)
        Next
        DataGridView1.DataSource = view
    End Sub

    ''' <summary>
    ''' One SalesQLModel per sheet row, from the columns named as its properties (ignoring case, a
    ''' space standing for "_"). Empty or unreadable cells leave the property unset.
    ''' </summary>
    Friend Shared Function ToProfiles(sheet As DataTable) As List(Of SalesQLModel)
        Dim list As New List(Of SalesQLModel)
        For Each row As DataRow In sheet.Rows
            Dim profile As New SalesQLModel
            For Each col As DataColumn In sheet.Columns
                ' A heading "First Name" becomes "First_Name" and matches first_name, since
                ' IgnoreCase is set.
                Dim prop As PropertyInfo = GetType(SalesQLModel).GetProperty(col.ColumnName.Trim.Replace(" ", "_"), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                Dim text As String = row(col).ToString.Trim
                Dim day As Date, number As Integer
                If prop Is Nothing OrElse text = "" Then Continue For
                If prop.PropertyType Is GetType(String) Then
                    prop.SetValue(profile, text)
                ElseIf prop.PropertyType Is GetType(Date) AndAlso Date.TryParse(text, day) Then
                    prop.SetValue(profile, day)
                ElseIf prop.PropertyType Is GetType(Integer?) AndAlso Integer.TryParse(text, number) Then
                    prop.SetValue(profile, number)
                End If
            Next
            list.Add(profile)
        Next
        Return list
    End Function

    Private Function Status(profile As SalesQLModel) As String
        ' An e-mail match decides at once; only profiles without one fall through to the name
        ' check.
        If Not String.IsNullOrEmpty(profile.email1) AndAlso
           RRdata.DataServer.SQLQuery(String.Format("Select ContactId From Contacts Where Email = N'{0}'", ImportExcel.SqlText(profile.email1))).Rows.Count > 0 Then Return "Held"
        ' A profile with no names searches for contacts whose names are empty, since SqlText turns
        ' Nothing into "".
        Dim sameName As DataTable = RRdata.DataServer.SQLQuery(String.Format("Select FirstName, LastName, Company, ContactId From Contacts Where FirstName = N'{0}' AND LastName = N'{1}'",
                                                                             ImportExcel.SqlText(profile.first_name), ImportExcel.SqlText(profile.last_name)))
        For Each r As DataRow In sameName.Rows
            If New SalesQLContact(r("FirstName").ToString, r("LastName").ToString, r("Company").ToString, r("ContactId").ToString).CheckCompany(If(profile.company_name, ""), False) Then Return "Held"
        Next
        ' Only "New" rows can be imported.
        Return "New"
    End Function

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Using dlg As New OpenFileDialog With {.Filter = "SalesQL export|*.csv;*.xlsx;*.xls", .InitialDirectory = RRdata.sMyDocs, .Title = "Select a SalesQL export"}
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim sheet As DataTable = ImportExcel.ReadSheet(dlg.FileName)
                ' A file with no sheet gives an empty list, so the view is cleared.
                profiles = If(sheet Is Nothing, New List(Of SalesQLModel), ToProfiles(sheet))
                view.Rows.Clear()
                For Each p As SalesQLModel In profiles
                    ' Each profile costs up to two queries on the data server.
                    Dim held As String = Status(p)
                    ' The tick is set only on "New" rows. A missing full_name is replaced by the
                    ' joined names: first "Ann" and no last name gives "Ann".
                    view.Rows.Add(held = "New", If(p.full_name, (p.first_name & " " & p.last_name).Trim), p.current_position, p.company_name, p.email1, p.phone1, p.person_city, held)
                Next
            Catch ex As Exception
                MessageBox.Show("The file cannot be read - " & ex.Message)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End Using
        RSObjectModel.Application.ShowStatus(Me, view.Rows.Count.ToString & " profiles")
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ' A check box still in edit is committed to view before it is read.
        DataGridView1.EndEdit()
        Dim added As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            For i As Integer = 0 To view.Rows.Count - 1
                ' A row already Added or Held is skipped even if it is ticked again.
                If Not CBool(view.Rows(i)("Import")) OrElse view.Rows(i)("Status").ToString <> "New" Then Continue For
                Dim p As SalesQLModel = profiles(i)
                ' Properties left unset pass Nothing, which InsertSql's SqlText writes as N''.
                Dim values As New Dictionary(Of String, String) From {
                    {"FirstName", p.first_name}, {"LastName", p.last_name}, {"JobTitle", p.current_position}, {"Company", p.company_name},
                    {"Email", p.email1}, {"WorkTel", p.phone1}, {"City", p.person_city}, {"Country", p.person_country}, {"ContactSource", "SalesQL"}}
                Dim contactId As String = RSObjectModel.Application.Factory.GetStringKey
                ' Descriptor 1 makes InsertSql type the contact "Client". A failed insert leaves
                ' the row New and ticked, so the next click retries it.
                If Not RRdata.DataSave.SQLNonQuery(ImportExcel.InsertSql(contactId, 1, values, RSObjectModel.Application.LoginName, RRdata.userId, Date.Now)) Then Continue For
                If Not String.IsNullOrEmpty(p.person_linkedin_url) Then
                    ' AttachmentType 50 holds the URL in Ref, dated to the minute in invariant
                    ' format.
                    RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Attachments (AttachmentId, Id, Type, AttachmentType, Ref, Folder, Filename, DateAttached) Values (N'{0}', N'{1}', 0, 50, N'{2}', 'LinkedIn URL', 'LinkedIn', '{3}')",
                                                              ImportExcel.SqlText(RSObjectModel.Application.Factory.GetStringKey), ImportExcel.SqlText(contactId), ImportExcel.SqlText(p.person_linkedin_url),
                                                              Date.Now.ToString("yyyy-MM-ddTHH:mm:00", Globalization.CultureInfo.InvariantCulture)))
                End If
                ' Marking the row Added and clearing its tick stops a second click from inserting
                ' it again.
                view.Rows(i)("Status") = "Added"
                view.Rows(i)("Import") = False
                added += 1
            Next
        Catch ex As Net.Sockets.SocketException
            ' Rows inserted before the failure keep Added, and the count below still includes
            ' them.
            MessageBox.Show("Data Service not available")
        Finally
            Cursor.Current = Cursors.Default
        End Try
        MessageBox.Show(added.ToString & " clients added", "Sales QL")
    End Sub

    Private Sub DataGridView1_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridView1.DataBindingComplete
        For Each col As DataGridViewColumn In DataGridView1.Columns
            ' This runs after each binding, leaving only the Import check box editable.
            col.ReadOnly = col.Name <> "Import"
        Next
    End Sub

    ''' <summary>
    ''' Closing is never refused.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Return True
    End Function
End Class
