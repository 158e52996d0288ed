// Stand-in for ComponentFactory.Krypton.Toolkit, written from the callers: not the vendor's library.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace ComponentFactory.Krypton.Toolkit
{
    /// <summary>
    /// Maps Krypton controls onto plain Windows Forms controls: palette colours become the owning
    /// control's BackColor, and button values set the button's own Image and Text.
    /// </summary>
    public enum PaletteMode { ProfessionalSystem, Office2010Blue, Office2010Silver }
    public enum ButtonStyle { NavigatorStack }

    // A colour setting that paints its control's background when given.
    public class PaletteBack
    {
        readonly Control owner;
        Color color1;
        internal PaletteBack(Control owner) { this.owner = owner; }
        public Color Color1 { get => color1; set { color1 = value; if (owner != null && !value.IsEmpty) owner.BackColor = value; } }
    }

    public class PaletteTriple
    {
        internal PaletteTriple(Control owner) { Back = new PaletteBack(owner); }
        public PaletteBack Back { get; }
    }

    public class KryptonPanel : Panel, ISupportInitialize
    {
        public KryptonPanel() { StateCommon = new PaletteBack(this); StateNormal = new PaletteBack(this); }
        /// <summary>
        /// Only stored here; in Krypton the PaletteMode picks the palette the control is drawn
        /// with.
        /// </summary>
        public PaletteMode PaletteMode { get; set; }
        public PaletteBack StateCommon { get; }
        public PaletteBack StateNormal { get; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class KryptonSplitterPanel : KryptonPanel { }

    // Each side hosts a KryptonSplitterPanel that fills the split container's own panel.
    public class KryptonSplitContainer : SplitContainer
    {
        public KryptonSplitContainer()
        {
            Panel1 = new KryptonSplitterPanel { Dock = DockStyle.Fill };
            Panel2 = new KryptonSplitterPanel { Dock = DockStyle.Fill };
            base.Panel1.Controls.Add(Panel1);
            base.Panel2.Controls.Add(Panel2);
        }
        public new KryptonSplitterPanel Panel1 { get; }
        public new KryptonSplitterPanel Panel2 { get; }
        public PaletteMode PaletteMode { get; set; }
    }

    public class ButtonValues
    {
        readonly Button owner;
        internal ButtonValues(Button owner) { this.owner = owner; }
        public Image Image { get => owner.Image; set { owner.Image = value; owner.ImageAlign = ContentAlignment.MiddleLeft; owner.TextImageRelation = TextImageRelation.ImageBeforeText; } }
        public string Text { get => owner.Text; set => owner.Text = value; }
    }

    public class KryptonButton : Button
    {
        /// <summary>
        /// StatePressed has no owner, so a pressed colour set through it changes nothing, unlike
        /// Krypton, which paints the pressed button in it.
        /// </summary>
        public KryptonButton() { Values = new ButtonValues(this); StatePressed = new PaletteTriple(null); }
        public ButtonValues Values { get; }
        public PaletteTriple StatePressed { get; }
        public ButtonStyle ButtonStyle { get; set; }
        public PaletteMode PaletteMode { get; set; }
    }

    public static class KryptonMessageBox
    {
        public static DialogResult Show(string text) => MessageBox.Show(text);
        public static DialogResult Show(string text, string caption) => MessageBox.Show(text, caption);
    }

    // Returns the text entered, or an empty string when cancelled.
    public static class KryptonInputBox
    {
        public static string Show(string prompt, string caption, string defaultResponse = "")
        {
            using (var f = new Form { Text = caption, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterParent, ClientSize = new Size(360, 110), MinimizeBox = false, MaximizeBox = false })
            {
                var box = new TextBox { Text = defaultResponse, Bounds = new Rectangle(10, 40, 340, 20) };
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Bounds = new Rectangle(190, 75, 75, 25) };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Bounds = new Rectangle(275, 75, 75, 25) };
                f.Controls.AddRange(new Control[] { new Label { Text = prompt, Bounds = new Rectangle(10, 10, 340, 25) }, box, ok, cancel });
                f.AcceptButton = ok;
                f.CancelButton = cancel;
                return f.ShowDialog() == DialogResult.OK ? box.Text : "";
            }
        }
    }
}
