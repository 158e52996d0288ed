' Lets the user show or hide the columns of a grid passed in by the caller. For contact and
' company listings, it also records each shown column as a row in the caller's Attachments table.
' The constructor maps Clients and Candidates to the Contacts table. Load builds a filtered view
' over Attachments and fills the checklist from the grid's current column visibility. Each check
' change then toggles the column and adds or deletes its setting row. All changes go straight into
' the caller's grid and dataset, and Button1 only closes the form.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Drawing
Imports AlveRa.RRData

Public Class JobsColumns
    Dim dsData As DataSet
    Dim DataGridview1 As DataGridView
    Dim searchType As String   ' not always the same as the table name
    Dim dvColumns As DataView
    Dim currentTable As String
    Dim settingId As Integer
    Dim listingEnum As Integer   '  allows save of layout dependent on active listing
    Dim fillBrush As System.Drawing.Drawing2D.LinearGradientBrush
    Dim Datasource As BusinessComponent

    ''' <summary>
    ''' The grid and dataset are the caller's own objects, so column visibility and setting rows
    ''' changed here are seen by the caller.
    ''' </summary>
    Sub New(ByRef dg As DataGridView, ByRef ds As DataSet,
                       tbl As String, listEnum As Integer)
        InitializeComponent()
        dsData = ds
        DataGridview1 = dg
        ' Clients and Candidates both store settings as Contacts, while searchType keeps the name
        ' that was passed in.
        If (tbl = "Clients" Or tbl = "Candidates") Then
            currentTable = "Contacts"
        Else
            currentTable = tbl
        End If
        searchType = tbl
        listingEnum = listEnum
    End Sub

    Private Sub JobsColumns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case searchType
            Case "Clients"
                settingId = 9
            Case "Candidates"
                settingId = 10
            Case "Companies"
                settingId = 8
            Case "Vacancies"
                settingId = 11
        End Select


        ' dvColumns exists only for Contacts and Companies, which is why ItemCheck repeats this
        ' same test before calling AddSetting or RemoveSetting.
        If (currentTable = "Contacts" Or currentTable = "Companies") Then
            CheckBox1.Visible = True
            Dim attach As DataTable = dsData.Tables("Attachments")
            dvColumns = New DataView(attach)
            ' Settings are keyed by listingEnum, so each listing keeps its own column layout.
            dvColumns.RowFilter = String.Format("AttachmentType = '{0}'", listingEnum)
        End If
        For Each col As DataGridViewColumn In DataGridview1.Columns
            If DataGridview1.Columns(col.Name).Visible Then
                CheckedListBox1.Items.Add(col.Name, CheckState.Checked)
            Else
                CheckedListBox1.Items.Add(col.Name, False)
            End If
        Next
    End Sub

    Private Sub AddSetting(ByVal name As String)
        ' Narrows the view to this column and listing, so a row is added only when none exists
        ' yet. Checking the same column twice therefore never duplicates it. For example, a name
        ' of " Email " is stored with Ref 'Email'.
        dvColumns.RowFilter = String.Format("Ref = '{0}' AND AttachmentType = '{1}'", name.Trim, listingEnum)
        If dvColumns.Count <= 0 Then
            Dim drv As DataRowView = dvColumns.AddNew
            drv.Item(0) = RSObjectModel.Application.Factory.GetStringKey
            drv.Item("Type") = 3
            drv.Item("AttachmentType") = listingEnum
            drv.Item("Id") = RRData.userId
            drv.Item("Ref") = name.Trim   ' faster than finding the setting Id
            ' Commits the new row into the underlying Attachments table.
            drv.EndEdit()
        End If

    End Sub

    Private Sub RemoveSetting(ByVal name As String)
        ' Deletes only the first matching row. The filter stays narrowed afterwards, and the next
        ' call replaces it.
        dvColumns.RowFilter = String.Format("Ref = '{0}' AND AttachmentType = '{1}'", name.Trim, listingEnum)
        If dvColumns.Count <> 0 Then
            dvColumns(0).Delete()
        End If
    End Sub

    Protected Overrides Sub OnPaintBackground(pevent As PaintEventArgs)
        Dim g As Graphics = pevent.Graphics
        ' Disposes the previous brush so only one is held, then builds a new one sized to the
        ' current client area.
        If Me.fillBrush IsNot Nothing Then Me.fillBrush.Dispose()
        Me.fillBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Color.Gainsboro, Color.WhiteSmoke, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        g.FillRectangle(Me.fillBrush, 0, 0, ClientSize.Width, ClientSize.Height)
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the state changes, so e.NewValue rather than the list's checked state
    ''' decides the action. Any error, such as no grid column having that name, is swallowed and
    ''' leaves the grid unchanged.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        Try
            Dim name As String = CheckedListBox1.Items.Item(e.Index).ToString
            If e.NewValue = CheckState.Checked Then
                DataGridview1.Columns(name).Visible = True
                If (currentTable = "Contacts" Or currentTable = "Companies") Then
                    AddSetting(name)
                End If
            Else
                DataGridview1.Columns(name).Visible = False
                If (currentTable = "Contacts" Or currentTable = "Companies") Then
                    RemoveSetting(name)
                End If

            End If

        Catch
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
