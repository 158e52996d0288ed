// Stand-in for Owf.Controls.OutlookPanelEx, written from the callers: not the vendor's library.
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace Owf.Controls
{
    // A panel with a gradient header showing an icon and a caption; child controls sit below the header.
    public class OutlookPanelEx : Panel
    {
        int headerHeight = 25;
        string headerText = "";
        Image icon;
        Color headerColor1 = SystemColors.ControlLightLight, headerColor2 = SystemColors.Control, iconTransparentColor = Color.Empty;

        public OutlookPanelEx() { DoubleBuffered = true; ResizeRedraw = true; }

        public int HeaderHeight { get => headerHeight; set { headerHeight = value; PerformLayout(); Invalidate(); } }
        public string HeaderText { get => headerText; set { headerText = value ?? ""; Invalidate(); } }
        public Image Icon { get => icon; set { icon = value; Invalidate(); } }
        public Color HeaderColor1 { get => headerColor1; set { headerColor1 = value; Invalidate(); } }
        public Color HeaderColor2 { get => headerColor2; set { headerColor2 = value; Invalidate(); } }
        public Color IconTransparentColor { get => iconTransparentColor; set { iconTransparentColor = value; Invalidate(); } }

        public override Rectangle DisplayRectangle
        {
            get
            {
                var r = base.DisplayRectangle;
                return new Rectangle(r.X, r.Y + headerHeight, r.Width, System.Math.Max(0, r.Height - headerHeight));
            }
        }

        // Windows takes the focus off a child as it is taken out, for every container above; Mono only tells the
        // nearest one, and the others leave the child later, once its form has shut.
        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            for (Control c = Parent; c != null; c = c.Parent)
                if (c is ContainerControl cc && cc.ActiveControl != null && (cc.ActiveControl == e.Control || e.Control.Contains(cc.ActiveControl)))
                    cc.SelectNextControl(this, true, true, true, true);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var header = new Rectangle(0, 0, ClientSize.Width, headerHeight);
            if (header.Width <= 0 || header.Height <= 0) return;
            using (var brush = new LinearGradientBrush(header, headerColor1, headerColor2, LinearGradientMode.Vertical))
                e.Graphics.FillRectangle(brush, header);
            int x = 4;
            if (icon != null)
            {
                int size = System.Math.Min(icon.Height, headerHeight - 2);
                var dest = new Rectangle(x, (headerHeight - size) / 2, icon.Width * size / System.Math.Max(1, icon.Height), size);
                using (var attributes = new ImageAttributes())
                {
                    if (!iconTransparentColor.IsEmpty) attributes.SetColorKey(iconTransparentColor, iconTransparentColor);
                    e.Graphics.DrawImage(icon, dest, 0, 0, icon.Width, icon.Height, GraphicsUnit.Pixel, attributes);
                }
                x = dest.Right + 4;
            }
            using (var bold = new Font(Font, FontStyle.Bold))
                TextRenderer.DrawText(e.Graphics, headerText, bold, new Rectangle(x, 0, header.Width - x, headerHeight), ForeColor,
                    TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
    }
}
