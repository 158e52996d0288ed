// Stand-in for DevExpress XtraBars (bar items, ribbon, accordion) on ToolStrip, TabControl and Button: not the vendor's code.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarItemVisibility { Always, Never }
    public enum BarCheckStyles { Standard, Radio }
    public enum CheckBoxVisibility { None, BeforeText, AfterText }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item) { Item = item; }
        public BarItem Item { get; }
    }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    // A bar item is a ToolStripButton placed in its ribbon group's ToolStrip.
    public class BarItem : ToolStripButton
    {
        SuperToolTip superTip;
        internal RibbonControl Ribbon;

        public BarItem()
        {
            ImageOptions = new ImageOptions(i => Image = i);
            TextImageRelation = TextImageRelation.ImageAboveText;
        }

        public string Caption { get => Text; set => Text = value; }
        public int Id { get; set; }
        public int GroupIndex { get; set; }
        public bool AllowAllUp { get; set; }
        public ImageOptions ImageOptions { get; }
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; ToolTipText = value?.ToString(); } }
        public BarItemVisibility Visibility { get => Available ? BarItemVisibility.Always : BarItemVisibility.Never; set => Available = value != BarItemVisibility.Never; }
        public event ItemClickEventHandler ItemClick;

        internal bool Quiet => Ribbon != null && Ribbon.Initializing;

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            ItemClick?.Invoke(this, new ItemClickEventArgs(this));
        }

        internal virtual void AddTo(ToolStripItemCollection items) => items.Add(this);
    }

    public class BarButtonItem : BarItem { }

    public class BarCheckItem : BarItem
    {
        public BarCheckStyles CheckStyle { get; set; }
        public CheckBoxVisibility CheckBoxVisibility { get; set; }
        public event ItemClickEventHandler CheckedChanged;

        // Items that share a GroupIndex on the ribbon behave as radio buttons.
        public new bool Checked
        {
            get => base.Checked;
            set
            {
                if (base.Checked == value) return;
                base.Checked = value;
                if (value && GroupIndex > 0 && Ribbon != null)
                    foreach (var o in Ribbon.Items.OfType<BarCheckItem>().Where(o => o != this && o.GroupIndex == GroupIndex))
                        o.Checked = false;
                if (!Quiet) CheckedChanged?.Invoke(this, new ItemClickEventArgs(this));
            }
        }

        public bool BindableChecked { get => Checked; set => Checked = value; }

        protected override void OnClick(EventArgs e)
        {
            if (!(Checked && GroupIndex > 0 && !AllowAllUp)) Checked = !Checked;
            base.OnClick(e);
        }
    }

    // The caption button is followed in the ToolStrip by the editor its RepositoryItem creates.
    public class BarEditItem : BarItem
    {
        object value;
        Control editor;
        bool pushing;

        public RepositoryItem Edit { get; set; }
        public int EditWidth { get; set; } = 100;
        public event EventHandler EditValueChanged;

        public object EditValue
        {
            get => value;
            set
            {
                if (Equals(this.value, value)) return;
                this.value = value;
                Push();
                if (!Quiet) EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        void Push()
        {
            if (editor == null) return;
            pushing = true;
            if (editor is DateTimePicker d) { if (value != null) d.Value = Convert.ToDateTime(value); }
            else editor.Text = value?.ToString() ?? "";
            pushing = false;
        }

        void Pull(object v) { if (!pushing) EditValue = v; }

        internal override void AddTo(ToolStripItemCollection items)
        {
            items.Add(this);
            editor = Edit?.CreateEditor() ?? new TextBox();
            // EditWidth fixed: Mono's ToolStrip sizes a TextBox's host to its text and leaves the box a few pixels wide in it.
            editor.MinimumSize = editor.MaximumSize = new Size(EditWidth, 0);
            editor.Enabled = Enabled;
            Push();
            if (editor is DateTimePicker d) d.ValueChanged += (s, e) => Pull(d.Value);
            else if (editor is ComboBox c) c.SelectedIndexChanged += (s, e) => Pull(c.SelectedItem ?? c.Text);
            // Mono raises no Validated on Enter, Tab or a click elsewhere: typed text is also taken on Enter and on losing the focus.
            EventHandler take = (s, e) => Pull(editor is DateTimePicker p ? (object)p.Value : editor.Text);
            editor.Validated += take;
            editor.LostFocus += take;
            editor.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) take(s, e); };
            items.Add(new ToolStripControlHost(editor));
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            if (editor != null) editor.Enabled = Enabled;
        }
    }
}

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonEmptyAreaImageOptions { public Padding ImagePadding { get; set; } }

    public class BarItemLinkCollection
    {
        readonly RibbonPageGroup group;
        internal BarItemLinkCollection(RibbonPageGroup group) { this.group = group; }
        public void Add(BarItem item) => group.Add(item);
        /// <summary>
        /// beginGroup, the key tips and showEditorCaption are ignored in this stub. So no separator
        /// comes before the item, as DevExpress draws one when beginGroup is true.
        /// </summary>
        public void Add(BarItem item, bool beginGroup, string keyTip, string dropDownKeyTip, bool showEditorCaption) => group.Add(item);
    }

    // The ribbon is a tab strip with one tab per visible page.
    public class RibbonControl : TabControl, ISupportInitialize
    {
        internal bool Initializing;

        public RibbonControl()
        {
            Dock = DockStyle.Top;
            Items = new ElementCollection<BarItem>(i => i.Ribbon = this);
            Pages = new ElementCollection<RibbonPage>(p => { p.Ribbon = this; ShowPages(); });
        }

        /// <summary>
        /// ExpandCollapseItem and SearchEditItem are never added to any strip in this stub.
        /// DevExpress shows both on the ribbon itself.
        /// </summary>
        public BarButtonItem ExpandCollapseItem { get; } = new BarButtonItem();
        public BarEditItem SearchEditItem { get; } = new BarEditItem();
        public ElementCollection<BarItem> Items { get; }
        public ElementCollection<RibbonPage> Pages { get; }
        /// <summary>
        /// This list is never shown here. DevExpress displays these items in the ribbon's Quick
        /// Access Toolbar.
        /// </summary>
        public List<BarItem> QuickToolbarItemLinks { get; } = new List<BarItem>();
        public List<RepositoryItem> RepositoryItems { get; } = new List<RepositoryItem>();
        public RibbonEmptyAreaImageOptions EmptyAreaImageOptions { get; } = new RibbonEmptyAreaImageOptions();
        public int MaxItemId { get; set; }
        public int OptionsMenuMinWidth { get; set; }
        public RibbonPage SelectedPage { get => SelectedTab as RibbonPage; set => SelectedTab = value; }
        public event EventHandler SelectedPageChanged;
        public event CancelEventHandler SelectedPageChanging;

        internal void ShowPages()
        {
            var selected = SelectedTab;
            bool wasInitializing = Initializing;
            Initializing = true;
            TabPages.Clear();
            foreach (var p in Pages.Where(p => p.PageVisible)) TabPages.Add(p);
            if (selected != null && TabPages.Contains(selected)) SelectedTab = selected;
            Initializing = wasInitializing;
        }

        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            if (!Initializing) SelectedPageChanging?.Invoke(this, e);
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (!Initializing) SelectedPageChanged?.Invoke(this, e);
        }

        public void BeginInit() => Initializing = true;
        public void EndInit() => Initializing = false;
    }

    public class RibbonPage : TabPage
    {
        readonly FlowLayoutPanel panel = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false, AutoScroll = true };
        internal RibbonControl Ribbon;
        internal bool PageVisible = true;

        public RibbonPage()
        {
            Controls.Add(panel);
            Groups = new ElementCollection<RibbonPageGroup>(g => panel.Controls.Add(g));
        }

        public ElementCollection<RibbonPageGroup> Groups { get; }
        public new bool Visible { get => PageVisible; set { PageVisible = value; Ribbon?.ShowPages(); } }
    }

    // A page group is a captioned box holding a ToolStrip of its items.
    public class RibbonPageGroup : GroupBox
    {
        readonly ToolStrip strip = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden };

        public RibbonPageGroup()
        {
            Height = 100;
            Width = 40;
            Controls.Add(strip);
            // The width follows the strip, as an item's caption or image may be given after it is added.
            strip.Layout += (s, e) => Width = strip.PreferredSize.Width + Padding.Horizontal + 12;
            ItemLinks = new BarItemLinkCollection(this);
        }

        public BarItemLinkCollection ItemLinks { get; }
        public SuperToolTip SuperTip { get; set; }

        internal void Add(BarItem item) => item.AddTo(strip.Items);
    }
}

namespace DevExpress.XtraBars.Navigation
{
    public enum AccordionControlState { Normal, Minimized }
    public enum AccordionControlViewType { Standard, HamburgerMenu }
    public enum ElementStyle { Default, Group, Item }
    public enum ScrollBarMode { Default, Touch }
    public enum HeaderElementType { Image, Text, HeaderControl, ContextButtons }

    public class HeaderElementInfo
    {
        public HeaderElementInfo(HeaderElementType type) { ElementType = type; }
        public HeaderElementType ElementType { get; }
    }

    public class AccordionOptionsMinimizing { public AccordionControlState State { get; set; } }

    public class AccordionItemAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
    }

    public class AccordionControlAppearance
    {
        public AppearanceObject AccordionControl { get; } = new AppearanceObject();
        public AccordionItemAppearance Item { get; } = new AccordionItemAppearance();
    }

    // The accordion is a column of element buttons; a group's children follow it, indented, while it is expanded.
    public class AccordionControl : FlowLayoutPanel, ISupportInitialize
    {
        public AccordionControl()
        {
            FlowDirection = FlowDirection.TopDown;
            WrapContents = false;
            AutoScroll = true;
            Elements = new ElementCollection<AccordionControlElement>(e => Rebuild());
            Appearance.AccordionControl.Changed += (s, e) => Appearance.AccordionControl.ApplyTo(this);
        }

        public ElementCollection<AccordionControlElement> Elements { get; }
        public AccordionControlAppearance Appearance { get; } = new AccordionControlAppearance();
        /// <summary>
        /// OptionsMinimizing, ViewType and ScrollBarMode are only stored. The accordion stays a
        /// full-width column with ordinary scroll bars, where DevExpress can minimize it or show it
        /// as a hamburger menu.
        /// </summary>
        public AccordionOptionsMinimizing OptionsMinimizing { get; } = new AccordionOptionsMinimizing();
        public AccordionControlViewType ViewType { get; set; }
        public ScrollBarMode ScrollBarMode { get; set; }

        internal void Rebuild()
        {
            SuspendLayout();
            Controls.Clear();
            Add(Elements, 0, true);
            ResumeLayout();
            FitWidths();
        }

        void Add(IEnumerable<AccordionControlElement> elements, int depth, bool shown)
        {
            foreach (var el in elements)
            {
                el.Margin = new Padding(2 + 16 * depth, 1, 2, 1);
                Appearance.Item.Normal.ApplyTo(el);
                if (!Appearance.Item.Hovered.BackColor.IsEmpty) el.FlatAppearance.MouseOverBackColor = Appearance.Item.Hovered.BackColor;
                if (depth > 0) el.Visible = shown;
                Controls.Add(el);
                Add(el.Elements, depth + 1, shown && el.Expanded);
            }
        }

        void FitWidths()
        {
            foreach (Control c in Controls) c.Width = ClientSize.Width - c.Margin.Horizontal;
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            FitWidths();
        }

        public void BeginInit() { }
        public void EndInit() { }
    }

    public class AccordionControlElement : Button
    {
        static readonly ToolTip tips = new ToolTip();
        bool expanded;
        SuperToolTip superTip;

        public AccordionControlElement()
        {
            FlatStyle = FlatStyle.Flat;
            FlatAppearance.BorderSize = 0;
            TextAlign = ContentAlignment.MiddleLeft;
            ImageAlign = ContentAlignment.MiddleLeft;
            TextImageRelation = TextImageRelation.ImageBeforeText;
            Height = 36;
            ImageOptions = new ImageOptions(i => Image = i);
            Elements = new ElementCollection<AccordionControlElement>(e => (Parent as AccordionControl)?.Rebuild());
        }

        public ImageOptions ImageOptions { get; }
        public ElementStyle Style { get; set; }
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; tips.SetToolTip(this, value?.ToString()); } }
        public ElementCollection<AccordionControlElement> Elements { get; }
        public List<HeaderElementInfo> HeaderTemplate { get; } = new List<HeaderElementInfo>();
        public bool Expanded { get => expanded; set { expanded = value; (Parent as AccordionControl)?.Rebuild(); } }

        protected override void OnClick(EventArgs e)
        {
            if (Style == ElementStyle.Group || Elements.Count > 0) Expanded = !Expanded;
            base.OnClick(e);
        }
    }
}
