''' <summary>
''' Lets the user paste free text, scan it for known skill names and their aliases, and collect the
''' skills found in an embedded PreviewSkills tray. The load handler hosts the tray inside Panel1
''' and hooks one-shot KeyDown and MouseDown handlers that clear the box on the first keystroke or
''' click. The scan link walks each skill and its aliases, calling the recursive FindText, which
''' shares LastOccurrence, bFoundText and the hit counters with the scan loop through fields. OK
''' calls AddSkills on the tray before closing, while Cancel closes without it.
''' </summary>
Public Class SkillsPaste
    Private contactId As String
    Private dsData As DataSet
    Private skillsTray As PreviewSkills
    Private skillsCount As Integer = 0
    Private LastOccurrence As Integer
    Private sSearchText As String
    Private bFoundText As Boolean
    Private skillHits As Integer
    ''' <summary>
    ''' Never reset, so only the first match since the form opened scrolls into view, not the first
    ''' match of each scan.
    ''' </summary>
    Private findHits As Integer
    Private Datasource As BusinessComponent
    Private findOption As RichTextBoxFinds = RichTextBoxFinds.WholeWord

    Public Sub New(ByVal Id As String, ByRef bedo As BusinessComponent)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        contactId = Id
        Datasource = bedo
        dsData = Datasource.GetDataSet
    End Sub


    Private Sub SkillsPaste_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RichTextBox1.CanPaste(DataFormats.GetFormat(DataFormats.Text))
        skillsTray = New PreviewSkills(Datasource)
        With skillsTray
            .TopLevel = False
            .Dock = DockStyle.Fill
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            .Show()
        End With
        Panel1.Controls.Add(skillsTray)
        ' Each handler removes both hooks, so the clear happens once; pasting through the link
        ' also unhooks them so pasted text is not wiped.
        AddHandler RichTextBox1.KeyDown, AddressOf RichTextBox1_KeyDown
        AddHandler RichTextBox1.MouseDown, AddressOf RichTextBox1_MouseDown
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        skillsTray.AddSkills()
        skillsTray.Dispose()
        skillsTray = Nothing
        dsData = Nothing
        Panel1.Controls.Clear()
        RichTextBox1.Dispose()
        Datasource = Nothing
        DialogResult = DialogResult.OK
        Close()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        skillsTray.Dispose()
        skillsTray = Nothing
        dsData = Nothing
        RichTextBox1.Dispose()
        Panel1.Controls.Clear()
        Datasource = Nothing
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        RemoveHandler RichTextBox1.KeyDown, AddressOf RichTextBox1_KeyDown
        RemoveHandler RichTextBox1.MouseDown, AddressOf RichTextBox1_MouseDown
        RichTextBox1.Clear()
        RichTextBox1.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
        ' Clears first and inserts only the clipboard's plain-text format, so any formatting from
        ' the source is dropped.
        RichTextBox1.SelectedText = Clipboard.GetDataObject().GetData(DataFormats.Text, False)
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        RichTextBox1.Select()
        If RichTextBox1.TextLength = 0 Then Exit Sub
        skillsCount = 0
        skillsTray.Clear()
        Dim rowSkill As DataRowView = Nothing
        Dim rowSynonym As DataRowView = Nothing
        Try
            Dim skillsView As New DataView(CType(RSObjectModel.Application.CustomTables.Tables.Item("SkillAliases"), DataTable))
            For Each rowSkill In RRdata.menuSource.Skills(0, "*")
                ' Only skills with SkillType 0 are scanned.
                If rowSkill("SkillType") <> 0 Then Continue For
                bFoundText = False
                LastOccurrence = 0
                ' skillHits is reset per skill but not per alias, so the count given to the tray
                ' sums matches of the name and all its aliases, while skillsCount rises once per
                ' term found at least once.
                skillHits = 0
                If FindText(rowSkill(1).ToString.Trim) Then skillsCount += 1
                ' Narrows the alias table to this skill's rows, reusing one view for every skill.
                skillsView.RowFilter = $"SkillId = '{rowSkill(0).ToString}'"
                If skillsView.Count > 0 Then
                    For Each rowSynonym In skillsView
                        bFoundText = False
                        LastOccurrence = 0
                        If FindText(rowSynonym(2).ToString.Trim) Then skillsCount += 1
                    Next
                End If
                ' Skills with no match in name or aliases are left out of the tray.
                If skillHits > 0 Then skillsTray.Add(rowSkill(1).ToString.Trim.ToLower, rowSkill(0), skillHits)
            Next
            skillsView.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Function FindText(Text As String) As Boolean
        ' Find selects each match, so this line on the next call, including the final failing one,
        ' turns the previous match blue.
        RichTextBox1.SelectionColor = Color.Blue
        ' Whole-word search from LastOccurrence, recursing past each hit: for "sql and sql", Find
        ' gives 0, then from 1 gives 8, then from 9 gives -1, so depth equals the number of
        ' matches.
        LastOccurrence = RichTextBox1.Find(Text, LastOccurrence, findOption)
        If LastOccurrence >= 0 Then
            findHits += 1
            skillHits += 1
            If findHits = 1 Then RichTextBox1.ScrollToCaret()
            bFoundText = True
            LastOccurrence += 1
            FindText(Text)
        End If
        ' Callers reset bFoundText to False before each term, so this reports whether that term
        ' matched at all.
        Return bFoundText
    End Function

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        skillsTray.Clear()
    End Sub

    Private Sub RichTextBox1_KeyDown(sender As Object, e As KeyEventArgs)
        RemoveHandler RichTextBox1.KeyDown, AddressOf RichTextBox1_KeyDown
        RemoveHandler RichTextBox1.MouseDown, AddressOf RichTextBox1_MouseDown
        ' Clears the box and resets its font and colour before the user's first input.
        RichTextBox1.Clear()
        RichTextBox1.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
        RichTextBox1.ForeColor = Color.Black
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        RichTextBox1.Clear()
    End Sub

    Private Sub RichTextBox1_MouseDown(sender As Object, e As MouseEventArgs)
        RemoveHandler RichTextBox1.KeyDown, AddressOf RichTextBox1_KeyDown
        RemoveHandler RichTextBox1.MouseDown, AddressOf RichTextBox1_MouseDown
        RichTextBox1.Clear()
        RichTextBox1.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
        RichTextBox1.ForeColor = Color.Black
    End Sub
End Class
