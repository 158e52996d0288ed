// Stand-in for DevExpress (Utils, Data): appearance, tooltip, context-button, collection and image-option types; not the vendor's code.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using DevExpress.Utils.Svg;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }
    public enum FormatType { None, DateTime }
    public enum ContextItemPanel { Center, Top }
    public enum ContextItemPosition { Default, Near, Center, Far }

    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
    }

    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseFont { get; set; }
    }

    // Colours and font of a part; owners apply them to their Windows Forms control when they change.
    public class AppearanceObject
    {
        Color back, fore;
        Font font;
        public event EventHandler Changed;
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        /// <summary>
        /// Setting BackColor, ForeColor or Font leaves the matching Options flag false in this
        /// stub. DevExpress sets UseBackColor, UseForeColor or UseFont to true when the value is
        /// set.
        /// </summary>
        public Color BackColor { get => back; set { back = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public Color ForeColor { get => fore; set { fore = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public Font Font { get => font; set { font = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public FontStyle FontStyleDelta { get; set; }

        /// <summary>
        /// ApplyTo ignores FontStyleDelta and the Options flags, unlike DevExpress, which adds the
        /// delta's styles to the font.
        /// </summary>
        internal void ApplyTo(Control c)
        {
            if (!back.IsEmpty) c.BackColor = back;
            if (!fore.IsEmpty) c.ForeColor = fore;
            if (font != null) c.Font = font;
        }

        internal void ApplyTo(DataGridViewCellStyle s)
        {
            if (!back.IsEmpty) s.BackColor = back;
            if (!fore.IsEmpty) s.ForeColor = fore;
            if (font != null) s.Font = font;
        }
    }

    public class ToolTipItem
    {
        public string Text { get; set; }
        public int LeftIndent { get; set; }
    }

    public class ToolTipTitleItem : ToolTipItem { }

    public class SuperToolTip
    {
        public List<ToolTipItem> Items { get; } = new List<ToolTipItem>();
        public override string ToString() => string.Join(Environment.NewLine, Items.Select(i => i.Text));
    }

    public class ContextItemAlignmentOptions
    {
        public ContextItemPanel Panel { get; set; }
        public ContextItemPosition Position { get; set; }
    }

    public class ContextItemImageOptions { public Image Image { get; set; } }

    public class ContextItemImageOptionsCollection { public ContextItemImageOptions ItemNormal { get; } = new ContextItemImageOptions(); }

    public class ContextItemClickEventArgs : EventArgs
    {
        public ContextItemClickEventArgs(ContextButton item, object dataItem, Rectangle screenBounds)
        {
            Item = item; DataItem = dataItem; ScreenBounds = screenBounds;
        }
        public ContextButton Item { get; }
        public object DataItem { get; }
        public Rectangle ScreenBounds { get; }
    }

    public delegate void ContextItemClickEventHandler(object sender, ContextItemClickEventArgs e);

    // A button shown on every tile or card; views show it as a button column and raise Click with the row's item.
    public class ContextButton
    {
        public ContextItemAlignmentOptions AlignmentOptions { get; } = new ContextItemAlignmentOptions();
        public ContextItemImageOptionsCollection ImageOptionsCollection { get; } = new ContextItemImageOptionsCollection();
        public string ToolTip { get; set; }
        public event ContextItemClickEventHandler Click;
        internal void RaiseClick(ContextItemClickEventArgs e) => Click?.Invoke(this, e);
    }

    public class ElementCollection<T> : System.Collections.ObjectModel.Collection<T>
    {
        readonly Action<T> added;
        internal ElementCollection(Action<T> added) { this.added = added; }
        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); added(item); }
        public void AddRange(IEnumerable<T> items) { foreach (var i in items) Add(i); }
    }

    public class ImageOptions
    {
        readonly Action<Image> show;
        Image image, large;
        internal ImageOptions(Action<Image> show) { this.show = show; }
        public Image Image { get => image; set { image = value; show(image ?? large); } }
        public Image LargeImage { get => large; set { large = value; show(image ?? large); } }
        public SvgImage SvgImage { get; set; }
        public ContentAlignment Alignment { get; set; }
    }

    public class ContextItemCollectionOptions { public Color BottomPanelColor { get; set; } }
}

namespace DevExpress.Utils.Svg
{
    /// <summary>
    /// SvgImage is empty here, so it holds no picture and nothing draws it. DevExpress's SvgImage
    /// loads and renders SVG content.
    /// </summary>
    public class SvgImage { }
}

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None, Ascending, Descending }
}
