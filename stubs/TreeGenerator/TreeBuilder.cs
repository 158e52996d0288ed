// Stand-in for TreeGenerator, not the vendor's library: lays out the rows of a TreeDataTable as a tree
// of boxes below a root node, draws it to an image and keeps the layout as XML (one <Node> per box).
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Xml;

namespace TreeGenerator
{
    public class TreeData : DataSet
    {
        public class TreeDataTableDataTable : DataTable
        {
            public TreeDataTableDataTable() : base("TreeDataTable")
            {
                foreach (var name in new[] { "nodeID", "parentNodeID", "nodeDescription", "nodeNote" }) Columns.Add(name);
            }

            public DataRow AddTreeDataTableRow(string nodeID, string parentNodeID, string nodeDescription, string nodeNote) =>
                Rows.Add(nodeID, parentNodeID, nodeDescription, nodeNote);
        }
    }

    public class TreeBuilder : IDisposable
    {
        const int BoxWidth = 160, BoxHeight = 50, GapX = 20, GapY = 40, Margin = 20;
        readonly TreeData.TreeDataTableDataTable data;

        public TreeBuilder(TreeData.TreeDataTableDataTable data) { this.data = data; }

        public Color BGColor { get; set; } = Color.White;
        public Color FontColor { get; set; } = Color.Black;
        public Color BoxFillColor { get; set; } = Color.White;
        public Color LineColor { get; set; } = Color.Black;
        public XmlDocument xmlTree { get; private set; }

        public Stream GenerateTree(string rootNodeID, ImageFormat format)
        {
            xmlTree = new XmlDocument();
            var root = data.Rows.Cast<DataRow>().FirstOrDefault(r => (string)r["nodeID"] == rootNodeID);
            int width = Margin, height = 0;
            if (root != null) height = Place(root, xmlTree.AppendChild(xmlTree.CreateElement("Tree")), 0, ref width, new HashSet<string>());
            using (var bmp = new Bitmap(Math.Max(width - GapX + Margin, 1), height + BoxHeight + 2 * Margin))
            using (var g = Graphics.FromImage(bmp))
            using (var line = new Pen(LineColor))
            using (var fill = new SolidBrush(BoxFillColor))
            using (var text = new SolidBrush(FontColor))
            using (var font = new Font(FontFamily.GenericSansSerif, 8))
            using (var bold = new Font(font, FontStyle.Bold))
            {
                g.Clear(BGColor);
                var centre = new StringFormat { Alignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisCharacter };
                foreach (XmlElement node in xmlTree.SelectNodes("//Node"))
                {
                    var r = getRectangleFromNode(node);
                    if (node.ParentNode is XmlElement p && p.Name == "Node")
                    {
                        var pr = getRectangleFromNode(p);
                        float midY = pr.Bottom + GapY / 2f, px = pr.Left + pr.Width / 2f, x = r.Left + r.Width / 2f;
                        g.DrawLines(line, new[] { new PointF(px, pr.Bottom), new PointF(px, midY), new PointF(x, midY), new PointF(x, r.Top) });
                    }
                    g.FillRectangle(fill, r);
                    g.DrawRectangle(line, r);
                    g.DrawString(node.GetAttribute("nodeDescription"), bold, text, new RectangleF(r.X, r.Y + 6, r.Width, 16), centre);
                    g.DrawString(node.GetAttribute("nodeNote"), font, text, new RectangleF(r.X, r.Y + 26, r.Width, 16), centre);
                }
                var stream = new MemoryStream();
                bmp.Save(stream, format);
                stream.Position = 0;
                return stream;
            }
        }

        // Places row's subtree from the running left edge x and returns the depth reached; a parent is centred over its children.
        int Place(DataRow row, XmlNode parent, int level, ref int x, HashSet<string> seen)
        {
            var id = (string)row["nodeID"];
            seen.Add(id);
            var node = (XmlElement)parent.AppendChild(xmlTree.CreateElement("Node"));
            foreach (var name in new[] { "nodeID", "nodeDescription", "nodeNote" }) node.SetAttribute(name, row[name].ToString());
            int left = x, depth = level * (BoxHeight + GapY);
            foreach (var child in data.Rows.Cast<DataRow>().Where(r => (string)r["parentNodeID"] == id && !seen.Contains((string)r["nodeID"])).ToList())
                depth = Math.Max(depth, Place(child, node, level + 1, ref x, seen));
            int boxLeft = x == left ? left : (left + x - GapX) / 2 - BoxWidth / 2;
            if (x == left) x += BoxWidth + GapX;
            node.SetAttribute("X", boxLeft.ToString());
            node.SetAttribute("Y", (Margin + level * (BoxHeight + GapY)).ToString());
            return depth;
        }

        public Rectangle getRectangleFromNode(XmlNode node) =>
            new Rectangle(int.Parse(node.Attributes["X"].Value), int.Parse(node.Attributes["Y"].Value), BoxWidth, BoxHeight);

        public void Dispose() => xmlTree = null;
    }
}
