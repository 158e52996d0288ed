' Edits the status flags and notes of one shortlist row, identified by Id. When fromBedo is true
' it edits that row inside the active document's shared DataSet; otherwise it edits a copy fetched
' from the data server by ShortlistId. Load positions BindingSource1 on the row, replaces nulls
' with False, binds seven check boxes and the notes box, then attaches a logging handler to six
' check boxes. Each change to those six writes log entries through the document's data object and
' keeps what CreateLog returns in logRefs. Button1 commits the edit, saving the fetched table when
' not in shared mode; Button2 cancels it and removes those log rows from LogItems.
Imports System.Data.SqlClient
Imports System.ComponentModel
Public Class SetStatus
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Row key: matched against the ShortListId column on load and passed to Rows.Find as the
    ''' primary key of CandidatesList2 when logging.
    ''' </summary>
    Dim shortListId As String
    Dim dt As DataTable
    ''' <summary>
    ''' Holds one value per log written in this session, so Button2 can find and delete those
    ''' LogItems rows again.
    ''' </summary>
    Dim logRefs As New ArrayList
    Dim useBedo As Boolean
    Public Sub New(ByVal Id As String, ByVal fromBedo As Boolean)
        InitializeComponent()
        shortListId = Id
        useBedo = fromBedo
        ' The data object and its DataSet are taken once, at construction, from whichever document
        ' is active at that moment.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet

    End Sub
    Private Sub SetStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If useBedo Then
            BindingSource1.DataSource = dsData
            BindingSource1.DataMember = "CandidatesList2"
            ' Find returns -1 when no row matches, and the form closes before anything is bound.
            Dim pos As Integer = BindingSource1.Find("ShortListId", shortListId)
            If pos < 0 Then
                Me.Close()
                Return
            End If
            BindingSource1.Position = pos
        Else
            ' Single quotes are doubled so an Id such as O'Neil stays inside the literal as
            ' 'O''Neil'; a Nothing Id becomes an empty string.
            dt = RRdata.DataServer.SelectFromTable("CandidatesList2", $"ShortlistId = '{If(shortListId, "").Replace("'", "''")}'")
            BindingSource1.DataSource = dt
            BindingSource1.Position = 0
            If dt Is Nothing Then
                Me.Close()
                Return
            End If
            If dt.Rows.Count = 0 Then
                Me.Close()
                Return
            End If
        End If
        ' DisplayName is copied once rather than bound, so it is read-only here.
        TextBox1.Text = BindingSource1.Current("DisplayName").ToString
        ' Nulls are cleared before binding so every Checked binding receives a Boolean.
        ClearNulls()
        CheckBox1.DataBindings.Add(New Binding("Checked", BindingSource1, "CVSent"))
        CheckBox2.DataBindings.Add(New Binding("Checked", BindingSource1, "Offered"))
        CheckBox3.DataBindings.Add(New Binding("Checked", BindingSource1, "Withdrawn"))
        CheckBox4.DataBindings.Add(New Binding("Checked", BindingSource1, "Accepted"))
        CheckBox5.DataBindings.Add(New Binding("Checked", BindingSource1, "Rejected"))
        CheckBox6.DataBindings.Add(New Binding("Checked", BindingSource1, "RejectedOffer"))
        CheckBox7.DataBindings.Add(New Binding("Checked", BindingSource1, "NotInterested"))
        RichTextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Notes"))
        RichTextBox1.Focus()
        ' CheckBox1 (CVSent) gets no handler, so changing it writes no log. The handlers are
        ' attached after binding so that values pushed in while binding are not logged.
        AddHandler CheckBox2.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler CheckBox3.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler CheckBox4.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler CheckBox5.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler CheckBox6.CheckedChanged, AddressOf CheckBox_CheckedChanged
        AddHandler CheckBox7.CheckedChanged, AddressOf CheckBox_CheckedChanged
    End Sub
    ''' <summary>
    ''' Columns 15, 20, 16, 14 and 8 are addressed by position, so this depends on the column order
    ''' of CandidatesList2. EndEdit commits the replaced values, so a later CancelEdit does not
    ''' bring the nulls back.
    ''' </summary>
    Private Sub ClearNulls()
        If BindingSource1.Current(15) Is DBNull.Value Then
            BindingSource1.Current(15) = False
        End If
        If BindingSource1.Current(20) Is DBNull.Value Then
            BindingSource1.Current(20) = False
        End If
        If BindingSource1.Current(16) Is DBNull.Value Then
            BindingSource1.Current(16) = False
        End If
        If BindingSource1.Current(14) Is DBNull.Value Then
            BindingSource1.Current(14) = False
        End If
        If BindingSource1.Current(8) Is DBNull.Value Then
            BindingSource1.Current(8) = False
        End If
        If BindingSource1.Current("NotInterested") Is DBNull.Value Then
            BindingSource1.Current("NotInterested") = False
        End If
        If BindingSource1.Current("RejectedOffer") Is DBNull.Value Then
            BindingSource1.Current("RejectedOffer") = False
        End If
        BindingSource1.EndEdit()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Handlers go first, so value changes caused by committing or closing create no further
        ' logs.
        Removehandlers()
        BindingSource1.EndEdit()
        ' In shared mode the edit stays in dsData and nothing is saved here; otherwise the fetched
        ' table is wrapped in a DataSet for SaveData.
        If Not useBedo Then
            Dim ds As DataSet = New DataSet
            ds.Tables.Add(dt)
            RRdata.DataSave.SaveData(ds)
        End If
        BindingSource1.Dispose()
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Removehandlers()
        BindingSource1.CancelEdit()
        ' Each remembered value is looked up by LogItems' primary key; values with no matching row
        ' are skipped.
        If logRefs.Count > 0 Then
            For Each l As String In logRefs
                Dim r As DataRow = dsData.Tables("LogItems").Rows.Find(l)
                If r IsNot Nothing Then
                    dsData.Tables("LogItems").Rows.Remove(r)
                End If
            Next
        End If
        BindingSource1.Dispose()
        Me.Close()
    End Sub

    Private Sub Removehandlers()
        RemoveHandler CheckBox2.CheckedChanged, AddressOf CheckBox_CheckedChanged
        RemoveHandler CheckBox3.CheckedChanged, AddressOf CheckBox_CheckedChanged
        RemoveHandler CheckBox4.CheckedChanged, AddressOf CheckBox_CheckedChanged
        RemoveHandler CheckBox5.CheckedChanged, AddressOf CheckBox_CheckedChanged
        RemoveHandler CheckBox6.CheckedChanged, AddressOf CheckBox_CheckedChanged
        RemoveHandler CheckBox7.CheckedChanged, AddressOf CheckBox_CheckedChanged
    End Sub
    ''' <summary>
    ''' Both checking and unchecking log, always using the row found in the shared DataSet. With
    ''' DisplayName A, Company B and ClientName C, ticking CheckBox2 gives the summary "A Offered
    ''' for position at B (C)". One log is always written against ContactId, plus one each for
    ''' ClientId and JobNumber when they are non-empty, so there are up to three logs per change.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs)
        Dim r As DataRow = dsData.Tables("CandidatesList2").Rows.Find(shortListId)
        If r IsNot Nothing Then
            Dim msg As String = ""
            Try
                If sender Is CheckBox2 Then
                    msg = " Offered for position at "
                ElseIf sender Is CheckBox3 Then
                    msg = " Withdrawn for position at "
                ElseIf sender Is CheckBox4 Then
                    msg = " Accepted for position at "
                ElseIf sender Is CheckBox5 Then
                    msg = " Rejected for position at "
                ElseIf sender Is CheckBox6 Then
                    msg = " Rejected Offer for position at "
                ElseIf sender Is CheckBox7 Then
                    msg = " Not Interested in position at "
                End If
                Dim summary As String = r("DisplayName") + msg + r("Company").ToString + " (" + r("ClientName") + ")"
                logRefs.Add(Datasource.CreateLog(EnumLogCategory.Contact, CStr(r("ContactId")), summary, "", 1, Date.Now, ""))
                If Not r("ClientId").ToString = "" Then
                    logRefs.Add(Datasource.CreateLog(EnumLogCategory.Contact, CStr(r("ClientId")), summary, "", 1, Date.Now, ""))
                End If
                If Not r("JobNumber").ToString = "" Then
                    logRefs.Add(Datasource.CreateLog(EnumLogCategory.Vacancy, CStr(r("JobNumber")), summary, "", 1, Date.Now, ""))
                End If
            Catch ex As Exception
                ' Any exception is shown as text; logs already created before the failure stay in
                ' logRefs.
                MessageBox.Show("SetStatus error " + ex.ToString)
            End Try
        End If
    End Sub

End Class
