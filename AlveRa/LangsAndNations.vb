''' <summary>
''' A dialog that edits one contact's languages and two nationality fields against the active
''' document's data set. The constructor captures the contact id and the document's data set, and
''' Load binds the Candidates table and fills autocomplete lists: languages come from Status rows
''' with StatusType 9, and nationalities come from a separate view. Languages are gathered as plain
''' text in a list box, by pressing Enter, clicking the add button or picking from a popup menu.
''' They are turned into Status keys and written as Attachments rows of type 42 only when OK is
''' pressed.
''' </summary>
Public Class LangsAndNations
    Private contactId As String
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Public Sub New(Id As String)
        InitializeComponent()
        contactId = Id
        ' The bindings and the new attachment rows both go into dsData, so changes land in the
        ' document's own data set.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet
    End Sub
    Private Sub LangsAndNations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "Candidates"
        Dim Source As New AutoCompleteStringCollection()
        Dim View As New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status"))
        ' StatusType 9 marks language entries; GetLangRef and Button4 use the same filter, so the
        ' menu, the autocomplete list and the lookup all draw on the same rows.
        View.RowFilter = "StatusType = 9"
        View.Sort = "StatusValue ASC"
        For Each drv As DataRowView In View
            ' The text offered is column index 2, while GetLangRef matches on StatusValue, so a
            ' chosen language resolves only where those columns agree.
            Source.Add(drv(2).ToString)
        Next
        View.Dispose()
        ' set autocompletion of the language text box to use source
        TextBox9.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox9.AutoCompleteSource = AutoCompleteSource.CustomSource
        TextBox9.AutoCompleteCustomSource = Source

        ' similar for NATIONALITY FIELDS values come from nationalities table
        Dim NatSource As New AutoCompleteStringCollection
        Dim Nats As DataView
        Nats = RRdata.menuSource.Nationalities
        For Each r As DataRowView In Nats
            NatSource.Add(r("StatusValue").ToString)
        Next
        Nats.Dispose()

        ' set autocompletion of Nationality and nationality2 to use source
        TextBox1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox1.AutoCompleteSource = AutoCompleteSource.CustomSource
        TextBox1.AutoCompleteCustomSource = NatSource
        TextBox2.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox2.AutoCompleteSource = AutoCompleteSource.CustomSource
        TextBox2.AutoCompleteCustomSource = NatSource

        TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Nationality"))
        TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "Nationality2"))

        ' Hides the language menu button when IsCoreCompany is set.
        If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then Button4.Visible = False
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If String.IsNullOrEmpty(TextBox9.Text) Then
            Exit Sub
        End If
        ' Contains compares strings exactly, so "English" and "english" can both be listed.
        If Not ListBox1.Items.Contains(TextBox9.Text) Then ListBox1.Items.Add(TextBox9.Text)
    End Sub
    Private Sub AddLanguages()
        Dim langCode As String
        Try
            For Each Lang As String In ListBox1.Items
                langCode = GetLangRef(Lang)
                ' A name with no matching Status row is skipped without any message.
                If String.IsNullOrEmpty(langCode) Then Continue For
                ' Skips the language when AttachmentsTable already holds a type 42 row with this
                ' Ref, so confirming again adds no duplicate.
                If Datasource.AttachmentsTable.Select(String.Format("Ref = '{0}' AND AttachmentType=42", langCode)).Length > 0 Then Continue For
                Dim dsRow As DataRow = dsData.Tables("Attachments").NewRow()
                ' Column 0 gets a fresh key from the factory, and column 1 ties the row to the
                ' contact.
                dsRow(0) = RSObjectModel.Application.Factory.GetStringKey
                dsRow(1) = contactId
                dsRow("Type") = 0
                dsRow("AttachmentType") = 42
                dsRow("Ref") = GetLangRef(Lang)
                dsData.Tables("Attachments").Rows.Add(dsRow)
            Next
        Catch ex As Exception
            ' Rows added before the failure stay in the table.
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns column 0 of the first type 9 row whose StatusValue matches after trimming and
    ''' lowercasing, so " English " matches "english"; returns an empty string when nothing matches.
    ''' </summary>
    Private Function GetLangRef(lang As String) As String
        For Each r As DataRow In RSObjectModel.Application.CustomTables.Tables.Item("Status").rows
            If CInt(r("StatusType")) = 9 Then
                If String.Equals(lang.ToLower.Trim, r("StatusValue").ToString.ToLower.Trim) Then Return r(0).ToString
            End If
        Next
        Return String.Empty
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.OK
        ' Commits the bound nationality edits before the language rows are added and the dialog
        ' closes.
        BindingSource1.EndEdit()
        AddLanguages()

        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        BindingSource1.CancelEdit()
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Source As DataView = New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status"))
        Source.RowFilter = "StatusType = 9"
        ' With more than 30 languages, the user is told to use autocomplete instead.
        If Source.Count > 30 Then
            MessageBox.Show("Too many languages for a menu - enter characters in the text box")
            Source.Dispose()
            Return
        End If
        Source.Sort = "StatusValue ASC"

        If ContextMenu1 Is Nothing Then
            ContextMenu1 = New ContextMenu
        Else
            ' Clearing the old items stops entries piling up when the menu is opened more than
            ' once.
            ContextMenu1.MenuItems.Clear()
        End If

        For Each dr As DataRowView In Source
            ContextMenu1.MenuItems.Add(dr(2).ToString, New EventHandler(AddressOf OnLanguageSelected))
        Next
        Source.Dispose()
        ContextMenu1.Show(TextBox9, New Point(10, 10))
    End Sub
    Private ContextMenu1 As ContextMenu
    Private Sub OnLanguageSelected(sender As Object, e As EventArgs)
        TextBox9.Text = sender.text
        ' ContextMenu1 is set to Nothing so the next Button4 click builds a new menu, and the old
        ' one is disposed after use.
        Dim usedMenu As ContextMenu = ContextMenu1
        ContextMenu1 = Nothing
        If Not ListBox1.Items.Contains(sender.text) Then
            ListBox1.Items.Add(sender.text)
            ' The text box is cleared only when the language was newly added; an already listed
            ' choice stays visible.
            TextBox9.Text = String.Empty
        End If
        If usedMenu IsNot Nothing Then usedMenu.Dispose()
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        ' Pressing Enter adds the typed text just like the add button.
        If e.KeyData = Keys.Enter Then
            If Not ListBox1.Items.Contains(TextBox9.Text) Then
                ListBox1.Items.Add(TextBox9.Text)
                TextBox9.Text = String.Empty
            End If
        End If
    End Sub
End Class
