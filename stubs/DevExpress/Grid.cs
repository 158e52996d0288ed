// Stand-in for DevExpress XtraGrid: a DataGridView that shows its DataSource's rows through tile, card and grid views; not the vendor's code.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.TableLayout;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Card.ViewInfo;
using DevExpress.XtraGrid.Views.Tile;

namespace DevExpress.XtraGrid
{
    public enum ColumnSortMode { Default, Value }

    public class GridControlNavigator { public Padding Margin { get; set; } }

    public class GridControl : DataGridView
    {
        BaseView mainView;
        int dragRow = -1;
        Point dragStart;

        public GridControl()
        {
            // The grid is read-only, selects whole rows and lets no rows be added or deleted,
            // whatever a view sets, whereas DevExpress grid views are editable by default.
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            ReadOnly = true;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            RowHeadersVisible = false;
        }

        public BaseView MainView { get => mainView; set { mainView = value; if (value != null) value.GridControl = this; } }
        public List<BaseView> ViewCollection { get; } = new List<BaseView>();
        public GridControlNavigator EmbeddedNavigator { get; } = new GridControlNavigator();
        ColumnView View => mainView as ColumnView;

        protected override void OnDataBindingComplete(DataGridViewBindingCompleteEventArgs e)
        {
            base.OnDataBindingComplete(e);
            View?.Bound();
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            if (e.RowIndex >= 0 && e.ColumnIndex >= 0) View?.Format(e);
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            mainView?.RaiseDoubleClick(e);
        }

        protected override void OnCellContentClick(DataGridViewCellEventArgs e)
        {
            base.OnCellContentClick(e);
            if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && Columns[e.ColumnIndex].Tag is ContextButton b)
                b.RaiseClick(new ContextItemClickEventArgs(b, new TileViewItem(e.RowIndex), RectangleToScreen(GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false))));
        }

        // A tile dragged onto a row of another group moves to that group (TileView.ItemDrop).
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            dragRow = (mainView as TileView)?.OptionsDragDrop.AllowDrag == true ? HitTest(e.X, e.Y).RowIndex : -1;
            dragStart = e.Location;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (dragRow < 0 || e.Button != MouseButtons.Left) return;
            if (Math.Abs(e.X - dragStart.X) <= SystemInformation.DragSize.Width && Math.Abs(e.Y - dragStart.Y) <= SystemInformation.DragSize.Height) return;
            var row = dragRow;
            dragRow = -1;
            DoDragDrop(new TileViewItem(row), DragDropEffects.Move);
        }

        protected override void OnDragOver(DragEventArgs e)
        {
            base.OnDragOver(e);
            if (e.Data.GetDataPresent(typeof(TileViewItem))) e.Effect = DragDropEffects.Move;
        }

        protected override void OnDragDrop(DragEventArgs e)
        {
            if (e.Data.GetData(typeof(TileViewItem)) is TileViewItem item && mainView is TileView v)
            {
                var p = PointToClient(new Point(e.X, e.Y));
                v.Drop(item.RowHandle, HitTest(p.X, p.Y).RowIndex);
            }
            base.OnDragDrop(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (mainView is TileView t && t.OptionsView.ShowViewCaption && !string.IsNullOrEmpty(t.ViewCaption))
                TextRenderer.DrawText(e.Graphics, t.ViewCaption, Font, new Point(6, ColumnHeadersHeight + Rows.GetRowsHeight(DataGridViewElementStates.Visible) + 6), ForeColor);
        }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    /// <summary>
    /// AllowSort is only stored and nothing here reads it, unlike DevExpress, where this option
    /// allows or blocks sorting by a click on the column header.
    /// </summary>
    public class OptionsColumn { public DefaultBoolean AllowSort { get; set; } }

    public class GridColumn
    {
        bool visible;
        int visibleIndex = -1;
        ColumnSortOrder sortOrder;
        internal ColumnView View;

        public string Name { get; set; }
        public string Caption { get; set; }
        public string FieldName { get; set; } = "";
        public int Width { get; set; }
        public int MinWidth { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public ColumnSortMode SortMode { get; set; }
        public ColumnSortOrder SortOrder { get => sortOrder; set { sortOrder = value; View?.Sort(); } }
        public bool Visible { get => visible; set { visible = value; visibleIndex = !value ? -1 : visibleIndex < 0 ? int.MaxValue : visibleIndex; View?.ApplyColumns(); } }
        public int VisibleIndex { get => visibleIndex; set { visibleIndex = value; visible = value >= 0; View?.ApplyColumns(); } }
    }

    public class TileViewColumn : GridColumn { }

    public class GridColumnSortInfo
    {
        public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder) { Column = column; column.SortOrder = sortOrder; }
        public GridColumn Column { get; }
    }

    public class GridColumnCollection : Collection<GridColumn>
    {
        readonly ColumnView view;
        internal GridColumnCollection(ColumnView view) { this.view = view; }
        protected override void InsertItem(int index, GridColumn item) { base.InsertItem(index, item); item.View = view; }
        public void AddRange(IEnumerable<GridColumn> columns) { foreach (var c in columns) Add(c); }
        internal GridColumn Find(string fieldName) => this.FirstOrDefault(c => c.FieldName == fieldName);

        public GridColumn this[string fieldName]
        {
            get
            {
                if (Find(fieldName) == null) view.AddAutoColumns();
                return Find(fieldName);
            }
        }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ScrollVisibility { Never, Auto }

    public class BaseView : Component, ISupportInitialize
    {
        public GridControl GridControl { get; set; }
        public string Name { get; set; }
        public int DetailHeight { get; set; }
        public event EventHandler DoubleClick;
        internal void RaiseDoubleClick(EventArgs e) => DoubleClick?.Invoke(this, e);
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class ViewAppearances
    {
        public AppearanceObject EmptySpace { get; } = new AppearanceObject();
        public AppearanceObject Group { get; } = new AppearanceObject();
        public AppearanceObject ItemNormal { get; } = new AppearanceObject();
        public AppearanceObject Card { get; } = new AppearanceObject();
        public AppearanceObject SeparatorLine { get; } = new AppearanceObject();
    }

    /// <summary>
    /// Handlers get no Graphics or bounds to draw with and can only change Appearance, which is
    /// then applied to the cell style, unlike the DevExpress custom-draw arguments, which let a
    /// handler paint the cell itself.
    /// </summary>
    public class RowCellCustomDrawEventArgs : EventArgs
    {
        internal RowCellCustomDrawEventArgs(int rowHandle, GridColumn column, object cellValue) { RowHandle = rowHandle; Column = column; CellValue = cellValue; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);

    // A view reads its rows from the grid it is the main view of; a row handle is the grid's row index.
    public class ColumnView : BaseView
    {
        bool autoColumns;

        public ColumnView() { Columns = new GridColumnCollection(this); }

        public GridColumnCollection Columns { get; }
        public List<GridColumnSortInfo> SortInfo { get; } = new List<GridColumnSortInfo>();
        public ViewAppearances Appearance { get; } = new ViewAppearances();
        internal GridControl Grid => GridControl?.MainView == this ? GridControl : null;

        object Item(int rowHandle) => Grid != null && rowHandle >= 0 && rowHandle < Grid.Rows.Count ? Grid.Rows[rowHandle].DataBoundItem : null;

        public object GetRowCellValue(int rowHandle, string fieldName)
        {
            var item = Item(rowHandle);
            return item == null ? null : TypeDescriptor.GetProperties(item)[fieldName]?.GetValue(item);
        }

        internal void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            var item = Item(rowHandle);
            if (item == null) return;
            TypeDescriptor.GetProperties(item)[fieldName]?.SetValue(item, value);
            (item as IEditableObject)?.EndEdit();
        }

        public string GetRowCellDisplayText(int rowHandle, string fieldName)
        {
            var c = GridColumnOf(fieldName);
            return c != null && Item(rowHandle) != null ? Convert.ToString(Grid.Rows[rowHandle].Cells[c.Index].FormattedValue) : Convert.ToString(GetRowCellValue(rowHandle, fieldName));
        }

        public DataRow GetDataRow(int rowHandle) => (Item(rowHandle) as DataRowView)?.Row;

        public int GetDataSourceRowIndex(int rowHandle)
        {
            var item = Item(rowHandle);
            if (item is DataRowView v) return v.Row.Table.Rows.IndexOf(v.Row);
            if (item == null) return -1;
            return ListBindingHelper.GetList(Grid.DataSource, Grid.DataMember) is IList list ? list.IndexOf(item) : rowHandle;
        }

        public int[] GetSelectedRows()
        {
            var g = Grid;
            if (g == null) return new int[0];
            var rows = g.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).OrderBy(i => i).ToArray();
            return rows.Length > 0 || g.CurrentRow == null ? rows : new[] { g.CurrentRow.Index };
        }

        public int SelectedRowsCount => GetSelectedRows().Length;

        public void RefreshData()
        {
            var g = Grid;
            if (g?.DataSource != null && g.BindingContext != null)
                (g.BindingContext[g.DataSource, g.DataMember] as CurrencyManager)?.Refresh();
            Bound();
        }

        public void RefreshRow(int rowHandle)
        {
            if (Item(rowHandle) == null) return;
            Grid.InvalidateRow(rowHandle);
            RowChanged(rowHandle);
        }

        internal virtual void RowChanged(int rowHandle) { }

        DataGridViewColumn GridColumnOf(string fieldName) => Grid?.Columns.Cast<DataGridViewColumn>().FirstOrDefault(c => c.DataPropertyName == fieldName && !string.IsNullOrEmpty(fieldName));

        // Without designer columns the view takes the grid's generated columns, as the vendor's views do.
        internal void AddAutoColumns()
        {
            var g = Grid;
            if (g == null || (Columns.Count > 0 && !autoColumns)) return;
            autoColumns = true;
            foreach (DataGridViewColumn c in g.Columns)
                if (!string.IsNullOrEmpty(c.DataPropertyName) && Columns.Find(c.DataPropertyName) == null)
                    Columns.Add(new GridColumn { FieldName = c.DataPropertyName, Caption = c.HeaderText, VisibleIndex = Columns.Count });
        }

        internal virtual void Bound()
        {
            var g = Grid;
            if (g == null) return;
            AddAutoColumns();
            ApplyColumns();
            Sort();
            Appearance.ItemNormal.ApplyTo(g.DefaultCellStyle);
            Appearance.Card.ApplyTo(g.DefaultCellStyle);
            if (!Appearance.EmptySpace.BackColor.IsEmpty) g.BackgroundColor = Appearance.EmptySpace.BackColor;
        }

        internal void ApplyColumns()
        {
            var g = Grid;
            if (g == null || Columns.Count == 0) return;
            foreach (DataGridViewColumn c in g.Columns)
            {
                if (c.Tag is ContextButton) continue;
                var col = Columns.Find(c.DataPropertyName);
                c.Visible = col != null && col.Visible;
                if (col == null) continue;
                if (!string.IsNullOrEmpty(col.Caption)) c.HeaderText = col.Caption;
                if (col.MinWidth > 0) c.MinimumWidth = col.MinWidth;
                if (col.Width > 0) c.Width = col.Width;
            }
            // Each visible column in turn moves to the end; Mono sorts display indexes unstably, so there it
            // goes past the end to avoid a tie.
            int end = Type.GetType("Mono.Runtime") == null ? g.Columns.Count - 1 : g.Columns.Count;
            foreach (var c in Columns.Where(x => x.Visible).OrderBy(x => x.VisibleIndex).Select(x => GridColumnOf(x.FieldName)).Where(x => x != null).ToList())
                c.DisplayIndex = end;
        }

        internal virtual IEnumerable<GridColumn> SortColumns => SortInfo.Select(s => s.Column);

        internal void Sort()
        {
            var g = Grid;
            // Sorting happens only when the bound list is a DataView; any other data source keeps
            // its own order in this stub, whereas DevExpress views sort whatever source they are
            // bound to.
            if (g?.DataSource == null || g.BindingContext == null || !((g.BindingContext[g.DataSource, g.DataMember] as CurrencyManager)?.List is DataView view)) return;
            view.Sort = string.Join(", ", SortColumns.Distinct()
                .Where(c => c.SortOrder != ColumnSortOrder.None && view.Table.Columns.Contains(c.FieldName))
                .Select(c => "[" + c.FieldName + "]" + (c.SortOrder == ColumnSortOrder.Descending ? " DESC" : "")));
        }

        internal virtual void Format(DataGridViewCellFormattingEventArgs e)
        {
            var col = Columns.Find(Grid.Columns[e.ColumnIndex].DataPropertyName);
            if (col != null && !string.IsNullOrEmpty(col.DisplayFormat.FormatString) && e.Value is IFormattable f)
            {
                e.Value = f.ToString(col.DisplayFormat.FormatString, null);
                e.FormattingApplied = true;
            }
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridView : ColumnView { }
}

namespace DevExpress.XtraGrid.Views.Card.ViewInfo
{
    public class CardCaptionInfo { public string CardCaption { get; set; } }
    public class CardInfo { public CardCaptionInfo CaptionInfo { get; } = new CardCaptionInfo(); }
}

namespace DevExpress.XtraGrid.Views.Card
{
    public class CardOptionsView { public bool ShowQuickCustomizeButton { get; set; } }

    public class CardCaptionCustomDrawEventArgs : EventArgs
    {
        internal CardCaptionCustomDrawEventArgs(int rowHandle, CardInfo cardInfo) { RowHandle = rowHandle; CardInfo = cardInfo; }
        public int RowHandle { get; }
        public CardInfo CardInfo { get; }
    }

    public delegate void CardCaptionCustomDrawEventHandler(object sender, CardCaptionCustomDrawEventArgs e);

    // Each card is a grid row; its caption is shown in the row header.
    public class CardView : ColumnView
    {
        public CardOptionsView OptionsView { get; } = new CardOptionsView();
        /// <summary>
        /// VertScrollVisibility and OptionsView.ShowQuickCustomizeButton are only stored here,
        /// whereas DevExpress card views use them to show or hide the vertical scroll bar and the
        /// quick customize button.
        /// </summary>
        public ScrollVisibility VertScrollVisibility { get; set; }
        public event CardCaptionCustomDrawEventHandler CustomDrawCardCaption;
        public event RowCellCustomDrawEventHandler CustomDrawCardFieldValue;

        internal override void Bound()
        {
            base.Bound();
            var g = Grid;
            if (g == null) return;
            g.RowHeadersVisible = true;
            g.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders;
            for (int i = 0; i < g.Rows.Count; i++) RowChanged(i);
        }

        internal override void RowChanged(int rowHandle)
        {
            var info = new CardInfo();
            info.CaptionInfo.CardCaption = "Record " + (rowHandle + 1);
            CustomDrawCardCaption?.Invoke(this, new CardCaptionCustomDrawEventArgs(rowHandle, info));
            Grid.Rows[rowHandle].HeaderCell.Value = info.CaptionInfo.CardCaption;
        }

        internal override void Format(DataGridViewCellFormattingEventArgs e)
        {
            var col = Columns.Find(Grid.Columns[e.ColumnIndex].DataPropertyName);
            if (col != null && CustomDrawCardFieldValue != null)
            {
                var a = new RowCellCustomDrawEventArgs(e.RowIndex, col, e.Value);
                CustomDrawCardFieldValue(this, a);
                a.Appearance.ApplyTo(e.CellStyle);
            }
            base.Format(e);
        }
    }
}

namespace DevExpress.XtraGrid.Views.Tile
{
    public enum TileViewLayoutMode { Default, List }

    public class TileViewOptionsTiles
    {
        public int IndentBetweenGroups { get; set; }
        public int IndentBetweenItems { get; set; }
        public Size ItemSize { get; set; }
        public TileViewLayoutMode LayoutMode { get; set; }
        public Padding Padding { get; set; }
        public int RowCount { get; set; }
    }

    public class TileViewOptionsView { public bool ShowViewCaption { get; set; } }
    public class TileViewOptionsKanban { public DefaultBoolean ShowGroupBackground { get; set; } }
    public class TileViewOptionsDragDrop { public bool AllowDrag { get; set; } }
    public class TileViewColumns { public GridColumn GroupColumn { get; set; } }

    public class TileItemElementAppearance { public AppearanceObject Normal { get; } = new AppearanceObject(); }

    public class TileItemElementImageOptions
    {
        public TileItemContentAlignment ImageAlignment { get; set; }
        public TileItemImageScaleMode ImageScaleMode { get; set; }
    }

    /// <summary>
    /// Format uses only an element's Column, TextVisible and Appearance.Normal; its Text,
    /// alignments, image options, RowIndex and sizes are stored but not applied, whereas DevExpress
    /// places and sizes each element inside the tile by them.
    /// </summary>
    public class TileViewItemElement
    {
        public TileItemElementAppearance Appearance { get; } = new TileItemElementAppearance();
        public TileItemElementImageOptions ImageOptions { get; } = new TileItemElementImageOptions();
        public GridColumn Column { get; set; }
        public int RowIndex { get; set; }
        public string Text { get; set; }
        public TileItemContentAlignment TextAlignment { get; set; }
        public bool TextVisible { get; set; } = true;
        public int Height { get; set; }
        public int Width { get; set; }
        public int MaxWidth { get; set; }
    }

    // One tile (row); indexing it by field name gives the element whose appearance a handler may change.
    public class TileViewItem
    {
        internal readonly Dictionary<string, TileViewItemElement> Elements = new Dictionary<string, TileViewItemElement>();
        internal TileViewItem(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public TileViewItemElement this[string name] => Elements.TryGetValue(name, out var e) ? e : Elements[name] = new TileViewItemElement();
    }

    public class TileViewItemCustomizeEventArgs : EventArgs
    {
        internal TileViewItemCustomizeEventArgs(TileViewItem item) { Item = item; }
        public TileViewItem Item { get; }
        public int RowHandle => Item.RowHandle;
    }

    public class ItemDropEventArgs : EventArgs
    {
        internal ItemDropEventArgs(object groupColumnValue, int rowHandle, int listSourceRowIndex) { GroupColumnValue = groupColumnValue; RowHandle = rowHandle; ListSourceRowIndex = listSourceRowIndex; }
        public object GroupColumnValue { get; }
        public int RowHandle { get; }
        public int ListSourceRowIndex { get; }
    }

    public delegate void TileViewItemCustomizeEventHandler(object sender, TileViewItemCustomizeEventArgs e);
    public delegate void ItemDropEventHandler(object sender, ItemDropEventArgs e);

    // Tiles are grid rows sorted by the group column first; context buttons are button columns, left in front.
    public class TileView : ColumnView
    {
        string caption;

        public TileView() { ContextButtons.CollectionChanged += (s, e) => ShowButtons(); }

        public TileViewColumns ColumnSet { get; } = new TileViewColumns();
        /// <summary>
        /// Tile size, layout mode, indents, padding, the TileColumns and TileRows table, kanban
        /// options and ContextButtonOptions are only stored, so tiles stay plain grid rows, unlike
        /// DevExpress, which lays each tile out by them.
        /// </summary>
        public TileViewOptionsTiles OptionsTiles { get; } = new TileViewOptionsTiles();
        public TileViewOptionsView OptionsView { get; } = new TileViewOptionsView();
        public TileViewOptionsKanban OptionsKanban { get; } = new TileViewOptionsKanban();
        public TileViewOptionsDragDrop OptionsDragDrop { get; } = new TileViewOptionsDragDrop();
        public List<TableColumnDefinition> TileColumns { get; } = new List<TableColumnDefinition>();
        public List<TableRowDefinition> TileRows { get; } = new List<TableRowDefinition>();
        public List<TileViewItemElement> TileTemplate { get; } = new List<TileViewItemElement>();
        public ObservableCollection<ContextButton> ContextButtons { get; } = new ObservableCollection<ContextButton>();
        public ContextItemCollectionOptions ContextButtonOptions { get; } = new ContextItemCollectionOptions();
        public string ViewCaption { get => caption; set { caption = value; Grid?.Invalidate(); } }
        public event TileViewItemCustomizeEventHandler ItemCustomize;
        public event ItemDropEventHandler ItemDrop;

        internal override IEnumerable<GridColumn> SortColumns => (ColumnSet.GroupColumn == null ? new GridColumn[0] : new[] { ColumnSet.GroupColumn }).Concat(base.SortColumns);

        void ShowButtons()
        {
            var g = Grid;
            if (g == null) return;
            foreach (var c in g.Columns.Cast<DataGridViewColumn>().Where(c => c.Tag is ContextButton).ToList()) g.Columns.Remove(c);
            foreach (var b in ContextButtons)
                g.Columns.Add(new DataGridViewButtonColumn { Tag = b, HeaderText = "", Text = b.ToolTip ?? "...", UseColumnTextForButtonValue = true, AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells });
        }

        internal override void Format(DataGridViewCellFormattingEventArgs e)
        {
            base.Format(e);
            var field = Grid.Columns[e.ColumnIndex].DataPropertyName;
            if (string.IsNullOrEmpty(field)) return;
            var template = TileTemplate.FirstOrDefault(t => t.Column?.FieldName == field);
            if (template != null)
            {
                template.Appearance.Normal.ApplyTo(e.CellStyle);
                if (!template.TextVisible) { e.Value = ""; e.FormattingApplied = true; }
            }
            var item = new TileViewItem(e.RowIndex);
            ItemCustomize?.Invoke(this, new TileViewItemCustomizeEventArgs(item));
            if (item.Elements.TryGetValue(field, out var element)) element.Appearance.Normal.ApplyTo(e.CellStyle);
        }

        // Dropping a tile on a tile of another group gives it that group's value.
        internal void Drop(int rowHandle, int targetHandle)
        {
            var field = ColumnSet.GroupColumn?.FieldName;
            if (string.IsNullOrEmpty(field) || rowHandle < 0 || targetHandle < 0) return;
            var value = GetRowCellValue(targetHandle, field);
            if (Equals(value, GetRowCellValue(rowHandle, field))) return;
            int index = GetDataSourceRowIndex(rowHandle);
            SetRowCellValue(rowHandle, field, value);
            int handle = Enumerable.Range(0, Grid.Rows.Count).FirstOrDefault(h => GetDataSourceRowIndex(h) == index);
            ItemDrop?.Invoke(this, new ItemDropEventArgs(value, handle, index));
        }
    }
}
