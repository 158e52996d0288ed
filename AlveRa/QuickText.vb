' The constructor fixes the recipient list. When a list is given, the load shows it read-only;
' otherwise Button1 parses what was typed in TextBox1. The load also puts the first type-2
' service's value in TextBox3 and fills the standard-text list, ignoring any failure. Button1
' checks recipients, text and a sender before sending, and GetText gives the message only after
' that OK.
Imports System.Text.RegularExpressions

''' <summary>
''' Sends one text message to the recipients given as comma-separated entries, each "number" or
''' "number|DisplayName|FirstName"; with none given, numbers are typed in. [FirstName] in the text
''' takes each recipient's first name. It goes through the connected SMS service (RRdata.SMS) or
''' the SMS add-in (Factory.SMSObj); the dialog stays open, and returns no OK, when neither is
''' there. A standard text (SMSTexts) can be picked as the start.
''' </summary>
Public Class QuickText
    Private ReadOnly recipients As String

    Public Sub New(numbers As String)
        InitializeComponent()
        recipients = If(numbers, "").Trim
    End Sub

    Public Function GetText() As String
        Return If(DialogResult = DialogResult.OK, TextBox2.Text, "")
    End Function

    Public Sub SetText(text As String)
        TextBox2.Text = text
    End Sub

    Friend Shared Function ParseRecipients(list As String) As List(Of String())
        ' Example: "111|Ann Lee|Ann,,222" gives {"111","Ann Lee","Ann"} and {"222"}, and the empty
        ' middle entry is dropped because its first part is "".
        Return If(list, "").Split(","c).Select(Function(entry) entry.Split("|"c).Select(Function(part) part.Trim).ToArray).Where(Function(parts) parts(0) <> "").ToList
    End Function

    Friend Shared Function Personalise(text As String, firstName As String) As String
        ' A callback inserts the name, so a "$" in it is not read as a substitution, and Nothing
        ' gives "". The match ignores case, so "[FIRSTNAME]" is replaced as well.
        Return Regex.Replace(text, "\[firstname\]", Function(m) If(firstName, ""), RegexOptions.IgnoreCase)
    End Function

    Private Sub QuickText_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If recipients <> "" Then
            TextBox1.ReadOnly = True
            ' An entry with a display name shows as "Ann Lee (111)", and one without shows as its
            ' number.
            TextBox1.Text = String.Join(", ", ParseRecipients(recipients).Select(Function(r) If(r.Length > 1 AndAlso r(1) <> "", r(1) & " (" & r(0) & ")", r(0))))
        End If
        Try
            Dim service As DataRow = RRdata.dtServices.Select("ServiceType = 2").FirstOrDefault
            If service IsNot Nothing Then TextBox3.Text = service("ItemValue1").ToString
            ComboBox1.Items.AddRange(SMSTexts.TextNames.ToArray)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        TextBox2.Text = RRdata.DataFiles.GetFileAsString(SMSTexts.TextRef(ComboBox1.SelectedItem.ToString))
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        Label3.Text = TextBox2.TextLength.ToString & " characters"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim list As List(Of String()) = ParseRecipients(If(recipients = "", TextBox1.Text, recipients))
        Dim addIn As Object = RSObjectModel.Application.Factory.SMSObj
        If list.Count = 0 Then
            MessageBox.Show("There are no recipients")
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            MessageBox.Show("Text is blank")
            Exit Sub
        End If
        ' When both are present, RRdata.SMS is used.
        If RRdata.SMS Is Nothing AndAlso addIn Is Nothing Then
            MessageBox.Show("The SMS service is not connected")
            Exit Sub
        End If
        Dim results As New System.Text.StringBuilder
        Try
            Cursor.Current = Cursors.WaitCursor
            If RRdata.SMS IsNot Nothing Then
                For Each r As String() In list
                    ' One send per recipient, each with its own first name. An entry with fewer
                    ' than three parts has [FirstName] replaced by "".
                    results.AppendLine(r(0) & ": " & RRdata.SMS.SendText(r(0), Personalise(TextBox2.Text, If(r.Length > 2, r(2), "")), TextBox3.Text))
                Next
            Else
                ' All numbers go in one comma-joined call with the text unpersonalised, so
                ' [FirstName] is sent as typed.
                results.AppendLine(addIn.Send(String.Join(",", list.Select(Function(r) r(0))), TextBox2.Text, TextBox3.Text))
            End If
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' If a send throws, Finally still resets the cursor, but the exception leaves the handler
        ' before this report and the OK.
        MessageBox.Show(results.ToString, "SMS Text Service")
        DialogResult = DialogResult.OK
    End Sub
End Class
