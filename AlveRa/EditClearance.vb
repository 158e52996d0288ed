' A Windows Forms dialog that edits one Certification object, binds its text and date properties
' to text boxes, and saves only the properties that changed to the Certifications table as SQL
' statements. On load it subscribes to the object's PropertyChanged, and OnPropertyChanged records
' each changed value by property name in one of two dictionaries, one for strings and one for
' dates. When OK is pressed, an Insert runs first for a new record, then one Update per recorded
' entry. For new records, choosing a certificate from the combo box copies catalog fields from the
' Certificates custom table and replaces the recorded changes with a fixed set of keys.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class EditClearance
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' The form edits the object it is given, so bound text boxes and the buttons write straight
    ''' into it.
    ''' </summary>
    Public Sub New(clr As Certification)
        ' This call is required by the designer.
        InitializeComponent()
        Certification1 = clr
    End Sub

    Public Property Certification1 As Certification

    ''' <summary>
    ''' Must be set before the form is shown, because Load reads it to show the picker and Save
    ''' reads it to decide whether to insert a row first.
    ''' </summary>
    Public Property IsNew As Boolean = False

    Private nullDate As DateTime = DateTime.Parse("2000-01-01")
    ''' <summary>
    ''' The six date bindings are kept in fields so each can carry its own Format and Parse
    ''' handlers.
    ''' </summary>
    Private DateTimeBinding1 As Windows.Forms.Binding
    Private DateTimeBinding2 As Windows.Forms.Binding
    Private DateTimeBinding3 As Windows.Forms.Binding
    Private DateTimeBinding4 As Windows.Forms.Binding
    Private DateTimeBinding5 As Windows.Forms.Binding
    Private DateTimeBinding6 As Windows.Forms.Binding
    Public Property issueDateString As String

    Private Sub EditClearance_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The picker is filled only for new records, with one item per row of the application's
        ' Certificates table, taken from its Certificate column.
        If IsNew Then
            Label11.Visible = True
            ComboBox1.Visible = True
            For Each row As DataRow In CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates").Rows
                ComboBox1.Items.Add(row("Certificate").ToString)
            Next
        End If
        ' Subscribed here and removed in FormClosed; without the removal the certification would
        ' keep calling into a closed form.
        AddHandler Certification1.PropertyChanged, AddressOf OnPropertyChanged
        Bindings()
    End Sub

    Private Sub EditClearance_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler Certification1.PropertyChanged, AddressOf OnPropertyChanged
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private stringChanges As New Dictionary(Of String, String)
    Private dateChanges As New Dictionary(Of String, Date)
    ''' <summary>
    ''' Every change marks the certification as changed, and the new value is read by property name
    ''' through TypeDescriptor. CertificateReference and Notes are stored as strings; every other
    ''' property name that raises the event is converted with CDate, so it must hold a date. A
    ''' repeated change overwrites the earlier entry, so only the last value per property is saved.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Certification1.HasChanges = True
        Dim pi As Object
        pi = System.ComponentModel.TypeDescriptor.GetProperties(sender)(e.PropertyName)
        Select Case e.PropertyName
            Case "CertificateReference", "Notes"
                If stringChanges.ContainsKey(e.PropertyName) Then
                    stringChanges(e.PropertyName) = CStr(pi.GetValue(sender))
                Else
                    stringChanges.Add(e.PropertyName, CStr(pi.GetValue(sender)))
                End If

            Case Else
                If dateChanges.ContainsKey(e.PropertyName) Then
                    dateChanges(e.PropertyName) = CDate(pi.GetValue(sender))
                Else
                    dateChanges.Add(e.PropertyName, CDate(pi.GetValue(sender)))
                End If
        End Select
    End Sub

    Private Sub ComboBox1_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedValueChanged
        ' The text is compared exactly, case included, with each row's Certificate value, and Exit
        ' For stops at the first match.
        If Not String.IsNullOrEmpty(ComboBox1.Text) Then
            For Each row As DataRow In CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates").Rows
                If String.Equals(ComboBox1.Text, row("Certificate").ToString) Then
                    With Certification1
                        .Certificate = ComboBox1.Text
                        .CertificateId = row("CertificateId").ToString
                        .Issuer = row("Issuer").ToString
                        .IssuerReference = row("IssuerReference").ToString
                        .Description = row("Description").ToString
                        Exit For
                    End With
                End If
            Next
            ' Earlier recorded edits are discarded and replaced by this fixed set of keys, so the
            ' Save loop updates these columns for the newly chosen certificate. Add cannot hit a
            ' duplicate key here because both dictionaries were just cleared.
            stringChanges.Clear()
            dateChanges.Clear()
            stringChanges.Add("CertificationId", Certification1.CertificationId)
            stringChanges.Add("CertificateId", Certification1.CertificateId)
            stringChanges.Add("ContactId", Certification1.ContactId)
            stringChanges.Add("Issuer", Certification1.Issuer)
            stringChanges.Add("IssuerReference", Certification1.IssuerReference)
            ' Notes is reset after the keys are added; if the certification raises PropertyChanged
            ' for it, an empty Notes entry is recorded as well.
            Certification1.Notes = String.Empty
        End If
    End Sub

    ' Set Bindings to DataItems
    Private Sub Bindings()
        ' details
        TextBox1.DataBindings.Add(New Binding("Text", Certification1, "Description"))
        TextBox2.DataBindings.Add(New Binding("Text", Certification1, "Issuer"))
        TextBox3.DataBindings.Add(New Binding("Text", Certification1, "IssuerReference"))
        TextBox11.DataBindings.Add(New Binding("Text", Certification1, "CertificateReference"))

        TextBox5.DataBindings.Add(New Binding("Text", Certification1, "Notes"))

        ' Each date box uses DateFormat to display its value and DateParse2 to convert typed text
        ' back into a date.
        DateTimeBinding1 = New Binding("Text", Certification1, "AppliedForDate")
        AddHandler DateTimeBinding1.Format, AddressOf DateFormat
        AddHandler DateTimeBinding1.Parse, AddressOf DateParse2
        TextBox6.DataBindings.Add(DateTimeBinding1)
        DateTimeBinding2 = New Binding("Text", Certification1, "IssueDate")
        AddHandler DateTimeBinding2.Parse, AddressOf DateParse2
        AddHandler DateTimeBinding2.Format, AddressOf DateFormat
        TextBox7.DataBindings.Add(DateTimeBinding2)

        DateTimeBinding3 = New Binding("Text", Certification1, "ExpiryDate")
        AddHandler DateTimeBinding3.Format, AddressOf DateFormat
        AddHandler DateTimeBinding3.Parse, AddressOf DateParse2
        TextBox8.DataBindings.Add(DateTimeBinding3)

        DateTimeBinding4 = New Binding("Text", Certification1, "ValidFromDate")
        AddHandler DateTimeBinding4.Format, AddressOf DateFormat
        AddHandler DateTimeBinding4.Parse, AddressOf DateParse2
        TextBox9.DataBindings.Add(DateTimeBinding4)

        DateTimeBinding5 = New Binding("Text", Certification1, "CheckedDate")
        AddHandler DateTimeBinding5.Format, AddressOf DateFormat
        AddHandler DateTimeBinding5.Parse, AddressOf DateParse2
        TextBox10.DataBindings.Add(DateTimeBinding5)

        DateTimeBinding6 = New Binding("Text", Certification1, "ReminderDate")
        AddHandler DateTimeBinding6.Format, AddressOf DateFormat
        AddHandler DateTimeBinding6.Parse, AddressOf DateParse2
        TextBox4.DataBindings.Add(DateTimeBinding6)
    End Sub

    ''' <summary>
    ''' Runs when a bound date box pushes its text back to the object. TryParse uses the current
    ''' culture, so text such as "05 Mar 2024" produced by DateFormat parses again. On success the
    ''' date is returned to the binding and also assigned to the property matching the binding's
    ''' field name. Empty text fails TryParse and shows the message, so dates are cleared with the
    ''' clear buttons instead.
    ''' </summary>
    Private Sub DateParse2(sender As Object, e As ConvertEventArgs)
        Dim testDate As DateTime
        If DateTime.TryParse(CStr(e.Value), testDate) Then
            e.Value = testDate
            Dim b As Binding = CType(sender, Binding)
            Select Case b.BindingMemberInfo.BindingField
                Case "AppliedForDate"
                    Certification1.AppliedForDate = CDate(e.Value)
                Case "IssueDate"
                    Certification1.IssueDate = CDate(e.Value)
                Case "ExpiryDate"
                    Certification1.ExpiryDate = CDate(e.Value)
                Case "ValidFromDate"
                    Certification1.ValidFromDate = CDate(e.Value)
                Case "CheckedDate"
                    Certification1.CheckedDate = CDate(e.Value)
                Case "ReminderDate"
                    Certification1.ReminderDate = CDate(e.Value)
            End Select
        Else
            MessageBox.Show("invalid date")
        End If
    End Sub

    ''' <summary>
    ''' DBNull, Nothing and the default Date, which Nothing converts to, all display as empty text.
    ''' Any other date is written as day, abbreviated month and year; for example, 5 March 2024
    ''' becomes "05 Mar 2024" in an English culture.
    ''' </summary>
    Private Sub DateFormat(sender As Object, e As ConvertEventArgs)
        If e.Value Is DBNull.Value Or e.Value Is Nothing Or CDate(e.Value) = Nothing Then
            e.Value = String.Empty
        Else
            e.Value = CDate(e.Value).ToString("dd MMM yyyy")
        End If
    End Sub

    ''' <summary>
    ''' Does nothing to the database unless the certification reports changes, but still closes with
    ''' OK. For a new record, the Insert creates the row with today's date and the user id, so the
    ''' following Updates, all keyed by CertificationId, have a row to change.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Me.Certification1.HasChanges Then
            Certification1.Lastupdate = DateTime.Now
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim mySQL As String
                Dim thisDate As String
                If Me.IsNew Then
                    thisDate = Date.Today.ToString("yyyy-MM-dd")
                    mySQL = String.Format("Insert Into Certifications (CertificationId, RegDate, UserId) Values('{0}', '{1}','{2}')",
                                           SqlText(Certification1.CertificationId), thisDate, SqlText(RRdata.userId))
                    RRdata.DataSave.SQLNonQuery(mySQL)
                End If

                If stringChanges.Count > 0 Then
                    For Each itm As KeyValuePair(Of String, String) In stringChanges
                        ' The dictionary key is used as the column name without escaping, so keys
                        ' must be real column names; only the value goes through SqlText.
                        mySQL = String.Format("Update Certifications set {0} = '{1}' where CertificationId='{2}'", itm.Key, SqlText(itm.Value), SqlText(Certification1.CertificationId))
                        RRdata.DataSave.SQLNonQuery(mySQL)
                    Next
                End If
                If dateChanges.Count > 0 Then
                    For Each itm As KeyValuePair(Of String, Date) In dateChanges
                        ' Comparing with Nothing tests for the default Date that the clear buttons
                        ' assign, and that value is written as SQL null. Other dates are written
                        ' as yyyy-MM-dd, for example '2024-03-05'.
                        If itm.Value = Nothing Then
                            mySQL = String.Format("Update Certifications set {0} = null where CertificationId='{1}'", itm.Key, SqlText(Certification1.CertificationId))
                        Else
                            thisDate = itm.Value.ToString("yyyy-MM-dd")
                            mySQL = String.Format("Update Certifications set {0} = '{1}' where CertificationId='{2}'", itm.Key, thisDate, SqlText(Certification1.CertificationId))
                        End If
                        RRdata.DataSave.SQLNonQuery(mySQL)
                    Next
                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                Me.DialogResult = DialogResult.Abort
                Me.Close()
                Return
            Finally
                Cursor.Current = Cursors.Default
            End Try

        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each clear button blanks its text box and sets its date to Nothing, the default Date, which
    ''' Save writes as null once it is recorded in dateChanges.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' clear applied for date
        TextBox6.Text = ""
        Certification1.AppliedForDate = Nothing
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' clear issue date
        TextBox7.Text = ""
        Certification1.IssueDate = Nothing
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' clear expiry date
        TextBox8.Text = ""
        Certification1.ExpiryDate = Nothing
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' clear valid from date
        TextBox9.Text = ""
        Certification1.ValidFromDate = Nothing
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' clear checked date
        TextBox10.Text = ""
        Certification1.CheckedDate = Nothing
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Each picker button copies the chosen day to its property and fills the box in the same
        ' format DateFormat uses. A cancelled dialog changes nothing. The dialog is disposed
        ' explicitly because a form shown with ShowDialog is not disposed when it closes.
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            Certification1.AppliedForDate = ds.DaySelected
            TextBox6.Text = ds.DaySelected.ToString("dd MMM yyyy")
        End If
        ds.Dispose()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            Certification1.IssueDate = ds.DaySelected
            TextBox7.Text = ds.DaySelected.ToString("dd MMM yyyy")
        End If
        ds.Dispose()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            Certification1.ExpiryDate = ds.DaySelected
            TextBox8.Text = ds.DaySelected.ToString("dd MMM yyyy")
        End If
        ds.Dispose()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            Certification1.ValidFromDate = ds.DaySelected
            TextBox9.Text = ds.DaySelected.ToString("dd MMM yyyy")
        End If
        ds.Dispose()
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            Certification1.CheckedDate = ds.DaySelected
            TextBox10.Text = ds.DaySelected.ToString("dd MMM yyyy")
        End If
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' The reminder date follows the same pattern as the other date pickers, using TextBox4.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            Certification1.ReminderDate = ds.DaySelected
            TextBox4.Text = ds.DaySelected.ToString("dd MMM yyyy")
        End If
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the reminder date in the same way as the other clear buttons.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' clear reminder date
        TextBox4.Text = ""
        Certification1.ReminderDate = Nothing
    End Sub

End Class
