Imports ExcelDataReader
Imports System.Globalization
Imports System.IO

''' <summary>
''' Imports the first sheet of an Excel or CSV file as candidates or clients. Each Contacts field is
''' matched to a sheet column by its heading (MapColumns), and the match can be changed in the
''' mapping grid. Rows without a name or e-mail address, and rows whose e-mail address is already
''' held, are skipped; each candidate also gets its Candidates row.
''' </summary>
Public Class ImportExcel
    Friend Shared ReadOnly Fields As String() = {"Title", "FirstName", "LastName", "Email", "MobileTel", "HomeTel", "WorkTel", "JobTitle", "Company",
                                                 "Address1", "Address2", "City", "County", "Postcode", "Country", "Location", "Sector", "Comments"}
    ' Other headings for the fields, written as MapColumns compares them.
    Private Shared ReadOnly Aliases As New Dictionary(Of String, String) From {
        {"forename", "FirstName"}, {"givenname", "FirstName"}, {"surname", "LastName"}, {"familyname", "LastName"},
        {"emailaddress", "Email"}, {"mobile", "MobileTel"}, {"mobilephone", "MobileTel"}, {"phone", "HomeTel"}, {"telephone", "HomeTel"},
        {"homephone", "HomeTel"}, {"workphone", "WorkTel"}, {"position", "JobTitle"}, {"employer", "Company"}, {"companyname", "Company"},
        {"address", "Address1"}, {"street", "Address1"}, {"town", "City"}, {"zip", "Postcode"}, {"zipcode", "Postcode"}, {"postalcode", "Postcode"}, {"notes", "Comments"}}
    Private sheet As DataTable

    Friend Shared Function SqlText(value As String) As String
        Return If(value, "").Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Field name to sheet heading, for each heading that is a field's name or one of its other
    ''' names, ignoring case, spaces and punctuation ("E-mail Address" is Email). The first heading
    ''' for a field wins.
    ''' </summary>
    Friend Shared Function MapColumns(headings As IEnumerable(Of String)) As Dictionary(Of String, String)
        Dim map As New Dictionary(Of String, String)
        For Each heading As String In headings
            Dim key As String = New String(heading.ToLower.Where(AddressOf Char.IsLetterOrDigit).ToArray)
            Dim field As String = Fields.FirstOrDefault(Function(f) f.ToLower = key)
            If field Is Nothing AndAlso Aliases.ContainsKey(key) Then field = Aliases(key)
            If field IsNot Nothing AndAlso Not map.ContainsKey(field) Then map.Add(field, heading)
        Next
        Return map
    End Function

    ''' <summary>
    ''' The INSERT of one contact with the given field values (Contacts column name to value), its
    ''' display name, type, owner and registration date.
    ''' </summary>
    Friend Shared Function InsertSql(contactId As String, descriptor As Integer, values As Dictionary(Of String, String), user As String, userId As String, regDate As Date) As String
        Dim row As New Dictionary(Of String, String)(values)
        ' numbers as the contact window keeps them: as typed in their template columns, digits only
        For Each field As String In values.Keys.Where(Function(f) EditTels.Template(f) IsNot Nothing)
            row(EditTels.Template(field)) = values(field)
            row(field) = EditTels.Digits(values(field))
        Next
        row("DisplayName") = (If(values.ContainsKey("FirstName"), values("FirstName"), "") & " " & If(values.ContainsKey("LastName"), values("LastName"), "")).Trim
        row("Type") = If(descriptor = 2, "Candidate", "Client")
        row("Username") = user
        row("UserId") = userId
        row("LastUser") = userId
        Return String.Format("Insert Into Contacts (ContactId, Descriptor, RegDate, {0}) Values (N'{1}', {2}, '{3}', {4})",
                             String.Join(", ", row.Keys), SqlText(contactId), descriptor, regDate.ToString("yyyy-MM-ddTHH:mm:00", CultureInfo.InvariantCulture),
                             String.Join(", ", row.Values.Select(Function(v) "N'" & SqlText(v) & "'")))
    End Function

    ''' <summary>
    ''' The first sheet, its first row giving the column names; Nothing for an empty file.
    ''' </summary>
    Friend Shared Function ReadSheet(filename As String) As DataTable
        Using stream As FileStream = File.Open(filename, FileMode.Open, FileAccess.Read)
            Using reader As IExcelDataReader = If(Path.GetExtension(filename).ToLower = ".csv", ExcelReaderFactory.CreateCsvReader(stream), ExcelReaderFactory.CreateReader(stream))
                Dim ds As DataSet = reader.AsDataSet(New ExcelDataSetConfiguration() With {
                    .ConfigureDataTable = Function(tablereader) New ExcelDataTableConfiguration() With {.UseHeaderRow = True},
                    .UseColumnDataType = False})
                Return If(ds.Tables.Count = 0, Nothing, ds.Tables(0))
            End Using
        End Using
    End Function

    Private Sub ImportExcel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToolStripComboBox1.SelectedIndex = 0
        SplitContainer1.SplitterDistance = Math.Max(0, SplitContainer1.Width - 280)
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Using dlg As New OpenFileDialog With {.Filter = "Excel or CSV files|*.xls;*.xlsx;*.csv", .InitialDirectory = RRdata.sMyDocs, .Title = "Select the file to import"}
            If dlg.ShowDialog = DialogResult.OK Then OpenSheet(dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Shows the file's first sheet and the fields matched to its columns.
    ''' </summary>
    Friend Sub OpenSheet(filename As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            sheet = ReadSheet(filename)
        Catch ex As Exception
            MessageBox.Show("The file cannot be read - " & ex.Message)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try
        If sheet Is Nothing Then
            MessageBox.Show("There is no data present")
            Exit Sub
        End If
        DataGridView1.DataSource = sheet
        Dim headings As List(Of String) = sheet.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList
        Dim map As Dictionary(Of String, String) = MapColumns(headings)
        DataGridView2.Rows.Clear()
        Column2.Items.Clear()
        Column2.Items.Add("")
        Column2.Items.AddRange(headings.ToArray)
        For Each field As String In Fields
            DataGridView2.Rows.Add(field, If(map.ContainsKey(field), map(field), ""))
        Next
        RSObjectModel.Application.ShowStatus(Me, sheet.Rows.Count.ToString & " rows")
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If sheet Is Nothing Then Exit Sub
        DataGridView2.EndEdit()
        Dim map As New Dictionary(Of String, String)
        For Each row As DataGridViewRow In DataGridView2.Rows
            If Not String.IsNullOrEmpty(CStr(row.Cells(1).Value)) Then map(CStr(row.Cells(0).Value)) = CStr(row.Cells(1).Value)
        Next
        If Not (map.ContainsKey("LastName") OrElse map.ContainsKey("Email")) Then
            MessageBox.Show("Please match a sheet column to LastName or Email")
            Exit Sub
        End If
        Dim descriptor As Integer = If(ToolStripComboBox1.SelectedIndex = 0, 2, 1)
        Dim added As Integer = 0, skipped As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            For Each row As DataRow In sheet.Rows
                Dim values As Dictionary(Of String, String) = map.ToDictionary(Function(p) p.Key, Function(p) row(p.Value).ToString.Trim)
                Dim email As String = If(values.ContainsKey("Email"), values("Email"), "")
                If (email = "" AndAlso values.Where(Function(p) p.Key.EndsWith("Name")).All(Function(p) p.Value = "")) OrElse
                   (email <> "" AndAlso RRdata.DataServer.SQLQuery(String.Format("Select ContactId From Contacts Where Email = N'{0}'", SqlText(email))).Rows.Count > 0) Then
                    skipped += 1
                    Continue For
                End If
                Dim contactId As String = RSObjectModel.Application.Factory.GetStringKey
                If RRdata.DataSave.SQLNonQuery(InsertSql(contactId, descriptor, values, RSObjectModel.Application.LoginName, RRdata.userId, Date.Now)) Then
                    If descriptor = 2 Then RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Candidates (ContactId, Placed) Values (N'{0}', 0)", SqlText(contactId)))
                    added += 1
                Else
                    skipped += 1
                End If
            Next
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Finally
            Cursor.Current = Cursors.Default
        End Try
        MessageBox.Show(added.ToString & " imported, " & skipped.ToString & " skipped", "Import Data")
    End Sub

    Public Function CloseQuery() As Boolean
        Return True
    End Function
End Class
