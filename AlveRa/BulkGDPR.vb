''' <summary>
''' Dialog form that sets up a bulk GDPR consent mailing. It builds a recipient collection over the
''' active document's data object, offers four sending channels and a subject list, and fills a
''' template list for the chosen channel. Load wires one shared handler to all radio buttons and
''' then checks the first one. That handler sets the channel string, which is read later when a
''' template is selected to decide whether a server file is fetched.
''' </summary>
Public Class BulkGDPR
    Private Datasource As BusinessComponent
    Private dsdata As DataSet
    Private RecipientsObj As Recipients
    Private templatelist As New Dictionary(Of String, String)
    Private emailer As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsdata = Datasource.GetDataSet()

        RecipientsObj = New Recipients(Datasource)

    End Sub

    Private Sub BulkGDPR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Rows.Find needs a primary key on dtUsers; if the current user id has no row, Find
        ' returns Nothing and reading Email throws.
        TextBox2.Text = RRdata.dtUsers.Rows.Find(RRdata.userId)("Email").ToString

        ' A channel stays enabled only when at least one service row has the matching ServiceType;
        ' the first radio button is never disabled here.
        If RRdata.dtServices.Select.Where(Function(p) p("ServiceType") = 39).Count = 0 Then
            RadioButton4.Enabled = False
        End If
        If RRdata.dtServices.Select.Where(Function(p) p("ServiceType") = 4).Count = 0 Then
            RadioButton3.Enabled = False
        End If
        If RRdata.dtServices.Select.Where(Function(p) p("ServiceType") = 13).Count = 0 Then
            RadioButton2.Enabled = False
        End If
        Dim foundrows() As DataRow = RRdata.dtSettings.Select("Id=185")
        If foundrows.Length > 0 Then
            For Each r As DataRow In foundrows
                ComboBox2.Items.Add(r("StrValue2").ToString)
            Next
        Else
            ComboBox2.Items.Add("GDPR Consent Request")
        End If
        ' Items(0) exists in both branches, since either a setting row or the default subject was
        ' added.
        ComboBox2.Text = ComboBox2.Items(0)

        AddHandler RadioButton1.CheckedChanged, AddressOf RadioButton_CheckedChanged
        AddHandler RadioButton2.CheckedChanged, AddressOf RadioButton_CheckedChanged
        AddHandler RadioButton3.CheckedChanged, AddressOf RadioButton_CheckedChanged
        AddHandler RadioButton4.CheckedChanged, AddressOf RadioButton_CheckedChanged
        ' The handlers are attached before this assignment so that it raises CheckedChanged and
        ' fills the template list on load.
        RadioButton1.Checked = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only an empty recipient list closes the dialog with Cancel; otherwise the click leaves
        ' it open.
        If RecipientsObj.RecipientsList.Count = 0 Then
            MessageBox.Show("There are no recipients")
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Public Function Recipient(ByVal Id As String, ByVal descriptor As Integer, ByVal name As String, ByVal title As String, ByVal firstN As String, ByVal lastN As String, ByVal email As String) As Recipient
        ' Only Id, descriptor, name and email are passed on, and AddRecipient's returned object is
        ' the result.
        Recipient = RecipientsObj.AddRecipient(Id, descriptor, name, email)
    End Function
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' CheckedChanged fires for the button being unchecked as well as the one being checked, so
        ' this runs twice per switch; clearing first keeps only the checked channel's templates.
        ComboBox1.Items.Clear()
        ComboBox1.Text = ""
        templatelist.Clear()
        If RadioButton1.Checked Then
            emailer = "Outlook"
        ElseIf RadioButton2.Checked Then
            emailer = "SMTP"
        ElseIf RadioButton3.Checked Then
            emailer = "Lotus"
        ElseIf RadioButton4.Checked Then
            emailer = "SendGrid"
        End If
        Dim templates As ArrayList = RRdata.DataFiles.GetTemplatesList("GDPR")
        ' Exiting here needs both no template list and no service rows of type 39; otherwise the
        ' fourth channel can still load from Settings while the others jump to NoTemplates.
        If (templates Is Nothing) And (RRdata.dtServices.Select.Where(Function(p) p("ServiceType") = 39).Count = 0) Then
            MessageBox.Show("There are no GDPR E-Mail templates in the folder")
            Exit Sub
        End If
        Select Case emailer
            Case "Outlook"
                If templates Is Nothing Then GoTo NoTemplates
                For Each t As String In templates
                    ComboBox1.Items.Add(t.ToString)
                Next
                If ComboBox1.Items.Count > 0 Then
                    ComboBox1.SelectedIndex = 0
                    Exit Sub
                End If
            Case "Lotus"
                If templates Is Nothing Then GoTo NoTemplates
                For Each t As String In templates
                    ' Names ending in doc or docx are dropped, e.g. Consent.docx is skipped and
                    ' Consent.htm kept.
                    If (t.ToLower.EndsWith("doc") Or t.ToLower.EndsWith("docx")) = False Then ComboBox1.Items.Add(t.ToString)
                Next
                If ComboBox1.Items.Count > 0 Then
                    ComboBox1.SelectedIndex = 0
                    Exit Sub
                End If
            Case "SMTP"
                If templates Is Nothing Then GoTo NoTemplates
                For Each t As String In templates
                    If (t.ToLower.EndsWith("doc") Or t.ToLower.EndsWith("docx")) = False Then ComboBox1.Items.Add(t.ToString)
                Next
                If ComboBox1.Items.Count > 0 Then
                    ComboBox1.SelectedIndex = 0
                    Exit Sub
                End If
            Case "SendGrid"
                ' Reads Settings from the application's custom tables, not RRdata.dtSettings as
                ' Load does.
                Dim Foundrows() As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Settings").Select("Id=183")
                If Foundrows.Length = 0 Then
                    MessageBox.Show("There are no SendGrid templates in Settings")
                    Exit Sub
                End If
                For Each row As DataRow In Foundrows
                    ComboBox1.Items.Add(row("StrValue1").ToString)
                    ' Dictionary.Add throws if two rows share a StrValue1; no SelectedIndex is set
                    ' here, so no selection event follows.
                    templatelist.Add(row("StrValue1").ToString, row("StrValue2").ToString)
                Next
        End Select
NoTemplates:
        Exit Sub
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If String.IsNullOrEmpty(ComboBox1.Text) = True Then
            Exit Sub
        End If
        ' The fourth channel has no server file to fetch, so it skips to the end.
        If emailer.StartsWith("SendG") Then GoTo GetFromSettings

        Dim filename As String = ""
        ' Example: " Consent.htm " gives the relative path Templates\GDPR\Consent.htm.
        filename = "Templates\GDPR\" & ComboBox1.Text.Trim

        Dim templateFile As String = RSObjectModel.Application.FileServer.ToTempFile(filename)
        If templateFile Is Nothing Then
            MessageBox.Show("Cannot find GDPR template file on server")
            Exit Sub
        End If
        ' The temp copy is registered on the data source's delete list instead of being removed
        ' here.
        Datasource.AddToDeleteList(templateFile)
        Exit Sub
GetFromSettings:
    End Sub
End Class
