// Stand-in for SpiceLogic WinHTMLEditor: an HTML source editor (a text box holding the body HTML) with the vendor's toolbar items, written from the callers: not the vendor's library.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Mail;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading.Tasks;
using System.Windows.Forms;
using SpiceLogic.HtmlEditorControl.Domain.BOs.EditorEventArgs;
using SpiceLogic.HtmlEditorControl.Domain.BOs.UserOptions;

namespace SpiceLogic.WinHTMLEditor.WinForm
{
    public class WinFormHtmlEditor : UserControl
    {
        internal readonly TextBox Box = new TextBox { Multiline = true, AcceptsReturn = true, AcceptsTab = true, HideSelection = false, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Fill };
        internal string BaseUrl;

        public ToolStrip Toolbar1 { get; } = new ToolStrip();
        public ToolStrip Toolbar2 { get; } = new ToolStrip();
        public ToolStrip ToolbarFooter { get; } = new ToolStrip { Dock = DockStyle.Bottom };
        public ToolStripButton BtnNew { get; } = new ToolStripButton("New");
        public ToolStripButton BtnOpen { get; } = new ToolStripButton("Open");
        public ToolStripButton BtnSave { get; } = new ToolStripButton("Save");
        public ToolStripButton BtnCut { get; } = new ToolStripButton("Cut");
        public ToolStripButton BtnCopy { get; } = new ToolStripButton("Copy");
        public ToolStripButton BtnPaste { get; } = new ToolStripButton("Paste");
        public ToolStripButton BtnPasteFromMSWord { get; } = new ToolStripButton("Paste from Word");
        public ToolStripButton BtnBold { get; } = new ToolStripButton("B");
        public ToolStripButton BtnItalic { get; } = new ToolStripButton("I");
        public ToolStripButton BtnUnderline { get; } = new ToolStripButton("U");
        public ToolStripButton BtnFormatReset { get; } = new ToolStripButton("Clear format");
        public ToolStripButton BtnFormatUndo { get; } = new ToolStripButton("Undo");
        public ToolStripButton BtnFormatRedo { get; } = new ToolStripButton("Redo");
        public ToolStripButton BtnPrint { get; } = new ToolStripButton("Print");
        /// <summary>
        /// The spelling button starts disabled and nothing in this stub reads SpellCheckOptions, so
        /// there is no spell check here, while the vendor's editor checks spelling against the
        /// Hunspell dictionaries those options name.
        /// </summary>
        public ToolStripButton BtnSpellCheck { get; } = new ToolStripButton("Spelling") { Enabled = false };
        public ToolStripButton BtnSearch { get; } = new ToolStripButton("Find");
        public ToolStripButton BtnHighlightColor { get; } = new ToolStripButton("Highlight");
        public ToolStripButton BtnFontColor { get; } = new ToolStripButton("Colour");
        public ToolStripButton BtnHyperlink { get; } = new ToolStripButton("Link");
        [System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
        public ToolStripButton BtnImage { get; } = new ToolStripButton("Image");
        public ToolStripButton BtnInsertYouTubeVideo { get; } = new ToolStripButton("Video");
        public ToolStripButton BtnTable { get; } = new ToolStripButton("Table");
        public ToolStripButton BtnSymbol { get; } = new ToolStripButton("Symbol");
        public ToolStripButton BtnHorizontalRule { get; } = new ToolStripButton("Rule");
        public ToolStripButton BtnOrderedList { get; } = new ToolStripButton("1.");
        public ToolStripButton BtnUnOrderedList { get; } = new ToolStripButton("•");
        public ToolStripButton BtnAlignLeft { get; } = new ToolStripButton("Left");
        public ToolStripButton BtnAlignCenter { get; } = new ToolStripButton("Centre");
        public ToolStripButton BtnAlignRight { get; } = new ToolStripButton("Right");
        public ToolStripButton BtnOutdent { get; } = new ToolStripButton("Outdent");
        public ToolStripButton BtnIndent { get; } = new ToolStripButton("Indent");
        public ToolStripButton BtnStrikeThrough { get; } = new ToolStripButton("S");
        public ToolStripButton BtnSuperScript { get; } = new ToolStripButton("x²");
        public ToolStripButton BtnSubscript { get; } = new ToolStripButton("x₂");
        public ToolStripButton BtnBodyStyle { get; } = new ToolStripButton("Body style");
        public ToolStripComboBox CmbFontName { get; } = new ToolStripComboBox();
        public ToolStripComboBox CmbFontSize { get; } = new ToolStripComboBox();
        public ToolStripComboBox CmbTitleInsert { get; } = new ToolStripComboBox();
        public ToolStripSeparator TlstrpSeparator1 { get; } = new ToolStripSeparator();
        public ToolStripSeparator TlstrpSeparator2 { get; } = new ToolStripSeparator();
        public ToolStripSeparator TlstrpSeparator3 { get; } = new ToolStripSeparator();
        public ToolStripSeparator TlstrpSeparator4 { get; } = new ToolStripSeparator();
        public ToolStripSeparator TlstrpSeparator5 { get; } = new ToolStripSeparator();
        public ToolStripSeparator TlstrpSeparator6 { get; } = new ToolStripSeparator();
        public ToolStripSeparator TlstrpSeparator7 { get; } = new ToolStripSeparator();
        public ToolStripSeparator TlstrpSeparator8 { get; } = new ToolStripSeparator();
        public ToolStripSeparator TlstrpSeparator9 { get; } = new ToolStripSeparator();

        public event EventHandler<StatusChangedEventArgs> StatusChanged;
        public new event EventHandler<EditorKeyEventArgs> KeyDown;

        public WinFormHtmlEditor()
        {
            Content = new EditorContent(this);
            Caret = new EditorCaret(Box);
            Formatting = new EditorFormatting(this);
            Toolbar1.Items.AddRange(new ToolStripItem[] { BtnNew, BtnOpen, BtnSave, TlstrpSeparator1, CmbFontName, CmbFontSize, TlstrpSeparator2, BtnCut, BtnCopy, BtnPaste, BtnPasteFromMSWord, TlstrpSeparator3,
                BtnBold, BtnItalic, BtnUnderline, TlstrpSeparator4, BtnFormatReset, BtnFormatUndo, BtnFormatRedo, BtnPrint, BtnSpellCheck, BtnSearch });
            Toolbar2.Items.AddRange(new ToolStripItem[] { CmbTitleInsert, BtnHighlightColor, BtnFontColor, TlstrpSeparator5, BtnHyperlink, BtnImage, BtnInsertYouTubeVideo, BtnTable, BtnSymbol, BtnHorizontalRule, TlstrpSeparator6,
                BtnOrderedList, BtnUnOrderedList, TlstrpSeparator7, BtnAlignLeft, BtnAlignCenter, BtnAlignRight, TlstrpSeparator8, BtnOutdent, BtnIndent, TlstrpSeparator9, BtnStrikeThrough, BtnSuperScript, BtnSubscript, BtnBodyStyle });
            Controls.AddRange(new Control[] { Box, Toolbar2, Toolbar1, ToolbarFooter });
            Box.KeyDown += (s, e) => KeyDown?.Invoke(this, new EditorKeyEventArgs(e));

            On(BtnNew, Content.ClearContent);
            On(BtnOpen, () => { var f = AskFile(new OpenFileDialog(), "HTML|*.htm;*.html|All files|*.*"); if (f != null) DocumentHtml = File.ReadAllText(f); });
            On(BtnSave, () => { var f = AskFile(new SaveFileDialog(), "HTML|*.htm;*.html"); if (f != null) Content.SaveDocumentHtmlToFile(f); });
            On(BtnCut, Box.Cut);
            On(BtnCopy, Box.Copy);
            On(BtnPaste, Box.Paste);
            On(BtnPasteFromMSWord, PasteHtml);
            // Formatting buttons put tags into the source text around the selection, where the
            // vendor's WYSIWYG editor styles the rendered text; with nothing selected they insert
            // an empty tag pair at the caret.
            On(BtnBold, () => Wrap("<b>", "</b>"));
            On(BtnItalic, () => Wrap("<i>", "</i>"));
            On(BtnUnderline, () => Wrap("<u>", "</u>"));
            On(BtnStrikeThrough, () => Wrap("<s>", "</s>"));
            On(BtnSuperScript, () => Wrap("<sup>", "</sup>"));
            On(BtnSubscript, () => Wrap("<sub>", "</sub>"));
            On(BtnIndent, () => Wrap("<blockquote>", "</blockquote>"));
            On(BtnOutdent, () => Replace(s => Regex.Replace(s, @"^\s*<blockquote>(.*)</blockquote>\s*$", "$1", RegexOptions.Singleline | RegexOptions.IgnoreCase)));
            On(BtnAlignLeft, () => Wrap("<div style=\"text-align:left\">", "</div>"));
            On(BtnAlignCenter, () => Wrap("<div style=\"text-align:center\">", "</div>"));
            On(BtnAlignRight, () => Wrap("<div style=\"text-align:right\">", "</div>"));
            On(BtnOrderedList, () => List("ol"));
            On(BtnUnOrderedList, () => List("ul"));
            On(BtnFormatReset, () => Replace(s => Regex.Replace(s, "<[^>]*>", "")));
            On(BtnFormatUndo, Box.Undo);
            On(BtnFormatRedo, Box.Undo);
            On(BtnHorizontalRule, () => Content.InsertHtml("<hr />"));
            On(BtnFontColor, () => { var c = AskColour(); if (c != null) Formatting.ChangeForeColor(c.Value); });
            On(BtnHighlightColor, () => { var c = AskColour(); if (c != null) Wrap($"<span style=\"background-color:{ColorTranslator.ToHtml(c.Value)}\">", "</span>"); });
            On(BtnHyperlink, () => { var u = Prompt("Link address", "http://"); if (u != "") { if (Box.SelectionLength == 0) Box.SelectedText = u; Wrap($"<a href=\"{u}\">", "</a>"); } });
            On(BtnImage, () => { var f = AskFile(new OpenFileDialog(), "Images|*.png;*.jpg;*.jpeg;*.gif;*.bmp|All files|*.*"); if (f != null) Content.InsertHtml($"<img src=\"{f}\" />"); });
            On(BtnInsertYouTubeVideo, () =>
            {
                var m = Regex.Match(Prompt("YouTube video address", ""), @"(?:v=|youtu\.be/|embed/)([\w-]{11})");
                if (m.Success) Content.InsertHtml($"<iframe width=\"560\" height=\"315\" src=\"https://www.youtube.com/embed/{m.Groups[1].Value}\" frameborder=\"0\" allowfullscreen></iframe>");
            });
            On(BtnTable, () =>
            {
                var m = Regex.Match(Prompt("Rows x columns", "2x2"), @"(\d+)\s*[x,]\s*(\d+)");
                if (!m.Success) return;
                var row = "<tr>" + string.Concat(Enumerable.Repeat("<td>&nbsp;</td>", int.Parse(m.Groups[2].Value))) + "</tr>";
                Content.InsertHtml("<table border=\"1\">" + string.Concat(Enumerable.Repeat(row, int.Parse(m.Groups[1].Value))) + "</table>");
            });
            On(BtnSymbol, () => Content.InsertHtml(Prompt("Symbol (a character or an HTML entity)", "&copy;")));
            On(BtnBodyStyle, () => BodyStyle = Prompt("Body style (CSS)", BodyStyle ?? ""));
            On(BtnSearch, Find);
            On(BtnPrint, Print);

            CmbFontName.Items.AddRange(FontFamily.Families.Select(f => (object)f.Name).ToArray());
            CmbFontSize.Items.AddRange(new object[] { "8", "9", "10", "11", "12", "14", "16", "18", "20", "24", "28", "36" });
            CmbTitleInsert.Items.AddRange(new object[] { "Heading 1", "Heading 2", "Heading 3", "Heading 4", "Heading 5", "Heading 6", "Paragraph" });
            CmbFontName.ComboBox.SelectionChangeCommitted += (s, e) => Wrap($"<span style=\"font-family:'{CmbFontName.SelectedItem}'\">", "</span>");
            CmbFontSize.ComboBox.SelectionChangeCommitted += (s, e) => Wrap($"<span style=\"font-size:{CmbFontSize.SelectedItem}pt\">", "</span>");
            CmbTitleInsert.ComboBox.SelectionChangeCommitted += (s, e) =>
            {
                var tag = CmbTitleInsert.SelectedIndex < 6 ? "h" + (CmbTitleInsert.SelectedIndex + 1) : "p";
                Wrap($"<{tag}>", $"</{tag}>");
            };
        }

        public EditorContent Content { get; }
        public EditorCaret Caret { get; }
        public EditorFormatting Formatting { get; }
        public EditorOptions Options { get; } = new EditorOptions();
        public SpellCheckOptions SpellCheckOptions { get; } = new SpellCheckOptions();
        public string Charset { get; set; } = "utf-8";
        public string BodyStyle { get; set; }
        public string HeaderStyleContentElementID { get; set; }
        public bool z__ignore { get; set; }
        public ContextMenuStrip EditorContextMenuStrip { get => Box.ContextMenuStrip; set => Box.ContextMenuStrip = value; }
        public ContextMenuStrip ToolbarContextMenuStrip { get => Toolbar1.ContextMenuStrip; set => Toolbar1.ContextMenuStrip = Toolbar2.ContextMenuStrip = value; }
        public new HScrollProperties HorizontalScroll { get => base.HorizontalScroll; set { } }
        public new VScrollProperties VerticalScroll { get => base.VerticalScroll; set { } }

        public string BodyHtml { get => Box.Text; set => Box.Text = value ?? ""; }

        public string DocumentHtml
        {
            get => (Options.CustomDOCTYPE ?? "<!DOCTYPE html>") + "<html><head>"
                + $"<meta http-equiv=\"Content-Type\" content=\"text/html; charset={Charset}\" />"
                + (BaseUrl == null ? "" : $"<base href=\"{BaseUrl}\" />")
                + (string.IsNullOrEmpty(BodyStyle) ? "" : $"<style id=\"{HeaderStyleContentElementID}\">body {{ {BodyStyle} }}</style>")
                + $"</head><body>{BodyHtml}</body></html>";
            set
            {
                var m = Regex.Match(value ?? "", "<body[^>]*>(.*)</body>", RegexOptions.Singleline | RegexOptions.IgnoreCase);
                BodyHtml = m.Success ? m.Groups[1].Value : value;
            }
        }

        internal void OnStatus(string message) => StatusChanged?.Invoke(this, new StatusChangedEventArgs(message));

        static void On(ToolStripItem item, Action action) => item.Click += (s, e) => action();

        internal void Replace(Func<string, string> change)
        {
            Box.SelectedText = change(Box.SelectedText);
            Box.Focus();
        }

        // Puts the tags round the selection and keeps the inner text selected.
        internal void Wrap(string open, string close)
        {
            string inner = Box.SelectedText;
            int start = Box.SelectionStart;
            Box.SelectedText = open + inner + close;
            Box.Select(start + open.Length, inner.Length);
            Box.Focus();
        }

        void List(string tag) => Replace(s => $"<{tag}>" + string.Concat(s.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None).Select(l => $"<li>{l}</li>")) + $"</{tag}>");

        void PasteHtml()
        {
            if (!Clipboard.ContainsText(TextDataFormat.Html)) { Box.Paste(); return; }
            var html = Clipboard.GetText(TextDataFormat.Html);
            var m = Regex.Match(html, "<!--StartFragment-->(.*)<!--EndFragment-->", RegexOptions.Singleline);
            Content.InsertHtml(m.Success ? m.Groups[1].Value : html);
        }

        void Find()
        {
            var text = Prompt("Find", "");
            if (text == "") return;
            int i = Box.Text.IndexOf(text, Box.SelectionStart + Box.SelectionLength, StringComparison.OrdinalIgnoreCase);
            if (i < 0) i = Box.Text.IndexOf(text, StringComparison.OrdinalIgnoreCase);
            if (i < 0) return;
            Box.Select(i, text.Length);
            Box.ScrollToCaret();
            Box.Focus();
        }

        void Print()
        {
            string rest = Content.GetBodyText();
            using (var doc = new PrintDocument())
            using (var dialog = new PrintDialog { Document = doc })
            {
                doc.PrintPage += (s, e) =>
                {
                    e.Graphics.MeasureString(rest, Font, e.MarginBounds.Size, StringFormat.GenericTypographic, out int chars, out _);
                    e.Graphics.DrawString(rest.Substring(0, chars), Font, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic);
                    rest = rest.Substring(chars);
                    e.HasMorePages = rest.Length > 0;
                };
                if (dialog.ShowDialog(this) == DialogResult.OK) doc.Print();
            }
        }

        string AskFile(FileDialog dialog, string filter)
        {
            using (dialog)
            {
                dialog.Filter = filter;
                return dialog.ShowDialog(this) == DialogResult.OK ? dialog.FileName : null;
            }
        }

        Color? AskColour()
        {
            using (var d = new ColorDialog()) return d.ShowDialog(this) == DialogResult.OK ? d.Color : (Color?)null;
        }

        // Returns the text entered, or an empty string when cancelled.
        string Prompt(string prompt, string value)
        {
            using (var f = new Form { Text = prompt, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterParent, ClientSize = new Size(360, 75), MinimizeBox = false, MaximizeBox = false })
            {
                var box = new TextBox { Text = value, Bounds = new Rectangle(10, 10, 340, 20) };
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Bounds = new Rectangle(190, 40, 75, 25) };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Bounds = new Rectangle(275, 40, 75, 25) };
                f.Controls.AddRange(new Control[] { box, ok, cancel });
                f.AcceptButton = ok;
                f.CancelButton = cancel;
                return f.ShowDialog(this) == DialogResult.OK ? box.Text : "";
            }
        }
    }

    public class EditorCaret
    {
        readonly TextBox box;
        internal EditorCaret(TextBox box) { this.box = box; }
        public void SetCaretAtEnd() => box.Select(box.TextLength, 0);
    }

    public class EditorFormatting
    {
        readonly WinFormHtmlEditor editor;
        internal EditorFormatting(WinFormHtmlEditor editor) { this.editor = editor; }

        // Colours the selection, or the whole body when nothing is selected.
        public void ChangeForeColor(Color color)
        {
            var css = "color:" + ColorTranslator.ToHtml(color);
            if (editor.Box.SelectionLength > 0) editor.Wrap($"<span style=\"{css}\">", "</span>");
            else editor.BodyStyle = string.IsNullOrEmpty(editor.BodyStyle) ? css : editor.BodyStyle.TrimEnd(' ', ';') + "; " + css;
        }
    }

    public class EditorContent
    {
        static readonly Regex ImageSource = new Regex("(<img[^>]+src\\s*=\\s*[\"'])([^\"']+)", RegexOptions.IgnoreCase);
        readonly WinFormHtmlEditor editor;
        internal EditorContent(WinFormHtmlEditor editor) { this.editor = editor; }

        public void ClearContent() => editor.Box.Clear();
        public void InsertHtml(string html, bool _ = false) => editor.Box.SelectedText = html ?? "";
        public void InsertText(string text) => InsertHtml(WebUtility.HtmlEncode(text ?? "").Replace("\r\n", "\n").Replace("\n", "<br />"));
        public void InsertHtmlBetweenHead(string html) => editor.BodyHtml = html + editor.BodyHtml;
        public string GetBodyHtml(bool _ = false) => editor.BodyHtml;
        public void SetBodyHtml(string html) => editor.BodyHtml = html;
        public string GetDocumentHtml() => editor.DocumentHtml;
        public void UpdateBaseUrl(string url) => editor.BaseUrl = url;
        public void SaveDocumentHtmlToFile(string path) => File.WriteAllText(path, editor.DocumentHtml);
        public void SaveBodyHtmlToFile(string path) => File.WriteAllText(path, editor.BodyHtml);
        public void LoadBodyHtmlFromFile(string path, Encoding encoding) => editor.DocumentHtml = File.ReadAllText(path, encoding);

        public string GetBodyText()
        {
            var s = Regex.Replace(editor.BodyHtml, "<(script|style)[^>]*>.*?</\\1>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            s = Regex.Replace(s, "<br\\s*/?>|</(p|div|li|h\\d|tr)>", "\n", RegexOptions.IgnoreCase);
            return WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]*>", ""));
        }

        static string LocalPath(string src)
        {
            if (src.StartsWith("file:", StringComparison.OrdinalIgnoreCase)) src = new Uri(src).LocalPath;
            return src.IndexOf("://", StringComparison.Ordinal) < 0 && File.Exists(src) ? src : null;
        }

        // Local images become linked resources named by content id; the text part is the body as plain text.
        public MailMessage GetEmailMessageWithLocalImagesEmbedded()
        {
            var images = new List<LinkedResource>();
            var html = ImageSource.Replace(editor.DocumentHtml, m =>
            {
                var path = LocalPath(m.Groups[2].Value);
                if (path == null) return m.Value;
                var ext = Path.GetExtension(path).TrimStart('.').ToLowerInvariant();
                var image = new LinkedResource(path, "image/" + (ext == "jpg" ? "jpeg" : ext)) { ContentId = "image" + images.Count };
                images.Add(image);
                return m.Groups[1].Value + "cid:" + image.ContentId;
            });
            var view = AlternateView.CreateAlternateViewFromString(html, Encoding.UTF8, "text/html");
            images.ForEach(view.LinkedResources.Add);
            var message = new MailMessage { Body = GetBodyText(), BodyEncoding = Encoding.UTF8 };
            message.AlternateViews.Add(view);
            return message;
        }

        // Uploads local images by FTP, points the body at their remote copies and reports through StatusChanged.
        public async Task FTPUploadLocalImagesAndUpdateHtmlWithAbsoluteUrlsAsync()
        {
            var ftp = editor.Options.FTPSettingsForRemoteResources;
            editor.OnStatus("Starting upload of local images");
            try
            {
                var sources = ImageSource.Matches(editor.BodyHtml).Cast<Match>().Select(m => m.Groups[2].Value).Distinct().Where(s => LocalPath(s) != null).ToList();
                await Task.Run(() => sources.ForEach(s => Upload(ftp, LocalPath(s))));
                var html = editor.BodyHtml;
                foreach (var s in sources) html = html.Replace(s, ftp.UrlOfTheRemoteFolderPath.TrimEnd('/') + "/" + Path.GetFileName(LocalPath(s)));
                editor.BodyHtml = html;
                editor.OnStatus($"Success: {sources.Count} image(s) uploaded");
            }
            catch (Exception ex)
            {
                editor.OnStatus("Failed: " + ex.Message);
            }
        }

        static void Upload(FTPSettings ftp, string path)
        {
            var request = (FtpWebRequest)WebRequest.Create($"ftp://{ftp.Host}:{(ftp.Port > 0 ? ftp.Port : 21)}/{ftp.RemoteFolderPath.Trim('/')}/{Path.GetFileName(path)}");
            request.Method = WebRequestMethods.Ftp.UploadFile;
            request.Credentials = new NetworkCredential(ftp.UserName, ftp.Password);
            request.UsePassive = ftp.ConnectionMode != FTPSettings.ConnectionModes.Active;
            if (ftp.Timeout > 0) request.Timeout = ftp.Timeout;
            using (var target = request.GetRequestStream())
            using (var source = File.OpenRead(path))
                source.CopyTo(target);
            using (request.GetResponse()) { }
        }
    }
}
