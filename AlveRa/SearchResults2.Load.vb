' Shows search results in a grid bound to the active document's data set and keeps it in step with
' the search controller's events. The constructor takes the controller and data source from the
' application's active document, registers the form with the data source, styles the grid, binds
' it and subscribes to the controller's events. Load reads the embargo column and the core-company
' flag for later use. CloseDown undoes this by removing the controller and grid handlers, dropping
' the shared references and closing the form.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports SendGrid.Helpers.Mail
Imports CVXtractorService

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form

    Private haveGotLogs As New ArrayList

    Private candidateStatus As New Hashtable
    ''' <summary>
    ''' Copied from Settings.HasRestricted in the constructor; nothing in this file sets it back to
    ''' False.
    ''' </summary>
    Private hasRestricted As Boolean = False  'When restricted candidate with rating removed
    Private historicDate As Date = Date.Parse("2000-01-01")

    Private iCurrentPosition As Integer = -1
    Private ignoreNewsletterList As New List(Of String)

    Private isFromLocalFile As Boolean = False

    Private resultsFile As String = ""
    Private attachmentKey As String = ""
    Private embargoCheck As Boolean = False
    Private statusMarkers As Boolean = False
    Private IsCore As Boolean = False
    Private prevIndex As Integer = 0
    Private prevCount As Integer = 1
    Private eshotCSVFile As Boolean = False


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Controller = DirectCast(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).Controller
        Datasource = DirectCast(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        ' Registers this form with the data source so the data source holds a reference to it.
        Datasource.RegisterForClose(Me)
        dsData = Datasource.GetDataSet
        ' With DataMember left as Nothing the binding source points at the whole data set rather
        ' than one table, so the grid shows no rows until a table name is given.
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = Nothing
        ' The grid is styled and given its row template before it is bound on the next line.
        SetDataGrid()
        DataGridView1.DataSource = BindingSource1
        If DirectCast(RSObjectModel.Application.Settings, Settings).HasRestricted = True Then
            hasRestricted = True
        End If
        ' Each controller handler added here has a matching RemoveHandler in CloseDown; an
        ' unmatched one would let the controller keep the form alive and call into it after it
        ' closes.
        AddHandler Controller.ActiveTableChanged, AddressOf OnTableChanged
        AddHandler Controller.ClearResults, AddressOf Me.Clear
        AddHandler Controller.ShowResultsPanel, AddressOf OnShowResults
        AddHandler DataGridView1.RowPostPaint, AddressOf DataGridView1_RowPostPaint
        AddHandler Controller.PeriodResults, AddressOf OnPeriodResults
        AddHandler Controller.SelectedConsultant, AddressOf OnSelectedConsultant
        AddHandler Controller.AllResults, AddressOf OnAllResults


    End Sub

    Private Sub SearchResults2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Embargo checks are turned on only when the contacts table actually has an Embargoed
        ' column.
        If Datasource.ContactsTable.Columns.Contains("Embargoed") Then embargoCheck = True
        ' A distance of zero collapses the first panel of the split container when the form opens.
        SplitContainer1.SplitterDistance = 0
        NumericUpDown1.Maximum = 2000
        If DirectCast(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
            IsCore = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the status view and detaches handlers before nulling Controller, because
    ''' RemoveHandler needs the live controller reference.
    ''' </summary>
    Public Sub CloseDown()


        If dvStatus IsNot Nothing Then
            dvStatus = Nothing
        End If

        RemoveHandler Controller.ActiveTableChanged, AddressOf OnTableChanged
        RemoveHandler Controller.ClearResults, AddressOf Me.Clear
        RemoveHandler Controller.ShowResultsPanel, AddressOf OnShowResults

        RemoveHandler DataGridView1.RowPostPaint, AddressOf DataGridView1_RowPostPaint
        RemoveHandler DataGridView1.CellFormatting, AddressOf DataGridView1_CellFormatting
        RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        RemoveHandler DataGridView1.UserDeletingRow, AddressOf DataGridView1_UserDeletingRow
        RemoveHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
        RemoveHandler DataGridView1.Click, AddressOf DataGridView1_Click
        RemoveHandler DataGridView1.DragEnter, AddressOf DataGridView1_DragEnter
        RemoveHandler DataGridView1.DragDrop, AddressOf DataGridView1_DragDrop

        RemoveHandler Controller.PeriodResults, AddressOf OnPeriodResults
        RemoveHandler Controller.SelectedConsultant, AddressOf OnSelectedConsultant
        RemoveHandler Controller.AllResults, AddressOf OnAllResults

        Datasource = Nothing
        Controller = Nothing
        Model = Nothing

        activeSearch = Nothing
        Close()
    End Sub

    Private Sub SetDataGrid()
        With Me.DataGridView1
            ' Copying starts out disabled and is re-enabled further down only for users allowed to
            ' export.
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .DefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            .BorderStyle = BorderStyle.None
            .ReadOnly = True
            .AllowUserToDeleteRows = True
            .AllowUserToAddRows = False
            .AllowDrop = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = True
            .BackgroundColor = Color.White
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Every row the grid creates is cloned from this numbered row template.
            .RowTemplate = New DataGridViewNumberedRow
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.FromArgb(225, 229, 249)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro

        End With
        ' Looks up the current user's row by primary key in the custom Users table.
        Dim row As DataRow = DirectCast(RSObjectModel.Application.CustomTables, DataSet).Tables("Users").Rows.Find(RRdata.userId)
        ' A null AllowExport is written back as False, so later reads of that field see a Boolean.
        If row.IsNull("AllowExport") Then row("AllowExport") = False
        ' Exporting users can copy rows with header text included; everyone else keeps copying
        ' disabled.
        If CBool(row("AllowExport")) Then
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Else
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        End If

    End Sub

End Class
