''' <summary>
''' Shows one company's placements in a read-only grid, with a CompanyPlacePresenter supplying the
''' data. The constructor creates the presenter, which then hears company events. On Load, the form
''' marks itself loaded and asks the presenter for data. That data arrives through the DataSource
''' setter and the column setup, and the grid styling is applied after it.
''' </summary>
Public Class CompanyPlacements
    Dim Presenter As CompanyPlacePresenter
    Dim formLoaded As Boolean = False
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Presenter = New CompanyPlacePresenter(Me)

    End Sub

    Private Sub CompanyPlacements_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The flag is set before the data is requested. From then on, the presenter's event
        ' handlers reload directly instead of waiting.
        formLoaded = True
        Presenter.Formloaded()
        With Me.DataGridView1
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            .AllowDrop = False
            .AllowUserToAddRows = False
            .ReadOnly = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
        End With


    End Sub

    ''' <summary>
    ''' Binding goes through BindingSource1, so sorting happens there. SetCols expects the column
    ''' names returned by the presenter's query.
    ''' </summary>
    Public WriteOnly Property DataSource As DataTable
        Set(ByVal value As DataTable)
            BindingSource1.DataSource = value
            Me.DataGridView1.DataSource = BindingSource1
            SetCols()
        End Set
    End Property

    Public ReadOnly Property IsLoaded As Boolean
        Get
            Return formLoaded
        End Get
    End Property

    Private Sub SetCols()
        Dim dateStyle As New DataGridViewCellStyle
        ' The format gives a two-digit day, a short month name and a four-digit year.
        dateStyle.Format = "dd MMM yyyy"
        With Me.DataGridView1
            .Columns("PlacementId").Visible = False
            .Columns("DisplayName").HeaderText = "Candidate"
            .Columns("Username").HeaderText = "Consultant"
            .Columns("DatePlaced").DefaultCellStyle = dateStyle
            .Columns("StartDate").DefaultCellStyle = dateStyle

            ' The sort is set again on every assignment, and it lists the latest start dates
            ' first.
            BindingSource1.Sort = "StartDate DESC"

        End With
    End Sub
End Class
