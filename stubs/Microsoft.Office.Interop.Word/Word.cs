// Stand-in for Microsoft.Office.Interop.Word, not Microsoft's library: documents are held as text,
// merge fields are the «Name» spans of that text, and an edited document's text is written to
// WORD_OUTPUT (default: <temp>/Word) as <name>.txt; Save writes it to the document's own file; an
// inserted RTF file gives its text.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Word
{
    public enum WdSelectionType { wdSelectionIP = 1, wdSelectionNormal = 2 }
    public enum WdReplace { wdReplaceOne = 1, wdReplaceAll = 2 }
    public enum XlHAlign { xlHAlignCenter = -4108, xlHAlignLeft = -4131 }

    public interface _Application { void Quit(object SaveChanges = null); }
    public interface _Document { void Close(object SaveChanges = null); }

    [ProgId("Word.Application")]
    public class Application : _Application
    {
        public Application() { Documents = new Documents(this); }
        public bool Visible { get; set; }
        public Documents Documents { get; }
        internal DocumentClass Active;
        public Selection Selection => Active?.Selection;
        /// <summary>
        /// SaveChanges is ignored and every open document is closed without saving, whereas Word
        /// saves, discards or prompts as SaveChanges says.
        /// </summary>
        public void Quit(object SaveChanges = null) { foreach (var d in Documents.List.ToList()) d.Close(); }
    }

    public class ApplicationClass : Application { }

    public class Documents
    {
        readonly Application app;
        internal readonly List<DocumentClass> List = new List<DocumentClass>();
        internal Documents(Application app) { this.app = app; }
        /// <summary>
        /// ConfirmConversions and ReadOnly are ignored, so Save still writes back to a file that
        /// was opened read-only.
        /// </summary>
        public Document Open(object FileName, object ConfirmConversions = null, object ReadOnly = null) => Track(new DocumentClass(app, (string)FileName));
        public Document Add() => Track(new DocumentClass(app, null));
        Document Track(DocumentClass d) { List.Add(d); app.Active = d; return d; }
        internal void Remove(DocumentClass d) { List.Remove(d); if (app.Active == d) app.Active = List.LastOrDefault(); }
    }

    public interface Document : _Document
    {
        Application Application { get; }
        Range Content { get; }
        List<Field> Fields { get; }
        List<Hyperlink> Hyperlinks { get; }
        InlineShapes InlineShapes { get; }
        void Activate();
        void Select();
        void Save();
    }

    class DocumentClass : Document
    {
        static readonly XNamespace W = "http://schemas.openxmlformats.org/wordprocessingml/2006/main";
        internal string Text = "";
        readonly string file;
        readonly List<Range> ranges = new List<Range>();

        internal DocumentClass(Application app, string fileName)
        {
            Application = app;
            file = fileName;
            if (fileName != null) Text = ReadText(fileName);
            Selection = new Selection(this, 0, 0);
        }

        public Application Application { get; }
        internal Selection Selection { get; }
        public Range Content => new Range(this, 0, Text.Length);
        public List<Field> Fields => Spans("«[^«»\r\n]*»").Select(m => new Field(new Range(this, m.Index, m.Index + m.Length))).ToList();
        public List<Hyperlink> Hyperlinks => Spans(@"<a\s[^>]*?href\s*=\s*""([^""]*)""").Select(LinkAt).ToList();
        public InlineShapes InlineShapes => new InlineShapes(Spans(@"<a\s[^>]*?href\s*=\s*""([^""]*)""[^>]*>\s*<img\b").Select(m => new InlineShape { Hyperlink = LinkAt(m) }).ToList());

        public void Activate() => Application.Active = this;
        public void Select() { Activate(); Selection.Set(0, Text.Length); }
        public void Save() { if (file != null) File.WriteAllText(file, Text); }
        /// <summary>
        /// SaveChanges is ignored: the document is only dropped from the list and never saved,
        /// unlike Word, which saves or prompts as told.
        /// </summary>
        public void Close(object SaveChanges = null) => Application.Documents.Remove(this);

        IEnumerable<Match> Spans(string pattern) => Regex.Matches(Text, pattern, RegexOptions.IgnoreCase).Cast<Match>();
        Hyperlink LinkAt(Match m) => new Hyperlink(new Range(this, m.Groups[1].Index, m.Groups[1].Index + m.Groups[1].Length));

        internal void Track(Range r) => ranges.Add(r);

        // Replaces r's text and moves every other range that lies after or across the change.
        internal void Replace(Range r, string s)
        {
            int a = r.Start, b = r.End, d = s.Length - (b - a);
            Text = Text.Substring(0, a) + s + Text.Substring(b);
            foreach (var x in ranges)
                x.Set(x.Start >= b ? x.Start + d : Math.Min(x.Start, a), x.End >= b ? x.End + d : Math.Min(x.End, a));
            r.Set(a, a + s.Length);
            if (file != null)
            {
                var dir = Environment.GetEnvironmentVariable("WORD_OUTPUT") ?? Path.Combine(Path.GetTempPath(), "Word");
                Directory.CreateDirectory(dir);
                File.WriteAllText(Path.Combine(dir, Path.GetFileNameWithoutExtension(file) + ".txt"), Text);
            }
        }

        // A .docx gives the text of its paragraphs; any other file is read as text.
        internal static string ReadText(string path)
        {
            using (var fs = File.OpenRead(path))
            {
                if (fs.ReadByte() != 'P' || fs.ReadByte() != 'K') return File.ReadAllText(path);
                fs.Position = 0;
                using (var zip = new ZipArchive(fs))
                using (var xml = zip.GetEntry("word/document.xml").Open())
                    return string.Join(Environment.NewLine, XDocument.Load(xml).Descendants(W + "p").Select(p => string.Concat(p.Descendants().Select(
                        e => e.Name == W + "t" ? e.Value : e.Name == W + "tab" ? "\t" : e.Name == W + "br" ? Environment.NewLine : ""))));
            }
        }
    }

    public class Range
    {
        internal readonly DocumentClass Doc;
        internal int Start, End;
        internal Range(DocumentClass doc, int start, int end) { Doc = doc; Start = start; End = end; doc.Track(this); }
        internal void Set(int start, int end) { Start = start; End = end; }
        public string Text { get => Doc.Text.Substring(Start, End - Start); set => Doc.Replace(this, value ?? ""); }
        // An RTF file is converted to its text, as Word converts it on insertion.
        public void InsertFile(string FileName, object Range = null, object ConfirmConversions = null, object Link = null, object Attachment = null)
        {
            var text = DocumentClass.ReadText(FileName);
            if (text.StartsWith(@"{\rtf")) using (var box = new System.Windows.Forms.RichTextBox { Rtf = text }) text = box.Text;
            Doc.Replace(this, text);
        }
    }

    public class Selection : Range
    {
        internal Selection(DocumentClass doc, int start, int end) : base(doc, start, end) { }
        public WdSelectionType Type => End > Start ? WdSelectionType.wdSelectionNormal : WdSelectionType.wdSelectionIP;
        public Range Range => this;
        public Find Find => new Find(Doc);
        public void TypeText(string Text) { Doc.Replace(this, Text ?? ""); Set(End, End); }
        public void Delete() { if (Start == End && End < Doc.Text.Length) End++; Doc.Replace(this, ""); }
        public void TypeBackspace() { if (Start == End && Start > 0) Start--; Doc.Replace(this, ""); }
    }

    public class Field
    {
        readonly Range result;
        internal Field(Range result) { this.result = result; }
        public void Select() { result.Doc.Activate(); result.Doc.Selection.Set(result.Start, result.End); }
    }

    public class Find
    {
        readonly DocumentClass doc;
        internal Find(DocumentClass doc) { this.doc = doc; }
        public string Text { get; set; }
        public Replacement Replacement { get; } = new Replacement();
        public void ClearFormatting() { }

        /// <summary>
        /// The search always covers the whole document text with a case-sensitive ordinal match,
        /// whereas Word searches from the range or selection and by default ignores case. A search
        /// without replacing does not move the selection to the match as Word does.
        /// </summary>
        public bool Execute(object Replace = null)
        {
            if (string.IsNullOrEmpty(Text)) return false;
            int n = Equals(Replace, WdReplace.wdReplaceAll) ? int.MaxValue : Equals(Replace, WdReplace.wdReplaceOne) ? 1 : 0;
            bool found = false;
            for (int i = doc.Text.IndexOf(Text, StringComparison.Ordinal); i >= 0; i = doc.Text.IndexOf(Text, i, StringComparison.Ordinal))
            {
                found = true;
                if (n-- <= 0) break;
                var r = new Range(doc, i, i + Text.Length) { Text = Replacement.Text ?? "" };
                i = r.End;
            }
            return found;
        }
    }

    public class Replacement
    {
        public string Text { get; set; }
        public void ClearFormatting() { }
    }

    public class Hyperlink
    {
        readonly Range address;
        internal Hyperlink(Range address) { this.address = address; }
        public string Address { get => address.Text; set => address.Text = value; }
    }

    public class InlineShape { public Hyperlink Hyperlink { get; internal set; } }

    public class InlineShapes
    {
        readonly List<InlineShape> list;
        internal InlineShapes(List<InlineShape> list) { this.list = list; }
        public int Count => list.Count;
        public InlineShape this[int Index] => list[Index - 1];
    }
}
