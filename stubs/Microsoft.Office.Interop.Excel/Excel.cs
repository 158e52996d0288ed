// Stand-in for Microsoft.Office.Interop.Excel, not Microsoft's library: a workbook keeps the cell values
// the program writes and, half a second after the last change (and at exit), writes each sheet as
// EXCEL_OUTPUT (default: <temp>/Excel)/<book>.<sheet>.csv. Formatting is accepted and not kept.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlHAlign { xlHAlignCenter = -4108, xlHAlignJustify = -4130, xlHAlignLeft = -4131 }

    [ProgId("Excel.Application")]
    public class Application
    {
        public Application() { Workbooks = new Workbooks(); }
        public Workbooks Workbooks { get; }
        public bool DisplayAlerts { get; set; }
        public bool Visible { get; set; }
    }

    public class Workbooks
    {
        static int count;
        /// <summary>
        /// The Template argument is ignored: each call gives an empty workbook with one sheet,
        /// whereas Excel bases the new workbook on the given template.
        /// </summary>
        public Workbook Add(object Template = null) => new Workbook("Book" + Interlocked.Increment(ref count) + DateTime.Now.ToString("-yyyyMMdd-HHmmss"));
        /// <summary>
        /// The file is not read: this gives an empty one-sheet workbook named after the file,
        /// whereas Excel loads the file's sheets and values.
        /// </summary>
        public Workbook Open(string Filename) => new Workbook(Path.GetFileNameWithoutExtension(Filename));
    }

    public class Workbook
    {
        readonly string name;
        readonly Timer timer;
        bool pending;

        internal Workbook(string name)
        {
            this.name = name;
            timer = new Timer(_ => Flush());
            Sheets = new Sheets(this);
            AppDomain.CurrentDomain.ProcessExit += (s, e) => Flush();
        }

        public Sheets Sheets { get; }
        public Sheets Worksheets => Sheets;

        internal void Changed() { pending = true; timer.Change(500, Timeout.Infinite); }

        void Flush()
        {
            lock (this)
            {
                if (!pending) return;
                pending = false;
                var dir = Environment.GetEnvironmentVariable("EXCEL_OUTPUT") ?? Path.Combine(Path.GetTempPath(), "Excel");
                Directory.CreateDirectory(dir);
                foreach (var ws in Sheets.Where(w => w.Values.Count > 0))
                    File.WriteAllText(Path.Combine(dir, name + "." + ws.Name + ".csv"), ws.ToCsv(), Encoding.UTF8);
            }
        }
    }

    public class Sheets : IEnumerable<Worksheet>
    {
        readonly List<Worksheet> list = new List<Worksheet>();
        internal Sheets(Workbook book) { list.Add(new Worksheet(book, "Sheet1")); }

        public Worksheet this[object Index] => Index is string s
            ? list.First(w => string.Equals(w.Name, s, StringComparison.OrdinalIgnoreCase))
            : list[Convert.ToInt32(Index) - 1];

        public IEnumerator<Worksheet> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class Worksheet
    {
        internal const int MaxRow = 1048576, MaxCol = 16384;
        internal readonly Workbook Book;
        internal readonly Dictionary<(int, int), object> Values = new Dictionary<(int, int), object>();
        internal Worksheet(Workbook book, string name) { Book = book; Name = name; }

        public string Name { get; set; }
        public Range Cells => new Range(this, 1, 1, MaxRow, MaxCol);
        public Range Columns => Cells;

        public Range Range(object Cell1, object Cell2 = null)
        {
            var a = Parse((string)Cell1);
            var b = Cell2 == null ? a : Parse((string)Cell2);
            return new Range(this, Math.Min(a.r1, b.r1), Math.Min(a.c1, b.c1), Math.Max(a.r2, b.r2), Math.Max(a.c2, b.c2));
        }

        // "B2", "b2:c4", "G:J", "4:4": a missing row means whole columns, a missing column whole rows.
        static (int r1, int c1, int r2, int c2) Parse(string address)
        {
            var parts = address.Split(':').Select(p =>
            {
                int c = 0, r = 0;
                foreach (var ch in p.Trim().ToUpperInvariant())
                    if (ch >= 'A' && ch <= 'Z') c = c * 26 + ch - 'A' + 1; else r = r * 10 + ch - '0';
                return (r, c);
            }).ToList();
            var (ra, ca) = parts[0];
            var (rb, cb) = parts[parts.Count - 1];
            return (ra == 0 ? 1 : ra, ca == 0 ? 1 : ca, rb == 0 ? MaxRow : rb, cb == 0 ? MaxCol : cb);
        }

        internal void Set(int r, int c, object value)
        {
            lock (Book)
            {
                if (value == null) Values.Remove((r, c)); else Values[(r, c)] = value;
                Book.Changed();
            }
        }

        internal string ToCsv()
        {
            int rows = Values.Keys.Max(k => k.Item1), cols = Values.Keys.Max(k => k.Item2);
            var sb = new StringBuilder();
            for (int r = 1; r <= rows; r++)
                sb.AppendLine(string.Join(",", Enumerable.Range(1, cols).Select(c =>
                {
                    var s = Values.TryGetValue((r, c), out var v) ? Convert.ToString(v, CultureInfo.CurrentCulture) : "";
                    return s.IndexOfAny(new[] { ',', '"', '\r', '\n' }) < 0 ? s : "\"" + s.Replace("\"", "\"\"") + "\"";
                })));
            return sb.ToString();
        }
    }

    public class Range
    {
        readonly Worksheet ws;
        readonly int r1, c1, r2, c2;
        internal Range(Worksheet ws, int r1, int c1, int r2, int c2) { this.ws = ws; this.r1 = r1; this.c1 = c1; this.r2 = r2; this.c2 = c2; }

        // Cells(row, column) counts from this range's top-left cell; Columns("G:J") takes an address.
        public object this[object RowIndex, object ColumnIndex = null]
        {
            get => RowIndex is string a ? ws.Range(a) : new Range(ws, r1 + Convert.ToInt32(RowIndex) - 1, c1 + Convert.ToInt32(ColumnIndex) - 1, r1 + Convert.ToInt32(RowIndex) - 1, c1 + Convert.ToInt32(ColumnIndex) - 1);
            set => ((Range)this[RowIndex, ColumnIndex]).Value = value is Range r ? r.Value : value;
        }

        public object Value
        {
            // Only the top-left cell's value is returned, even for a multi-cell range, where Excel
            // returns a two-dimensional array.
            get { lock (ws.Book) return ws.Values.TryGetValue((r1, c1), out var v) ? v : null; }
            set
            {
                // An array value is stored whole in every cell, whereas Excel spreads a
                // two-dimensional array over the range's cells.
                for (int r = r1; r <= r2; r++)
                    for (int c = c1; c <= c2; c++)
                        ws.Set(r, c, value);
            }
        }

        public Range EntireColumn => new Range(ws, 1, c1, Worksheet.MaxRow, c2);
        public Range EntireRow => new Range(ws, r1, 1, r2, Worksheet.MaxCol);
        public Font Font { get; } = new Font();
        public object ColumnWidth { get; set; }
        public object HorizontalAlignment { get; set; }
        public object NumberFormat { get; set; }
        public object AutoFit() => true;
        public object Justify() => null;
    }

    public class Font { public object Bold { get; set; } }
}
