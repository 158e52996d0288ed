<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppTracker1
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
        Dim TableRowDefinition3 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition4 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition5 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition6 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement2 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement3 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement4 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement5 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement6 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Me.colHeader = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colLine1 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colLine2 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colEventDate = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colFooter = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colBanner = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.colLine3 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.TileView1 = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.colTrackerEvent = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'colHeader
        '
        Me.colHeader.Caption = "Header"
        Me.colHeader.FieldName = "Header"
        Me.colHeader.Name = "colHeader"
        Me.colHeader.Visible = True
        Me.colHeader.VisibleIndex = 1
        Me.colHeader.Width = 50
        '
        'colLine1
        '
        Me.colLine1.Caption = "Line1"
        Me.colLine1.FieldName = "Line1"
        Me.colLine1.Name = "colLine1"
        Me.colLine1.Visible = True
        Me.colLine1.VisibleIndex = 2
        Me.colLine1.Width = 50
        '
        'colLine2
        '
        Me.colLine2.Caption = "Line2"
        Me.colLine2.FieldName = "Line2"
        Me.colLine2.Name = "colLine2"
        Me.colLine2.Visible = True
        Me.colLine2.VisibleIndex = 3
        Me.colLine2.Width = 50
        '
        'colEventDate
        '
        Me.colEventDate.Caption = "EventDate"
        Me.colEventDate.DisplayFormat.FormatString = "dd MMM yyyy"
        Me.colEventDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colEventDate.FieldName = "EventDate"
        Me.colEventDate.Name = "colEventDate"
        Me.colEventDate.Visible = True
        Me.colEventDate.VisibleIndex = 5
        Me.colEventDate.Width = 50
        '
        'colFooter
        '
        Me.colFooter.Caption = "Footer"
        Me.colFooter.FieldName = "Footer"
        Me.colFooter.Name = "colFooter"
        Me.colFooter.Visible = True
        Me.colFooter.VisibleIndex = 6
        Me.colFooter.Width = 50
        '
        'colBanner
        '
        Me.colBanner.FieldName = "Banner"
        Me.colBanner.Name = "colBanner"
        Me.colBanner.Visible = True
        Me.colBanner.VisibleIndex = 7
        '
        'colLine3
        '
        Me.colLine3.Caption = "Line3"
        Me.colLine3.FieldName = "Line3"
        Me.colLine3.Name = "colLine3"
        Me.colLine3.Visible = True
        Me.colLine3.VisibleIndex = 4
        Me.colLine3.Width = 50
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1197, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'GridControl1
        '
        Me.GridControl1.AllowDrop = True
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.TileView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(914, 425)
        Me.GridControl1.TabIndex = 1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.TileView1})
        '
        'TileView1
        '
        Me.TileView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colTrackerEvent, Me.colHeader, Me.colLine1, Me.colLine2, Me.colLine3, Me.colEventDate, Me.colFooter, Me.colBanner})
        Me.TileView1.ColumnSet.GroupColumn = Me.colTrackerEvent
        Me.TileView1.GridControl = Me.GridControl1
        Me.TileView1.Name = "TileView1"
        Me.TileView1.OptionsTiles.ItemSize = New System.Drawing.Size(212, 100)
        Me.TileView1.OptionsView.ShowViewCaption = True
        Me.TileView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colTrackerEvent, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colEventDate, DevExpress.Data.ColumnSortOrder.Descending)})
        TableColumnDefinition1.Length.Value = 179.0R
        Me.TileView1.TileColumns.Add(TableColumnDefinition1)
        TableRowDefinition1.Length.Value = 3.0R
        TableRowDefinition2.Length.Value = 18.0R
        TableRowDefinition3.Length.Value = 15.0R
        TableRowDefinition4.Length.Value = 18.0R
        TableRowDefinition5.Length.Value = 14.0R
        TableRowDefinition6.Length.Value = 30.0R
        Me.TileView1.TileRows.Add(TableRowDefinition1)
        Me.TileView1.TileRows.Add(TableRowDefinition2)
        Me.TileView1.TileRows.Add(TableRowDefinition3)
        Me.TileView1.TileRows.Add(TableRowDefinition4)
        Me.TileView1.TileRows.Add(TableRowDefinition5)
        Me.TileView1.TileRows.Add(TableRowDefinition6)
        TileViewItemElement1.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold)
        TileViewItemElement1.Appearance.Normal.Options.UseFont = True
        TileViewItemElement1.Column = Me.colHeader
        TileViewItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement1.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement1.RowIndex = 1
        TileViewItemElement1.Text = "colHeader"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement2.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement2.Appearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        TileViewItemElement2.Appearance.Normal.Options.UseFont = True
        TileViewItemElement2.Column = Me.colLine1
        TileViewItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement2.RowIndex = 2
        TileViewItemElement2.Text = "colLine1"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement3.Appearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        TileViewItemElement3.Appearance.Normal.Options.UseFont = True
        TileViewItemElement3.Column = Me.colLine2
        TileViewItemElement3.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement3.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement3.RowIndex = 3
        TileViewItemElement3.Text = "colLine2"
        TileViewItemElement3.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement4.Appearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        TileViewItemElement4.Appearance.Normal.Options.UseFont = True
        TileViewItemElement4.Column = Me.colEventDate
        TileViewItemElement4.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement4.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement4.RowIndex = 4
        TileViewItemElement4.Text = "colEventDate"
        TileViewItemElement4.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement5.Column = Me.colFooter
        TileViewItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement5.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement5.RowIndex = 5
        TileViewItemElement5.Text = "colFooter"
        TileViewItemElement5.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileViewItemElement6.Appearance.Normal.BackColor = System.Drawing.Color.Red
        TileViewItemElement6.Appearance.Normal.Options.UseBackColor = True
        TileViewItemElement6.Column = Me.colBanner
        TileViewItemElement6.Height = 4
        TileViewItemElement6.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement6.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement6.Text = "colBanner"
        TileViewItemElement6.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileViewItemElement6.Width = 40
        Me.TileView1.TileTemplate.Add(TileViewItemElement1)
        Me.TileView1.TileTemplate.Add(TileViewItemElement2)
        Me.TileView1.TileTemplate.Add(TileViewItemElement3)
        Me.TileView1.TileTemplate.Add(TileViewItemElement4)
        Me.TileView1.TileTemplate.Add(TileViewItemElement5)
        Me.TileView1.TileTemplate.Add(TileViewItemElement6)
        '
        'colTrackerEvent
        '
        Me.colTrackerEvent.Caption = "TrackerEvent"
        Me.colTrackerEvent.FieldName = "TrackerEvent"
        Me.colTrackerEvent.Name = "colTrackerEvent"
        Me.colTrackerEvent.Visible = True
        Me.colTrackerEvent.VisibleIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GridControl1)
        Me.SplitContainer1.Panel2.AllowDrop = True
        Me.SplitContainer1.Size = New System.Drawing.Size(1197, 425)
        Me.SplitContainer1.SplitterDistance = 914
        Me.SplitContainer1.TabIndex = 2
        '
        'AppTracker1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1197, 450)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "AppTracker1"
        Me.Text = "AppTracker1"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents TileView1 As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents colTrackerEvent As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colHeader As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colLine1 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colLine2 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colLine3 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colEventDate As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colFooter As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents colBanner As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents SplitContainer1 As SplitContainer
End Class
