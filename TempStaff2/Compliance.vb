' Runs date-cutoff queries on the server for one chosen clearance kind and shows the matching
' contacts in a read-only grid, narrowed by a status held on the shared controller. The Load
' handler takes the controller and subscribes to its status-change event, so it must run before
' ItemSearch or CloseRequested, which both use that controller. ItemSearch fills the table field,
' binds it through BindingSource1, styles the columns for that kind and then applies the status
' filter. OnStatusChanged reapplies the filter whenever the controller raises its event.
' CloseRequested disposes the table and unsubscribes, and a double-click opens the selected
' contact.
Imports GarteLix
Imports System.Net.Sockets
Public Class Compliance

    ''' <summary>
    ''' Set by each ItemSearch call that matches a clearance kind and disposed in CloseRequested; an
    ''' unmatched kind leaves the previous table in place.
    ''' </summary>
    Private dt As DataTable
    '"DBS1" = DBS Full - 1 year from issue
    '"DBS3" = DBS Update service - 3 years from issue
    '"L99" = Full list L99 barred list
    Dim controller As Controller
    ''' <summary>
    ''' Each template takes one yyyy-MM-dd cutoff through String.Format at {0}, and a row qualifies
    ''' when the filtered date is on or before that cutoff. This one filters DBS certificates on
    ''' their issue date.
    ''' </summary>
    Dim issueQuery As String = "SELECT Contacts.ContactId, Contacts.DisplayName, Contacts.ContactStatus, Certificates.Certificate, Certifications.IssueDate FROM Contacts INNER JOIN Certifications ON Contacts.ContactId = Certifications.ContactId INNER JOIN Certificates ON Certifications.CertificateId = Certificates.CertificateId WHERE (Certificates.Certificate = 'DBS') AND (Certifications.IssueDate <= '{0}')"
    Dim expiryQuery As String = "SELECT Contacts.ContactId, Contacts.DisplayName, Contacts.ContactStatus, Certificates.Certificate, Certifications.ExpiryDate FROM Contacts INNER JOIN Certifications ON Contacts.ContactId = Certifications.ContactId INNER JOIN Certificates ON Certifications.CertificateId = Certificates.CertificateId WHERE (Certificates.Certificate = 'DBS') AND (Certifications.ExpiryDate <= '{0}')"
    ''' <summary>
    ''' Filters Barred List certificates on their last checked date.
    ''' </summary>
    Dim checkedQuery As String = "SELECT Contacts.ContactId, Contacts.DisplayName, Contacts.ContactStatus, Certificates.Certificate, Certifications.CheckedDate FROM Contacts INNER JOIN Certifications ON Contacts.ContactId = Certifications.ContactId INNER JOIN Certificates ON Certifications.CertificateId = Certificates.CertificateId WHERE (Certificates.Certificate = 'Barred List') AND (Certifications.CheckedDate <= '{0}')"
    ''' <summary>
    ''' visaQuery and visaCheck return the same eight columns and differ only in filtering on
    ''' ExpiryDate or on CheckedDate. ItemSearch relies on these column names when it styles and
    ''' orders the grid.
    ''' </summary>
    Dim visaQuery As String = "SELECT Contacts.ContactId, Contacts.DisplayName, Contacts.ContactStatus, Certificates.Certificate, Certifications.ExpiryDate, Certifications.ValidFromDate,Certifications.CertificateReference, Certifications.CheckedDate  FROM Contacts INNER JOIN Certifications ON Contacts.ContactId = Certifications.ContactId INNER JOIN Certificates ON Certifications.CertificateId = Certificates.CertificateId WHERE (Certificates.Certificate = 'Visa') AND (Certifications.ExpiryDate <= '{0}')"
    Dim visaCheck As String = "SELECT Contacts.ContactId, Contacts.DisplayName, Contacts.ContactStatus, Certificates.Certificate, Certifications.ExpiryDate, Certifications.ValidFromDate,Certifications.CertificateReference, Certifications.CheckedDate  FROM Contacts INNER JOIN Certifications ON Contacts.ContactId = Certifications.ContactId INNER JOIN Certificates ON Certifications.CertificateId = Certificates.CertificateId WHERE (Certificates.Certificate = 'Visa') AND (Certifications.CheckedDate <= '{0}')"

    ''' <summary>
    ''' One shared style object that is assigned to every date column. Load sets its format, so
    ''' dates show as day, abbreviated month and four-digit year.
    ''' </summary>
    Dim dateStyle As New DataGridViewCellStyle

    Private Sub Compliance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        controller = GlobalVariables.ControllerObj
        With DataGridView1
            .AllowDrop = True
            .BackgroundColor = Color.FromArgb(237, 237, 237)
            .ReadOnly = True
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .RowHeadersVisible = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = Color.WhiteSmoke
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .GridColor = System.Drawing.Color.FromArgb(208, 194, 159)
            .MultiSelect = False
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End With
        dateStyle.Format = "dd MMM yyyy"
        ' Pairs with the RemoveHandler in CloseRequested; without that removal the controller
        ' would keep calling into this form.
        AddHandler controller.ClearanceStatusChanged, AddressOf OnStatusChanged
    End Sub

    Public Sub ItemSearch(clearance As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Worked cutoffs: DBS3 subtracts 1095 - 30 = 1065 days and DBS1 subtracts 335 days.
            ' L99 subtracts 180 days and VisaCheck subtracts 335 days. VisaExpiry adds 28 days, so
            ' visas that have already expired are listed along with those expiring within four
            ' weeks. An unmatched kind runs no query.
            Select Case clearance
                Case "DBS3" ' 3 years from issue minus 30 days
                    dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(issueQuery, Date.Today.Date.AddDays(-1095 + 30).ToString("yyyy-MM-dd")))
                Case "DBS1" ' one year from issue minus 30
                    dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(issueQuery, Date.Today.Date.AddDays(-365 + 30).ToString("yyyy-MM-dd")))
                Case "L99", "Barred List" ' full list check - 180 days from last check
                    dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(checkedQuery, Date.Today.Date.AddDays(-180).ToString("yyyy-MM-dd")))
                Case "VisaExpiry" ' visas expiring within 4 weeks (28 days)
                    dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(visaQuery, Date.Today.Date.AddDays(28).ToString("yyyy-MM-dd")))
                Case "VisaCheck" ' Visa update check - one year from last check minus 30 days
                    dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(visaCheck, Date.Today.Date.AddDays(-365 + 30).ToString("yyyy-MM-dd")))
            End Select
            ' A Nothing result skips rebinding, styling and filtering, so the binding source keeps
            ' its earlier data.
            If dt Is Nothing Then Exit Sub
            BindingSource1.DataSource = dt
        Catch ex As SocketException
            MessageBox.Show("Cannot get data from server - check your network connection")
            Return
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return
        Finally
            Cursor.Current = Cursors.Default
        End Try
        With DataGridView1
            .DataSource = Nothing ' Mono's grid keeps the columns of the last check's table otherwise
            .DataSource = BindingSource1
            ' These names must match the columns selected by the query. A missing name makes
            ' Columns(...) return Nothing, and the property access then throws outside the Try.
            .Columns("ContactId").Visible = False
            .Columns("DisplayName").HeaderText = "Name"
            .Columns("Certificate").HeaderText = "Clearance"
            .Columns("ContactStatus").HeaderText = "Status"
            Select Case clearance
                Case "DBS1", "DBS3"
                    .Columns("IssueDate").DefaultCellStyle = dateStyle
                Case "L99", "Barred List"
                    .Columns("CheckedDate").DefaultCellStyle = dateStyle
                Case "VisaExpiry", "VisaCheck"
                    .Columns("ExpiryDate").DefaultCellStyle = dateStyle
                    .Columns("CertificateReference").HeaderText = "Type"
                    .Columns("ValidFromDate").DefaultCellStyle = dateStyle
                    .Columns("CheckedDate").DefaultCellStyle = dateStyle
                    ' Display order
                    .Columns("DisplayName").DisplayIndex = 0
                    PlaceAfter(DataGridView1, "DisplayName", "ContactStatus", "Certificate", "CertificateReference", "ValidFromDate", "CheckedDate", "ExpiryDate")
                ' An unrecognised kind reaches this point after the grid has been rebound, so the
                ' message appears and the status filter is never applied.
                Case Else
                    MessageBox.Show("Error in compliance item")
                    Return
            End Select
        End With
        ' Applies the current status to the newly bound data, because the event fires only on
        ' later changes.
        OnStatusChanged()
    End Sub
    Private Sub OnStatusChanged()
        ' A status that begins with "All C" clears the filter. Any other status must equal
        ' ContactStatus exactly.
        If controller.StatusInClearances.StartsWith("All C") Then
            BindingSource1.RemoveFilter()
        Else
            BindingSource1.Filter = $"ContactStatus = '{controller.StatusInClearances}'"
        End If
    End Sub

    Public Sub CloseForm()
    End Sub

    ''' <summary>
    ''' Relies on controller having been set in Load. It returns True as an Object because no return
    ''' type is declared.
    ''' </summary>
    Public Function CloseRequested()
        If dt IsNot Nothing Then
            dt.Dispose()
        End If
        ' remove the ClearanceStatusChanged handler
        RemoveHandler controller.ClearanceStatusChanged, AddressOf OnStatusChanged
        Return True
    End Function

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim selectedrowindex As Integer = DataGridView1.SelectedRows(0).Index
        ' Grid row indices follow BindingSource1's order. Columns 0 and 1 are ContactId and
        ' DisplayName in every query, and both are passed to ShowContact along with 2.
        RSObjectModel.Application.Factory.ShowContact(BindingSource1(selectedrowindex)(0), BindingSource1(selectedrowindex)(1), 2)
    End Sub
End Class
