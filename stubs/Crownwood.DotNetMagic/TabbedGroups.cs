// Stand-in for Crownwood.DotNetMagic TabbedGroups (leaves of tab controls laid out in sequences), written from the callers: not the vendor's library.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Crownwood.DotNetMagic.Common;

namespace Crownwood.DotNetMagic.Controls
{
    public class TGCloseRequestEventArgs : CancelEventArgs
    {
        public TGCloseRequestEventArgs(TabPage page) { TabPage = page; }
        public TabPage TabPage { get; }
    }

    public abstract class TabGroupBase : Panel
    {
        internal readonly TabbedGroups Owner;
        internal TabGroupSequence ParentSequence;
        protected TabGroupBase(TabbedGroups owner) { Owner = owner; }

        // Relative share of the parent sequence's length, given on top of the minimum sizes.
        public decimal Space { get; set; } = 100;
        internal virtual Size MinSize => MinimumSize;
        internal bool Holds(TabGroupLeaf leaf) => leaf != null && (this == leaf || this is TabGroupSequence s && s.Items.Any(g => g.Holds(leaf)));

        protected override void Dispose(bool disposing)
        {
            if (disposing) ParentSequence?.Items.Remove(this);
            base.Dispose(disposing);
        }
    }

    public class TabGroupLeaf : TabGroupBase
    {
        internal TabGroupLeaf(TabbedGroups owner) : base(owner)
        {
            TabControl = new TabControl { Dock = DockStyle.Fill };
            Controls.Add(TabControl);
            TabControl.SelectionChanged += (s, o, n) => owner.OnPageChanged(this, n);
            TabControl.Enter += (s, e) => { if (owner.ActiveLeaf != this && TabControl.SelectedTab != null) owner.OnPageChanged(this, TabControl.SelectedTab); };
            TabControl.ClosePressed += (s, e) => owner.OnCloseRequest(this);
        }

        public TabControl TabControl { get; }
        public TabPageCollection TabPages => TabControl.TabPages;
    }

    public class TabGroupSequence : TabGroupBase
    {
        internal readonly List<TabGroupBase> Items = new List<TabGroupBase>();
        internal TabGroupSequence(TabbedGroups owner) : base(owner) { }

        // The root runs in the owner's direction; each nested sequence runs across its parent.
        internal LayoutDirection Direction => ParentSequence == null ? Owner.RootDirection
            : ParentSequence.Direction == LayoutDirection.Horizontal ? LayoutDirection.Vertical : LayoutDirection.Horizontal;
        bool Horizontal => Direction == LayoutDirection.Horizontal;
        List<TabGroupBase> Shown => Items.Where(g => g.Parent == this).ToList();

        internal int Count => Items.Count;
        public TabGroupBase this[int index] => Items[index];
        public TabGroupLeaf AddNewLeaf() => Add(new TabGroupLeaf(Owner));
        public TabGroupSequence AddNewSequence() => Add(new TabGroupSequence(Owner));

        T Add<T>(T group) where T : TabGroupBase
        {
            group.ParentSequence = this;
            Items.Add(group);
            Controls.Add(group);
            foreach (var g in Items) g.Space = 100m / Items.Count;
            Reposition();
            return group;
        }

        public void RemoveAt(int index, bool ignored1 = false, bool ignored2 = false)
        {
            var g = Items[index];
            Items.RemoveAt(index);
            Controls.Remove(g);
            g.ParentSequence = null;
            Reposition();
        }

        // Empties the sequence; the root keeps one fresh leaf when AtLeastOneLeaf is set.
        public void Clear()
        {
            while (Items.Count > 0) RemoveAt(0);
            if (ParentSequence == null && Owner.AtLeastOneLeaf) AddNewLeaf();
        }

        public void Reposition() => PerformLayout();

        internal override Size MinSize
        {
            get
            {
                var kids = Shown.Select(g => g.MinSize).DefaultIfEmpty().ToList();
                int w = Horizontal ? kids.Sum(k => k.Width) : kids.Max(k => k.Width);
                int h = Horizontal ? kids.Max(k => k.Height) : kids.Sum(k => k.Height);
                return new Size(Math.Max(w, MinimumSize.Width), Math.Max(h, MinimumSize.Height));
            }
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            var shown = Shown;
            var area = DisplayRectangle;
            var prominent = shown.FirstOrDefault(g => g.Holds(Owner.ProminentLeaf));
            // The others are hidden, not sized to nothing: a form's window sized to nothing and back maps itself without end under Mono.
            foreach (var g in shown) g.Visible = prominent == null || g == prominent;
            if (prominent != null)
            {
                prominent.Bounds = area;
                (prominent as TabGroupSequence)?.PerformLayout();
                return;
            }
            int total = Horizontal ? area.Width : area.Height, pos = 0;
            var mins = shown.Select(g => Horizontal ? g.MinSize.Width : g.MinSize.Height).ToList();
            decimal sum = shown.Sum(g => Math.Max(0, g.Space));
            int free = Math.Max(0, total - mins.Sum());
            for (int i = 0; i < shown.Count; i++)
            {
                int size = i == shown.Count - 1 ? Math.Max(mins[i], total - pos)
                    : mins[i] + (int)(sum == 0 ? free / shown.Count : free * Math.Max(0, shown[i].Space) / sum);
                shown[i].Bounds = Horizontal ? new Rectangle(area.X + pos, area.Y, size, area.Height)
                    : new Rectangle(area.X, area.Y + pos, area.Width, size);
                pos += size;
                (shown[i] as TabGroupSequence)?.PerformLayout();
            }
        }
    }

    public class TabbedGroups : Panel, ISupportInitialize
    {
        public delegate void PageChangeHandler(TabbedGroups tg, TabPage tp);
        public delegate void PageCloseRequestHandler(TabbedGroups tg, TGCloseRequestEventArgs e);
        public event PageChangeHandler PageChanged;
        public event PageCloseRequestHandler PageCloseRequest;

        readonly TabGroupSequence root;
        LayoutDirection rootDirection = LayoutDirection.Horizontal;
        TabGroupLeaf prominent;

        public TabbedGroups()
        {
            root = new TabGroupSequence(this) { Dock = DockStyle.Fill };
            Controls.Add(root);
            root.AddNewLeaf();
        }

        public TabGroupSequence RootSequence => root;
        public LayoutDirection RootDirection { get => rootDirection; set { rootDirection = value; root.Reposition(); } }
        public bool AtLeastOneLeaf { get; set; }
        internal TabGroupLeaf ActiveLeaf { get; private set; }
        /// <summary>
        /// Style and the Office and IDE2005 style settings below are only stored. This stub draws
        /// its plain tab controls the same whatever they hold, whereas DotNetMagic paints the
        /// groups in the chosen visual style.
        /// </summary>
        public VisualStyle Style { get; set; }
        public OfficeStyle OfficeStyleNormal { get; set; }
        public IDE2005Style IDE2005StyleNormal { get; set; }
        public IDE2005Style IDE2005StyleSelected { get; set; }
        /// <summary>
        /// ResizeBarColor is only stored. This stub places groups edge to edge with no resize bars
        /// to colour or drag. In DotNetMagic, a bar the user can drag divides neighbouring groups.
        /// </summary>
        public Color ResizeBarColor { get; set; }
        public bool LayoutLock { get; set; }
        public bool SaveControls { get; set; }

        // While set, the prominent leaf takes the whole area and the other groups get none.
        public TabGroupLeaf ProminentLeaf { get => prominent; set { prominent = value; root.Reposition(); } }

        IEnumerable<TabGroupLeaf> Leaves(TabGroupSequence s) =>
            s.Items.SelectMany(g => g is TabGroupSequence q ? Leaves(q) : new[] { (TabGroupLeaf)g });
        public TabGroupLeaf FirstLeaf() => Leaves(root).FirstOrDefault();
        public TabGroupLeaf LastLeaf() => Leaves(root).LastOrDefault();
        // Past the last leaf: null, which ends a walk; once every leaf is emptied (a form closing down clears a fixed count of leaves) the first again.
        public TabGroupLeaf NextLeaf(TabGroupLeaf leaf) => Leaves(root).SkipWhile(l => l != leaf).Skip(1).FirstOrDefault()
            ?? (Leaves(root).All(l => l.TabPages.Count == 0) ? FirstLeaf() : null);

        internal void OnPageChanged(TabGroupLeaf leaf, TabPage page)
        {
            ActiveLeaf = leaf;
            PageChanged?.Invoke(this, page);
        }

        internal void OnCloseRequest(TabGroupLeaf leaf)
        {
            var page = leaf.TabControl.SelectedTab;
            if (page == null) return;
            var e = new TGCloseRequestEventArgs(page);
            PageCloseRequest?.Invoke(this, e);
            if (!e.Cancel) leaf.TabPages.Remove(page);
        }

        // The layout file keeps sequences with their directions, leaves, shares and page titles; hosted controls are not saved.
        public void SaveConfigToFile(string path) => Save(root).Save(path);

        XElement Save(TabGroupBase g) => g is TabGroupSequence s
            ? new XElement("Sequence", new XAttribute("Space", g.Space), new XAttribute("Direction", s.Direction), s.Items.Select(Save))
            : new XElement("Leaf", new XAttribute("Space", g.Space), ((TabGroupLeaf)g).TabPages.Cast<TabPage>()
                .Select(p => new XElement("Page", new XAttribute("Title", p.Title), new XAttribute("Selected", p.Selected))));

        public void LoadConfigFromFile(string path)
        {
            var x = XElement.Load(path);
            ProminentLeaf = null;
            // A nested sequence runs across its parent, so the root's direction gives them all (a file
            // saved before directions were kept leaves it as it is).
            if (x.Attribute("Direction") is XAttribute direction) RootDirection = (LayoutDirection)Enum.Parse(typeof(LayoutDirection), direction.Value);
            while (root.Count > 0) root.RemoveAt(0);
            Load(root, x);
            root.Reposition();
        }

        void Load(TabGroupSequence s, XElement x)
        {
            foreach (var c in x.Elements())
            {
                TabGroupBase g;
                if (c.Name == "Sequence") { var q = s.AddNewSequence(); Load(q, c); g = q; }
                else
                {
                    var l = s.AddNewLeaf();
                    foreach (var p in c.Elements("Page"))
                    {
                        var tp = l.TabPages.Add(new TabPage((string)p.Attribute("Title")));
                        if ((bool)p.Attribute("Selected")) tp.Selected = true;
                    }
                    g = l;
                }
                g.Space = (decimal)c.Attribute("Space");
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
