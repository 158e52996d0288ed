// Stand-in for Crownwood.DotNetMagic tabs (TabControl, TabPage), written from the callers: not the vendor's library.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Crownwood.DotNetMagic.Common;

namespace Crownwood.DotNetMagic.Controls
{
    public class TabPage : System.Windows.Forms.TabPage
    {
        Control control, parked;
        public TabPage() { }
        public TabPage(string title) : base(title) { }
        public TabPage(string title, Control control) : base(title) { Control = control; }

        public string Title { get => Text; set => Text = value; }

        // The hosted control fills the page; a form is shown as a child window. A control swapped for another
        // stays in the page hidden until the next swap, and is shown again if put back: a form or user control
        // taken out and put back is loaded again under Mono. Set to none, the page gives up its controls.
        public Control Control
        {
            get => control;
            set
            {
                if (value == control) return;
                if (parked != null && parked != value) Controls.Remove(parked);
                if (control != null) { if (value == null) Controls.Remove(control); else control.Visible = false; }
                parked = value == null ? null : control;
                control = value;
                if (value == null) return;
                if (value.Parent != this)
                {
                    if (value is Form f) { f.TopLevel = false; f.FormBorderStyle = FormBorderStyle.None; }
                    value.Dock = DockStyle.Fill;
                    Controls.Add(value);
                }
                if (IsHandleCreated) value.Visible = true;
            }
        }

        // The hosted control is shown once the page has its window: a form shown before would get a window of its own under Mono.
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            if (control != null) control.Visible = true;
        }

        // A page disposed in its control leaves it as Remove does, first, so the next page is selected with its body shown.
        protected override void Dispose(bool disposing)
        {
            if (disposing && Parent is TabControl t) t.TabPages.Remove(this);
            base.Dispose(disposing);
        }

        public bool Selected
        {
            get => Parent is System.Windows.Forms.TabControl t && t.SelectedTab == this;
            set { if (value && Parent is System.Windows.Forms.TabControl t) t.SelectedTab = this; }
        }
    }

    public class TabPageCollection : IEnumerable
    {
        readonly TabControl owner;
        internal TabPageCollection(TabControl owner) { this.owner = owner; }
        System.Windows.Forms.TabControl.TabPageCollection Inner => ((System.Windows.Forms.TabControl)owner).TabPages;

        public int Count => Inner.Count;
        public TabPage this[int index] => (TabPage)Inner[index];
        public TabPage this[string title] => this.Cast<TabPage>().FirstOrDefault(p => p.Title == title);
        public bool Contains(TabPage page) => page != null && Inner.Contains(page);
        // Sized first: a first page shows at once, and Mono recurses without end showing a form hosted at no size.
        public TabPage Add(TabPage page) { page.Bounds = owner.DisplayRectangle; Inner.Add(page); owner.CheckSelection(); return page; }
        // The selected page gives up the selection first, to the next page (the one before when it is last): Mono
        // keeps its index while the page goes, so the next page would be selected without its body shown, and the
        // focus leaving a last page makes the control read its selected page past the end (and so end the program).
        public void Remove(TabPage page) { if (Contains(page)) { if (page.Selected) owner.SelectedIndex = Inner.IndexOf(page) == Count - 1 ? Count - 2 : Inner.IndexOf(page) + 1; Inner.Remove(page); } owner.CheckSelection(); }
        public void Clear() { Inner.Clear(); owner.CheckSelection(); }
        // A copy, so pages may be removed or disposed while callers walk the collection.
        public IEnumerator GetEnumerator() => Inner.OfType<TabPage>().ToList().GetEnumerator();
    }

    public class TabControl : System.Windows.Forms.TabControl
    {
        public delegate void SelectTabHandler(TabControl sender, TabPage oldPage, TabPage newPage);
        public event SelectTabHandler SelectionChanged;
        public event EventHandler ClosePressed;

        readonly Controls.TabPageCollection pages;
        TabPage shown;
        HideTabsModes hideTabsMode;

        public TabControl() { pages = new Controls.TabPageCollection(this); }

        public new Controls.TabPageCollection TabPages => pages;
        public new TabPage SelectedTab { get => base.SelectedTab as TabPage; set => base.SelectedTab = value; }
        public new VisualAppearance Appearance { get; set; }
        public VisualStyle Style { get; set; }
        public BorderStyle BorderStyle { get; set; }
        public bool ShowClose { get; set; } = true;
        public bool TextTips { get => ShowToolTips; set => ShowToolTips = value; }
        public bool ShowDropSelect { get; set; }
        public bool DragOverSelect { get => AllowDrop; set => AllowDrop = value; }
        public bool OfficeDockSides { get; set; }
        public bool OfficePixelBorder { get; set; }
        public bool IDE2005PixelBorder { get; set; }
        public bool Apply2007ClearType { get; set; }
        public bool AutoScroll { get; set; }

        // Hidden tabs: the pages cover the whole control, tab strip included.
        public HideTabsModes HideTabsMode
        {
            get => hideTabsMode;
            set
            {
                hideTabsMode = value;
                foreach (Control page in Controls) page.Bounds = DisplayRectangle;
                Invalidate();
            }
        }

        public override Rectangle DisplayRectangle => hideTabsMode == HideTabsModes.HideAlways ? ClientRectangle : base.DisplayRectangle;

        internal void CheckSelection()
        {
            Invalidate();
            var now = SelectedTab;
            if (now == shown) return;
            var old = shown;
            shown = now;
            SelectionChanged?.Invoke(this, old, now);
        }

        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); CheckSelection(); }

        protected override void OnDragOver(DragEventArgs e)
        {
            base.OnDragOver(e);
            var p = PointToClient(new Point(e.X, e.Y));
            for (int i = 0; i < TabCount; i++) if (GetTabRect(i).Contains(p)) SelectedIndex = i;
        }

        // With ShowClose, a close button at the tab strip's right end, left of Mono's scroll arrows (17 pixels
        // each) while the tabs overflow the strip; none while the tabs are hidden.
        Rectangle CloseButton
        {
            get
            {
                if (!ShowClose || TabCount == 0 || hideTabsMode == HideTabsModes.HideAlways) return Rectangle.Empty;
                int size = ItemSize.Height - 4, right = ClientSize.Width - (GetTabRect(0).X < 0 || GetTabRect(TabCount - 1).Right > ClientSize.Width ? 34 : 0);
                return new Rectangle(right - size - 2, 2, size, size);
            }
        }

        // Drawn over the painted strip: Mono paints a tab control without calling OnPaint.
        protected override void WndProc(ref Message m)
        {
            base.WndProc(ref m);
            if (m.Msg == 0x000F && !CloseButton.IsEmpty) using (var g = CreateGraphics()) ControlPaint.DrawCaptionButton(g, CloseButton, CaptionButton.Close, ButtonState.Flat);
        }

        // A press on the close button selects no tab beneath it.
        protected override void OnMouseDown(MouseEventArgs e) { if (!CloseButton.Contains(e.Location)) base.OnMouseDown(e); }

        // With ShowClose, a click on the close button asks for the selected tab to close, as a middle click on a
        // tab does once it has selected the tab.
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (e.Button == MouseButtons.Left && CloseButton.Contains(e.Location)) { ClosePressed?.Invoke(this, EventArgs.Empty); return; }
            if (e.Button != MouseButtons.Middle || !ShowClose) return;
            for (int i = 0; i < TabCount; i++)
                if (GetTabRect(i).Contains(e.Location)) { SelectedIndex = i; ClosePressed?.Invoke(this, EventArgs.Empty); return; }
        }
    }

    public class ButtonWithStyle : Button
    {
        public VisualStyle Style { get; set; }
        public bool IDE2005GradBack { get; set; }
    }

    public class TitleButton : System.ComponentModel.Component
    {
        public Image Image { get; set; }
    }

    public class TitleBar : Label
    {
        public TitleBar() { ImageAlign = ContentAlignment.MiddleLeft; TextAlign = ContentAlignment.MiddleLeft; Padding = new Padding(20, 0, 0, 0); }
        public VisualStyle Style { get; set; }
        public GradientColoring GradientColoring { get; set; }
        public Color MouseOverColor { get; set; }
    }
}
