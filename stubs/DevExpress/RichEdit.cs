// Stand-in for DevExpress XtraRichEdit, XtraPdfViewer and Pdf: text documents saved as RTF, text or .docx, a rich text box and a PDF text viewer; not the vendor's code.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Pdf;
using DevExpress.XtraRichEdit.API.Native;

namespace DevExpress.XtraRichEdit
{
    public enum DocumentFormat { Undefined, PlainText, Rtf, Html, OpenXml, Doc }

    public class RichEditDocumentServer : IDisposable
    {
        public Document Document { get; } = new Document(null);
        public void Dispose() { }
    }

    /// <summary>
    /// RichEditControl derives from the Windows Forms RichTextBox here, so it holds only what that
    /// box can hold. DevExpress's RichEditControl is a separate control with its own document
    /// model.
    /// </summary>
    public class RichEditControl : RichTextBox
    {
        public RichEditControl() { Document = new Document(this); }
        public Document Document { get; }

        public string HtmlText
        {
            // HtmlText gives only the box's plain text, HTML-encoded in one paragraph, so all
            // formatting is lost. DevExpress exports the document's formatting as HTML.
            get => "<html><body><p>" + WebUtility.HtmlEncode(Text).Replace("\n", "<br>") + "</p></body></html>";
            set => Text = Document.HtmlToText(value);
        }
    }
}

namespace DevExpress.XtraRichEdit.API.Native
{
    // The text of a control's or a document server's document; it loads text formats and saves RTF, text or .docx, a control shows what it loads in its box and saves its box's own RTF.
    public class Document
    {
        readonly RichTextBox box;
        string text = "", rtf;

        internal Document(RichTextBox box) { this.box = box; }

        public DocumentPosition CaretPosition => new DocumentPosition(this, box?.SelectionStart ?? text.Length);

        internal void Insert(int pos, string s)
        {
            if (box == null) { text = text.Insert(Math.Min(pos, text.Length), s); return; }
            box.Select(pos, 0);
            box.SelectedText = s;
        }

        public void LoadDocument(string fileName, DocumentFormat format)
        {
            rtf = null;
            if (format == DocumentFormat.Undefined) format = Detect(fileName);
            switch (format)
            {
                case DocumentFormat.Rtf: rtf = File.ReadAllText(fileName); break;
                case DocumentFormat.PlainText: text = File.ReadAllText(fileName); break;
                case DocumentFormat.Html: text = HtmlToText(File.ReadAllText(fileName)); break;
                case DocumentFormat.OpenXml: text = DocxText(fileName); break;
                // A Word 97-2003 (.doc) file throws here, unlike DevExpress, which can load .doc
                // documents.
                default: throw new NotSupportedException("Word 97-2003 (.doc) documents cannot be read here; save the file as .docx, .rtf or .txt.");
            }
            if (box == null) return;
            if (rtf != null) box.Rtf = rtf; else box.Text = text;
            rtf = null;
        }

        public void SaveDocument(string fileName, DocumentFormat format)
        {
            // Only plain text, .docx and RTF are written here, and the .docx holds unformatted
            // text. Other formats throw, unlike DevExpress, which also saves HTML and .doc.
            if (format == DocumentFormat.PlainText) File.WriteAllText(fileName, box?.Text ?? text);
            else if (format == DocumentFormat.OpenXml) WriteDocx(fileName, box?.Text ?? text);
            else if (format != DocumentFormat.Rtf) throw new NotSupportedException("Only RTF, text and .docx output is supported.");
            else File.WriteAllText(fileName, box?.Rtf ?? rtf ?? ToRtf(text), Encoding.ASCII);
        }

        // A .docx of one paragraph a line.
        static void WriteDocx(string fileName, string s)
        {
            XNamespace w = "http://schemas.openxmlformats.org/wordprocessingml/2006/main";
            File.Delete(fileName);
            using (var zip = ZipFile.Open(fileName, ZipArchiveMode.Create))
                foreach (var part in new Dictionary<string, object> {
                    ["[Content_Types].xml"] = XElement.Parse("<Types xmlns='http://schemas.openxmlformats.org/package/2006/content-types'><Default Extension='rels' ContentType='application/vnd.openxmlformats-package.relationships+xml'/><Default Extension='xml' ContentType='application/xml'/><Override PartName='/word/document.xml' ContentType='application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml'/></Types>"),
                    ["_rels/.rels"] = XElement.Parse("<Relationships xmlns='http://schemas.openxmlformats.org/package/2006/relationships'><Relationship Id='rId1' Type='http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument' Target='word/document.xml'/></Relationships>"),
                    ["word/document.xml"] = new XElement(w + "document", new XElement(w + "body", s.Replace("\r\n", "\n").Split('\n').Select(l =>
                        new XElement(w + "p", new XElement(w + "r", new XElement(w + "t", new XAttribute(XNamespace.Xml + "space", "preserve"), l))))))
                })
                    using (var o = zip.CreateEntry(part.Key).Open()) new XDocument(part.Value).Save(o);
        }

        static DocumentFormat Detect(string fileName)
        {
            var head = new byte[5];
            using (var f = File.OpenRead(fileName)) f.Read(head, 0, 5);
            var s = Encoding.ASCII.GetString(head);
            if (s.StartsWith("{\\rtf")) return DocumentFormat.Rtf;
            if (s.StartsWith("PK")) return DocumentFormat.OpenXml;
            if (head[0] == 0xD0 && head[1] == 0xCF) return DocumentFormat.Doc;
            return s.TrimStart().StartsWith("<") ? DocumentFormat.Html : DocumentFormat.PlainText;
        }

        internal static string HtmlToText(string html)
        {
            html = Regex.Replace(html, @"<(script|style)[^>]*>.*?</\1>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            html = Regex.Replace(html, @"<br\s*/?>|</p>|</div>|</li>|</tr>|</h\d>", "\n", RegexOptions.IgnoreCase);
            return WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", "")).Trim();
        }

        static string DocxText(string fileName)
        {
            XNamespace w = "http://schemas.openxmlformats.org/wordprocessingml/2006/main";
            using (var zip = ZipFile.OpenRead(fileName))
            using (var s = zip.GetEntry("word/document.xml").Open())
                return string.Join("\n", XDocument.Load(s).Descendants(w + "p").Select(p => string.Concat(p.Descendants()
                    .Select(e => e.Name == w + "t" ? e.Value : e.Name == w + "tab" ? "\t" : e.Name == w + "br" ? "\n" : ""))));
        }

        static string ToRtf(string s)
        {
            var sb = new StringBuilder(@"{\rtf1\ansi\deff0{\fonttbl{\f0 Calibri;}}\f0\fs22 ");
            foreach (char c in s.Replace("\r\n", "\n"))
            {
                if (c == '\\' || c == '{' || c == '}') sb.Append('\\').Append(c);
                else if (c == '\n') sb.Append("\\par\r\n");
                else if (c == '\t') sb.Append("\\tab ");
                else if (c > 127) sb.Append("\\u").Append((short)c).Append('?');
                else sb.Append(c);
            }
            return sb.Append('}').ToString();
        }
    }

    public class DocumentPosition
    {
        readonly Document document;
        internal DocumentPosition(Document document, int offset) { this.document = document; ToInt = offset; }
        public int ToInt { get; }
        public SubDocument BeginUpdateDocument() => new SubDocument(document);
        public void EndUpdateDocument(SubDocument document) { }
    }

    public class SubDocument
    {
        readonly Document document;
        internal SubDocument(Document document) { this.document = document; }
        public void InsertText(DocumentPosition pos, string text) => document.Insert(pos.ToInt, text);
    }
}

namespace DevExpress.Pdf
{
    public class PdfTextSearchParameters
    {
        public bool CaseSensitive { get; set; }
        public bool WholeWords { get; set; }
    }

    public class PdfTextSearchResults
    {
        internal PdfTextSearchResults(IList<string> words) { Words = words; }
        public IList<string> Words { get; }
    }
}

namespace DevExpress.XtraPdfViewer
{
    // Shows the text of a PDF's pages; FindText reports every match and selects the first.
    public class PdfViewer : TextBox
    {
        /// <summary>
        /// The viewer is a read-only multiline TextBox here that shows each page's words joined by
        /// spaces, with no layout or images. DevExpress's PdfViewer renders the pages themselves.
        /// </summary>
        public PdfViewer()
        {
            Multiline = true;
            ReadOnly = true;
            ScrollBars = ScrollBars.Both;
        }

        public void LoadDocument(string path)
        {
            var sb = new StringBuilder();
            using (var doc = UglyToad.PdfPig.PdfDocument.Open(path))
                foreach (var page in doc.GetPages())
                    sb.AppendLine(string.Join(" ", page.GetWords().Select(w => w.Text))).AppendLine();
            Text = sb.ToString();
        }

        public void CloseDocument() => Text = "";

        public PdfTextSearchResults FindText(string text, PdfTextSearchParameters parameters)
        {
            var pattern = Regex.Escape(text);
            if (parameters.WholeWords) pattern = @"(?<!\w)" + pattern + @"(?!\w)";
            var matches = Regex.Matches(Text, pattern, parameters.CaseSensitive ? RegexOptions.None : RegexOptions.IgnoreCase).Cast<Match>().ToList();
            if (matches.Count > 0) Select(matches[0].Index, matches[0].Length);
            return new PdfTextSearchResults(matches.Select(m => m.Value).ToList());
        }
    }
}
