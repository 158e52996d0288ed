<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Kanban2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TableColumnDefinition1 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition6 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition8 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition10 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition15 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition16 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement11 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement12 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement13 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement14 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement24 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement25 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement27 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement28 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Me.colJobTitle = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colName = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colLabel = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colStatus2 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.ColLocation = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colEmployer = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.LastUpdate = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colLastUpdate = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colATSEvent = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.TileView1 = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.colContactId = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'colJobTitle
        '
        Me.colJobTitle.Caption = "JobTitle"
        Me.colJobTitle.FieldName = "JobTitle"
        Me.colJobTitle.MinWidth = 100
        Me.colJobTitle.Name = "colJobTitle"
        Me.colJobTitle.Visible = True
        Me.colJobTitle.VisibleIndex = 2
        Me.colJobTitle.Width = 378
        '
        'colName
        '
        Me.colName.Caption = "Name"
        Me.colName.FieldName = "Name"
        Me.colName.MinWidth = 100
        Me.colName.Name = "colName"
        Me.colName.Visible = True
        Me.colName.VisibleIndex = 1
        Me.colName.Width = 378
        '
        'colLabel
        '
        Me.colLabel.Caption = "Label"
        Me.colLabel.FieldName = "Label"
        Me.colLabel.MinWidth = 100
        Me.colLabel.Name = "colLabel"
        Me.colLabel.Visible = True
        Me.colLabel.VisibleIndex = 5
        Me.colLabel.Width = 378
        '
        'colStatus2
        '
        Me.colStatus2.Caption = "Status2"
        Me.colStatus2.FieldName = "Status2"
        Me.colStatus2.MinWidth = 100
        Me.colStatus2.Name = "colStatus2"
        Me.colStatus2.Visible = True
        Me.colStatus2.VisibleIndex = 6
        Me.colStatus2.Width = 378
        '
        'ColLocation
        '
        Me.ColLocation.Caption = "Location"
        Me.ColLocation.FieldName = "Location"
        Me.ColLocation.MinWidth = 100
        Me.ColLocation.Name = "ColLocation"
        Me.ColLocation.Visible = True
        Me.ColLocation.VisibleIndex = 7
        Me.ColLocation.Width = 378
        '
        'colEmployer
        '
        Me.colEmployer.Caption = "Employer"
        Me.colEmployer.FieldName = "Employer"
        Me.colEmployer.MinWidth = 100
        Me.colEmployer.Name = "colEmployer"
        Me.colEmployer.Visible = True
        Me.colEmployer.VisibleIndex = 4
        Me.colEmployer.Width = 378
        '
        'LastUpdate
        '
        Me.LastUpdate.Caption = "LastUpdate"
        Me.LastUpdate.MinWidth = 100
        Me.LastUpdate.Name = "LastUpdate"
        Me.LastUpdate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.LastUpdate.Visible = True
        Me.LastUpdate.VisibleIndex = 9
        Me.LastUpdate.Width = 378
        '
        'colLastUpdate
        '
        Me.colLastUpdate.Caption = "LastUpdate"
        Me.colLastUpdate.FieldName = "LastUpdate"
        Me.colLastUpdate.MinWidth = 100
        Me.colLastUpdate.Name = "colLastUpdate"
        Me.colLastUpdate.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
        Me.colLastUpdate.Visible = True
        Me.colLastUpdate.VisibleIndex = 8
        Me.colLastUpdate.Width = 378
        '
        'colATSEvent
        '
        Me.colATSEvent.Caption = "ATSEvent"
        Me.colATSEvent.FieldName = "ATSEvent"
        Me.colATSEvent.MinWidth = 100
        Me.colATSEvent.Name = "colATSEvent"
        Me.colATSEvent.Visible = True
        Me.colATSEvent.VisibleIndex = 3
        Me.colATSEvent.Width = 378
        '
        'GridControl1
        '
        Me.GridControl1.AllowDrop = True
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(14, 18, 14, 18)
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.TileView1
        Me.GridControl1.Margin = New System.Windows.Forms.Padding(14, 18, 14, 18)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(1200, 692)
        Me.GridControl1.TabIndex = 1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.TileView1, Me.GridView1})
        '
        'TileView1
        '
        Me.TileView1.Appearance.EmptySpace.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TileView1.Appearance.EmptySpace.Options.UseBackColor = True
        Me.TileView1.Appearance.Group.BackColor = System.Drawing.Color.Gainsboro
        Me.TileView1.Appearance.Group.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TileView1.Appearance.Group.ForeColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(151, Byte), Integer))
        Me.TileView1.Appearance.Group.Options.UseBackColor = True
        Me.TileView1.Appearance.Group.Options.UseFont = True
        Me.TileView1.Appearance.Group.Options.UseForeColor = True
        Me.TileView1.Appearance.ItemNormal.BackColor = System.Drawing.Color.White
        Me.TileView1.Appearance.ItemNormal.Font = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TileView1.Appearance.ItemNormal.Options.UseBackColor = True
        Me.TileView1.Appearance.ItemNormal.Options.UseFont = True
        Me.TileView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colContactId, Me.colName, Me.colJobTitle, Me.colATSEvent, Me.colEmployer, Me.colLabel, Me.colStatus2, Me.ColLocation, Me.colLastUpdate, Me.LastUpdate})
        Me.TileView1.ColumnSet.GroupColumn = Me.colATSEvent
        Me.TileView1.DetailHeight = 1815
        Me.TileView1.GridControl = Me.GridControl1
        Me.TileView1.Name = "TileView1"
        Me.TileView1.OptionsDragDrop.AllowDrag = True
        Me.TileView1.OptionsKanban.ShowGroupBackground = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileView1.OptionsTiles.IndentBetweenGroups = 20
        Me.TileView1.OptionsTiles.IndentBetweenItems = 5
        Me.TileView1.OptionsTiles.ItemSize = New System.Drawing.Size(330, 229)
        Me.TileView1.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.List
        Me.TileView1.OptionsTiles.Padding = New System.Windows.Forms.Padding(5)
        Me.TileView1.OptionsTiles.RowCount = 0
        Me.TileView1.OptionsView.ShowViewCaption = True
        Me.TileView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colATSEvent, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colLastUpdate, DevExpress.Data.ColumnSortOrder.Descending)})
        TableColumnDefinition1.Length.Value = 185.0R
        Me.TileView1.TileColumns.Add(TableColumnDefinition1)
        TableRowDefinition1.Length.Value = 13.0R
        TableRowDefinition2.Length.Value = 32.0R
        TableRowDefinition6.Length.Value = 32.0R
        TableRowDefinition8.Length.Value = 32.0R
        TableRowDefinition10.Length.Value = 32.0R
        TableRowDefinition15.Length.Value = 32.0R
        TableRowDefinition16.Length.Value = 32.0R
        Me.TileView1.TileRows.Add(TableRowDefinition1)
        Me.TileView1.TileRows.Add(TableRowDefinition2)
        Me.TileView1.TileRows.Add(TableRowDefinition6)
        Me.TileView1.TileRows.Add(TableRowDefinition8)
        Me.TileView1.TileRows.Add(TableRowDefinition10)
        Me.TileView1.TileRows.Add(TableRowDefinition15)
        Me.TileView1.TileRows.Add(TableRowDefinition16)
        TileViewItemElement11.Column = Me.colJobTitle
        TileViewItemElement11.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement11.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchVertical
        TileViewItemElement11.RowIndex = 2
        TileViewItemElement11.Text = "colJobTitle"
        TileViewItemElement11.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileViewItemElement12.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement12.Appearance.Normal.Options.UseFont = True
        TileViewItemElement12.Column = Me.colName
        TileViewItemElement12.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement12.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchVertical
        TileViewItemElement12.RowIndex = 1
        TileViewItemElement12.Text = "colName"
        TileViewItemElement12.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement13.Appearance.Normal.BackColor = System.Drawing.Color.Red
        TileViewItemElement13.Appearance.Normal.Options.UseBackColor = True
        TileViewItemElement13.Column = Me.colLabel
        TileViewItemElement13.Height = 4
        TileViewItemElement13.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement13.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchVertical
        TileViewItemElement13.Text = "colLabel"
        TileViewItemElement13.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileViewItemElement13.TextVisible = False
        TileViewItemElement13.Width = 40
        TileViewItemElement14.Appearance.Normal.ForeColor = System.Drawing.Color.Green
        TileViewItemElement14.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement14.Column = Me.colStatus2
        TileViewItemElement14.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement14.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchVertical
        TileViewItemElement14.RowIndex = 6
        TileViewItemElement14.Text = "colStatus2"
        TileViewItemElement14.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement24.Column = Me.ColLocation
        TileViewItemElement24.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement24.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchVertical
        TileViewItemElement24.RowIndex = 4
        TileViewItemElement24.Text = "ColLocation"
        TileViewItemElement24.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement25.Column = Me.colEmployer
        TileViewItemElement25.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement25.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchVertical
        TileViewItemElement25.RowIndex = 3
        TileViewItemElement25.Text = "colEmployer"
        TileViewItemElement25.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement27.Column = Me.LastUpdate
        TileViewItemElement27.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement27.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchVertical
        TileViewItemElement27.RowIndex = 5
        TileViewItemElement27.Text = "LastUpdate"
        TileViewItemElement27.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement28.Column = Me.colLastUpdate
        TileViewItemElement28.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement28.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchVertical
        TileViewItemElement28.RowIndex = 5
        TileViewItemElement28.Text = "colLastUpdate"
        TileViewItemElement28.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleRight
        Me.TileView1.TileTemplate.Add(TileViewItemElement11)
        Me.TileView1.TileTemplate.Add(TileViewItemElement12)
        Me.TileView1.TileTemplate.Add(TileViewItemElement13)
        Me.TileView1.TileTemplate.Add(TileViewItemElement14)
        Me.TileView1.TileTemplate.Add(TileViewItemElement24)
        Me.TileView1.TileTemplate.Add(TileViewItemElement25)
        Me.TileView1.TileTemplate.Add(TileViewItemElement27)
        Me.TileView1.TileTemplate.Add(TileViewItemElement28)
        '
        'colContactId
        '
        Me.colContactId.Caption = "ContactId"
        Me.colContactId.FieldName = "ContactId"
        Me.colContactId.MinWidth = 100
        Me.colContactId.Name = "colContactId"
        Me.colContactId.Visible = True
        Me.colContactId.VisibleIndex = 0
        Me.colContactId.Width = 378
        '
        'GridView1
        '
        Me.GridView1.DetailHeight = 1815
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        '
        'Kanban2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 692)
        Me.Controls.Add(Me.GridControl1)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Kanban2"
        Me.Text = "Kanban2"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents TileView1 As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colContactId As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colJobTitle As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colATSEvent As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colLabel As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colStatus2 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents ColLocation As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colEmployer As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colLastUpdate As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents LastUpdate As DevExpress.XtraGrid.Columns.TileViewColumn
End Class
