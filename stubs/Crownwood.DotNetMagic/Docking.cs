// Stand-in for Crownwood.DotNetMagic docking (DockingManager, Content, WindowContent), written from the callers: not the vendor's library.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Crownwood.DotNetMagic.Common;

namespace Crownwood.DotNetMagic.Docking
{
    /// <summary>
    /// Docks contents as plain panels with no floating windows, whatever AllowFloating is set to:
    /// each docking call makes a new zone at one side of the host, and a zone stacks its shown
    /// windows, so three windows in 100 pixels get 33, 33 and 34. Content.Window links a content to
    /// its window, and removing a content from the collection undocks it.
    /// </summary>
    public enum State { DockLeft, DockRight, DockTop }

    public class Content
    {
        string fullTitle;
        internal WindowContent Window;
        internal Content(Control control, string title) { Control = control; Title = title; DisplaySize = new Size(200, 200); }

        public Control Control { get; set; }
        public string Title { get; }
        public string FullTitle { get => fullTitle ?? Title; set { fullTitle = value; if (Window != null) Window.Caption.Text = FullTitle; } }
        public Size DisplaySize { get; set; }
        public bool HideButton { get; set; }
        public bool CloseButton { get; set; }
        public bool CloseOnHide { get; set; }

        public void BringToFront() { Window?.SetShown(true); Control.Focus(); }
    }

    public class ContentCollection
    {
        readonly DockingManager manager;
        readonly List<Content> list = new List<Content>();
        internal ContentCollection(DockingManager manager) { this.manager = manager; }

        public Content this[string title] => list.FirstOrDefault(c => c.Title == title);
        public Content Add(Control control, string title) { var c = new Content(control, title); list.Add(c); return c; }
        /// <summary>
        /// The image list and index are dropped, so no icon shows with the content, unlike
        /// DotNetMagic, which draws it beside the title.
        /// </summary>
        public Content Add(Control control, string title, ImageList images, int imageIndex) => Add(control, title);
        public bool Contains(Content content) => list.Contains(content);
        public void Remove(Content content) { if (list.Remove(content)) manager.Undock(content); }
        public void Clear() { foreach (var c in list.ToList()) Remove(c); }
    }

    // A band docked at one side of the host, holding windows one above the other.
    public class Zone : Panel
    {
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            var shown = Controls.OfType<WindowContent>().Where(c => c.Shown).ToList();
            for (int i = 0, y = 0; i < shown.Count; i++)
            {
                int h = i == shown.Count - 1 ? ClientSize.Height - y : ClientSize.Height / shown.Count;
                shown[i].Bounds = new Rectangle(0, y, ClientSize.Width, h);
                y += h;
            }
        }
    }

    public class WindowContent : Panel
    {
        internal readonly Label Caption = new Label { Dock = DockStyle.Top, Height = 20, TextAlign = ContentAlignment.MiddleLeft, BackColor = SystemColors.ActiveCaption, ForeColor = SystemColors.ActiveCaptionText };
        internal bool Shown = true;
        internal WindowContent(Content content)
        {
            content.Window = this;
            Caption.Text = content.FullTitle;
            if (content.Control is Form f) { f.TopLevel = false; f.FormBorderStyle = FormBorderStyle.None; }
            content.Control.Dock = DockStyle.Fill;
            Controls.Add(content.Control);
            Controls.Add(Caption);
            content.Control.Visible = true;
        }

        public Zone ParentZone => Parent as Zone;

        internal void SetShown(bool shown)
        {
            Shown = Visible = shown;
            if (Parent == null) return;
            Parent.Visible = Parent.Controls.OfType<WindowContent>().Any(c => c.Shown);
            Parent.PerformLayout();
        }
    }

    public class DockingManager : IDisposable
    {
        readonly Control host;
        public DockingManager(Control host, VisualStyle style) { this.host = host; Style = style; Contents = new ContentCollection(this); }

        public ContentCollection Contents { get; }
        public Control InnerControl { get; set; }
        public VisualStyle Style { get; set; }
        public bool AutoResize { get; set; }
        public bool AllowFloating { get; set; }

        // Zones are added after the inner control, so the host docks them first and the inner control fills the rest.
        public WindowContent AddContentWithState(Content content, State state)
        {
            var zone = new Zone { Dock = state == State.DockLeft ? DockStyle.Left : state == State.DockRight ? DockStyle.Right : DockStyle.Top };
            if (state == State.DockTop) zone.Height = content.DisplaySize.Height; else zone.Width = content.DisplaySize.Width;
            host.Controls.Add(zone);
            return AddContentToZone(content, zone, 0);
        }

        public WindowContent AddContentToZone(Content content, Zone zone, int index)
        {
            Undock(content);
            var wc = new WindowContent(content);
            zone.Controls.Add(wc);
            zone.Controls.SetChildIndex(wc, Math.Min(index, zone.Controls.Count - 1));
            zone.Visible = true;
            return wc;
        }

        public void ShowContent(Content content) => content.Window?.SetShown(true);
        public void HideContent(Content content) => content.Window?.SetShown(false);

        // Takes the content's control out of its window and drops the window, and its zone once empty.
        internal void Undock(Content content)
        {
            var wc = content.Window;
            if (wc == null) return;
            content.Window = null;
            wc.Controls.Remove(content.Control);
            var zone = wc.Parent;
            if (!wc.IsDisposed) wc.Dispose();
            if (zone != null && zone.Controls.Count == 0) zone.Dispose();
        }

        public void Dispose() => Contents.Clear();
    }
}
