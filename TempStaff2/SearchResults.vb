' Shows a grid of operatives returned by a search and lets the user open one as a contact, or text
' or email the selected rows about a job. The constructor stores the controller and result table,
' and Load binds that table through BindingSource1 before SetGrid hides all but a few of the bound
' columns. The caller sets PrimarySkill, StartDate, ShiftHours and Shift, which fill the
' placeholders of the job template used by both sending buttons. The text button gathers and
' normalises each selected operative's mobile, shows a quick-text dialog and logs one SMS per
' contact. CloseRequested drops the controller and disposes the binding source.
Imports System.Text
Imports RSObjectModel

Public Class SearchResults

    Private Controller1 As Controller
    '-- default values are to make life easier when opened from designer....
    Private primarySkill1 As String = ""
    ''' <summary>
    ''' When never set, this keeps Date's default of 1 January in year 1, so the message's "MMM dd"
    ''' date reads as January 01 in the current culture's month abbreviation.
    ''' </summary>
    Private startDate1 As Date
    ''' <summary>
    ''' Only stored and exposed through EndDate; no message or grid step in this class reads it.
    ''' </summary>
    Private endDate1 As Date
    ''' <summary>
    ''' Used for the [Shift] placeholder in the text message, while the email uses shift1 instead.
    ''' </summary>
    Private shiftHours1 As String = ""
    Private shift1 As String = ""
    ''' <summary>
    ''' Held until Load binds it, so the grid stays empty until the form loads.
    ''' </summary>
    Private dtResults As DataTable
    '=========================================================================================================================
    '=========================================================================================================================
    Public Sub New(ctrl As Controller, dt As DataTable)

        '-- This call is required by the designer.
        '=======================================
        InitializeComponent()
        '=======================================

        '-- Add any initialization after the InitializeComponent() call.

        '-------------------------
        dtResults = dt
        ' Kept for mobile lookups and SMS logging, and set to Nothing again by CloseRequested.
        Controller1 = ctrl
        '-------------------------
    End Sub
    '=====================================================================================================================
    Private Sub SearchResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '--------------------------------------------------------
        BindingSource1.DataSource = dtResults
        DataGridView1.DataSource = BindingSource1
        ' Must follow the binding because SetGrid finds columns by name, and those columns only
        ' exist once they are generated from dtResults; a table without one of the named columns
        ' makes Columns(name) return Nothing and the Visible assignment throw.
        Call SetGrid()
        ' Counted after SetGrid has turned off the new-row placeholder, so the status shows data
        ' rows only.
        Call Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString & " Operatives")
        '---------------------------------------------------------
    End Sub
    '=======================================================================================
    Public Property PrimarySkill As String
        Get
            Return primarySkill1
        End Get
        Set(value As String)
            primarySkill1 = value
        End Set
    End Property
    Public Property StartDate As Date
        Get
            Return startDate1
        End Get
        Set(value As Date)
            startDate1 = value
        End Set
    End Property
    Public Property EndDate As Date
        Get
            Return endDate1
        End Get
        Set(value As Date)
            endDate1 = value
        End Set
    End Property
    Public Property ShiftHours As String
        Get
            Return shiftHours1
        End Get
        Set(value As String)
            shiftHours1 = value
        End Set
    End Property
    Public Property Shift As String
        Get
            Return shift1
        End Get
        Set(value As String)
            shift1 = value
        End Set
    End Property
    '=====================================================================================================================
    Private Sub SetGrid()
        '-----------------------------
        With DataGridView1
            '-----------------------------
            .AllowDrop = True
            .BackgroundColor = Color.FromArgb(237, 237, 237)
            .ReadOnly = False                                                               '--- ReadOnly  => No column can be edited
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .RowHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .BackgroundColor = Color.WhiteSmoke
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .GridColor = Color.FromArgb(208, 194, 159)
            ' Multiple selection is what lets both sending buttons address several operatives at
            ' once.
            .MultiSelect = True
            ' Copied cells always carry the header row, so pasted data keeps its column names.
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            '-----------------------------
            For Each col As DataGridViewColumn In DataGridView1.Columns
                ' Every generated column starts hidden, so only the names listed below show,
                ' whatever else the result table holds.
                col.Visible = False
            Next
            '-------------------------------------------------------------------------------------------
            With DataGridView1
                .Columns("DisplayName").Visible = True
                .Columns("SubLocation").Visible = True
                .Columns("Distance").Visible = True
                .Columns("MobileTel").Visible = True
                .Columns("Email").Visible = True
                .Columns("PrevAssigned").Visible = True
                .Columns("KeySkills").Visible = True
                '-------------------------------------------------------------------------------------
                .Columns("DisplayName").HeaderText = "Name"
            End With
        End With
        '=========================================================================================================================
    End Sub
    '===============================================================================================================================
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        '--------------------------------------------------------------------------------------------------------
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' Uses the first entry of SelectedRows; the grid's row index doubles as the BindingSource1
        ' position because the grid is bound to it.
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        Call Application.Factory.ShowContact(BindingSource1(i).Item("ContactId").ToString, BindingSource1(i).Item("DisplayName").ToString, 2)
        '------------------------------------------------------------------------------------------------------
    End Sub
    '================================================================================================================================
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        '-----------------------------------------------------------------
        Dim mobileTels As New StringBuilder
        Dim msg As New StringBuilder
        Dim productExists As Boolean = True
        '-----------------------------------------------------------------
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        '-----------------------------------------------------_______________________
        '-- get base message text and conditioning
        Dim msgTxt As String = Application.DataService.DataFiles.GetFileAsString("Templates\Documents\DoYouWantThisJob.txt")
        If String.IsNullOrEmpty(msgTxt) = False Then
            msg.Append(msgTxt)
            ' StringBuilder.Replace swaps every occurrence, so a token used twice in the template
            ' is filled both times.
            msg.Replace("[PrimarySkill]", Me.PrimarySkill)
            msg.Replace("[Date]", Me.StartDate.ToString("MMM dd"))
            msg.Replace("[Shift]", Me.ShiftHours)
        Else
            ' Without a template, the text opens with a bare greeting and the job details are left
            ' out.
            msg.Append("Hi" & Environment.NewLine)
        End If
        '-- determine if product exists
        Dim services As DataRow() = CType(Application.CustomTables, DataSet).Tables("Services").Select("ServiceType=23")
        ' When no Services row has ServiceType 23, each number gets the operative's names appended
        ' in the loop below.
        If services.Length = 0 Then productExists = False
        '------------------------------------------------------------------------
        Try
            '---------------------------------------------------------_________________________________
            '-- get mobile for each selected row
            Dim tmpMobile As String = Nothing
            ' Only contacts whose number survived conditioning are added, so the log entries match
            ' the numbers given to the dialog.
            Dim contactIds As List(Of String) = New List(Of String)
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                tmpMobile = Controller1.OperativesModel.GetOperativesMobileTel(BindingSource1(row.Index).Item("ContactId").ToString)
                '---------------------------------------------------------
                If String.IsNullOrEmpty(tmpMobile) Then
                    ' Falls back to the Contacts record when the operatives model gives no number.
                    tmpMobile = Application.DataService.DataServer.GetItem("Contacts", BindingSource1(row.Index).Item("ContactId").ToString, "MobileTel").ToString
                End If
                '---------------------------------------------------------
                If String.IsNullOrEmpty(tmpMobile) = False Then
                    tmpMobile = MobileTelConditioning(tmpMobile)
                    If tmpMobile IsNot Nothing Then
                        mobileTels.Append(tmpMobile)
                        If productExists = False Then
                            ' Builds entries shaped as number|DisplayName|FirstName, and the comma
                            ' after each one separates recipients.
                            mobileTels.Append("|" & BindingSource1(row.Index).Item("DisplayName").ToString & "|" & BindingSource1(row.Index).Item("FirstName").ToString)
                        End If
                        mobileTels.Append(",")
                        contactIds.Add(BindingSource1(row.Index).Item("ContactId").ToString)
                    End If
                End If
                '---------------------------------------------------------
            Next
            '------------------------------------------------------
            '-- show quicktext form
            If mobileTels.Length > 0 Then mobileTels.Length -= 1
            ' The trailing comma has already been cut, so a list of one entry is just that entry;
            ' m is declared as Object, so SetText, showDialog and GetText are late-bound and
            ' resolved at run time.
            Dim m As Object
            If String.IsNullOrEmpty(mobileTels.ToString) = False Then
                m = Application.Factory.GetQuickText(mobileTels.ToString)
                m.SetText(msg.ToString)
                Dim result As DialogResult = m.showDialog()
                ' Read back after the dialog closes, so edits made in the dialog are what is
                ' logged.
                Dim txt As String = m.GetText
                m.Dispose()
                '-- send and log the text
                If result <> DialogResult.Cancel Then
                    For Each id In contactIds
                        ' This runs once for each contact that had a number, after the quick-text
                        ' dialog has closed without being cancelled.
                        Controller1.SMSLog(id, "Are you available text ?", txt)
                    Next
                End If
            Else
                ' Shown when none of the selected rows gave a usable number, even if several were
                ' selected.
                MessageBox.Show("Cannot send text - there is no mobile number for this person")
            End If
            '-----------------------------------
        Catch ex As Exception
            ' Any failure during lookup, dialog or logging ends the whole send and shows the full
            ' exception text.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    '==============================================================================================
    Private Function FormulateMessage() As String
        '----------------------------------------------
        Dim msg As New StringBuilder
        '------------------------------
        Dim msgTxt As String = Application.DataService.DataFiles.GetFileAsString("Templates\Documents\DoYouWantThisJob.txt")
        ' Same template handling as the text button, with [FirstName] blanked; an empty or missing
        ' template gives an empty string rather than a greeting.
        If String.IsNullOrEmpty(msgTxt) = False Then
            msg.Append(msgTxt)
            msg.Replace("[PrimarySkill]", Me.PrimarySkill)
            msg.Replace("[Date]", Me.StartDate.ToString("MMM dd"))
            msg.Replace("[Shift]", Me.ShiftHours)
            msg.Replace("[FirstName]", "")
            Return msg.ToString
        Else
            Return ""
        End If
    End Function
    '=================================================================================================================================
    Private Function MobileTelConditioning(rawNumber As String) As String
        '---------------------------------------------------------------------------------
        Dim trimmed As String = rawNumber.Trim
        ' Keeps digits only, so spaces, brackets and a leading plus are dropped; for example
        ' "07123 456789" becomes "07123456789".
        rawNumber = New String(trimmed.Where(Function(c) Char.IsDigit(c)).ToArray)
        '-- validate raw number
        If String.IsNullOrEmpty(rawNumber) Then Return Nothing
        If IsNumeric(rawNumber) = False Then Return Nothing
        '---------------------------------------------------------------------------------------
        '-- strip leading zero, add international dialing code
        If rawNumber.StartsWith("0") Then
            ' Swaps the leading zero for 44, e.g. "07123456789" becomes "447123456789".
            Return "44" & rawNumber.Substring(1)
        End If
        If rawNumber.StartsWith("+") Then Return rawNumber.Substring(1)
        ' A number given without its trunk zero, e.g. "7123456789", also becomes "447123456789".
        If rawNumber.StartsWith("7") Then Return "44" & rawNumber
        ' Covers input such as "+44 7123 456789", which the digit filter has already turned into
        ' "447123456789".
        If rawNumber.StartsWith("44") Then Return rawNumber
        ' Any other digit string is passed on unchanged.
        Return rawNumber
    End Function
    '===============================================================================================================================================================================
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        '------------------------------------------------
        Dim msg As New StringBuilder
        '-------------------------------------------------------------
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        '-----------------------------------------------------_______________________
        '-- get base message text and conditioning
        Dim msgTxt As String = Application.DataService.DataFiles.GetFileAsString("Templates\Documents\DoYouWantThisJob.txt")
        If String.IsNullOrEmpty(msgTxt) = False Then
            msg.Append(msgTxt)
            msg.Replace("[PrimarySkill]", Me.PrimarySkill)
            msg.Replace("[Date]", Me.StartDate.ToString("MMM dd"))
            ' The email fills [Shift] from Shift, whereas the text uses ShiftHours.
            msg.Replace("[Shift]", Me.Shift)
        Else
            ' The fallback keeps the [FirstName] token as literal text in the body handed to the
            ' email tab.
            msg.Append("Hi [FirstName]" & Environment.NewLine)
        End If
        '----------------------------------------------------------------------------------------------
        Dim mail = Application.Factory.OpenEmailTab
        mail.MailSubject("Shift Available - Please reply")
        mail.AddBody(msg.ToString)
        '----------------------------------------------------------------------------------------
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            ' Rows without an email address are skipped without any message.
            If String.IsNullOrEmpty(BindingSource1(row.Index).Item("Email").ToString) = False Then
                ' Each recipient is passed along with its ContactId, one call per selected row
                ' with an address.
                mail.Recipient(BindingSource1(row.Index).Item("ContactId").ToString, BindingSource1(row.Index).Item("Email").ToString)
            End If
        Next
        '----------------------------------------------------------------------------------------
    End Sub
    '=======================================================================================================================================================
    Public Sub CloseForm()
        '----------------------------------
        Call Me.CloseRequested()
        '-----------------------------------
    End Sub
    '================================================================================
    Public Function CloseRequested() As Boolean
        '-----------------------------------------
        Controller1 = Nothing
        ' Releases the binding the grid depends on; the result is always True, and CloseForm
        ' discards it.
        BindingSource1.Dispose()
        Return True
        '--------------------------------------
    End Function
    '=====================================================================================================================================
End Class
