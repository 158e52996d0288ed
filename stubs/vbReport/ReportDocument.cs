// Stand-in for vbReport.ReportDocument, not the vendor's library: prints the rows of a data source as a
// list with a title, two subtitles, column headings and a footer, page after page.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;

namespace vbReport
{
    public class ReportDocument : PrintDocument
    {
        int row, page;

        public string Title { get; set; }
        public string SubTitleLeft { get; set; }
        public string SubTitleRight { get; set; }
        public string FooterLeft { get; set; }
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 10);
        public bool AutoDiscover { get; set; }
        public object DataSource { get; set; }
        public ReportColumns Columns { get; } = new ReportColumns();

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            row = 0;
            page = 0;
            base.OnBeginPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            var g = e.Graphics;
            var m = e.MarginBounds;
            float h = Font.GetHeight(g), y = m.Top;
            var right = new StringFormat { Alignment = StringAlignment.Far };
            var rows = DataSource is DataTable t ? t.DefaultView : DataSource as IList;
            page++;
            using (var bold = new Font(Font, FontStyle.Bold))
            using (var big = new Font(Font.FontFamily, Font.Size * 1.5f, FontStyle.Bold))
            {
                g.DrawString(Title, big, Brushes.Black, m.Left, y);
                y += big.GetHeight(g);
                g.DrawString(SubTitleLeft, Font, Brushes.Black, m.Left, y);
                g.DrawString(SubTitleRight, Font, Brushes.Black, new RectangleF(m.Left, y, m.Width, h), right);
                y += h * 1.5f;
                Line(g, bold, m, y, c => c.Header);
                y += h;
                g.DrawLine(Pens.Black, m.Left, y, m.Right, y);
                y += h / 2;
                for (; rows != null && row < rows.Count && y + h <= m.Bottom - h; row++, y += h)
                {
                    var item = rows[row];
                    Line(g, Font, m, y, c => Text(TypeDescriptor.GetProperties(item)[c.Field]?.GetValue(item)));
                }
                g.DrawString(FooterLeft, Font, Brushes.Black, m.Left, m.Bottom);
                g.DrawString("Page " + page, Font, Brushes.Black, new RectangleF(m.Left, m.Bottom, m.Width, h), right);
            }
            e.HasMorePages = rows != null && row < rows.Count;
        }

        // Each column runs from its position (hundredths of an inch from the left margin) to the next column's.
        void Line(Graphics g, Font font, Rectangle m, float y, Func<ReportColumn, string> text)
        {
            var clip = new StringFormat(StringFormatFlags.NoWrap) { Trimming = StringTrimming.EllipsisCharacter };
            for (int i = 0; i < Columns.Count; i++)
            {
                int x = Columns[i].Position, next = i + 1 < Columns.Count ? Columns[i + 1].Position : m.Width;
                g.DrawString(text(Columns[i]), font, Brushes.Black, new RectangleF(m.Left + x, y, Math.Max(next - x, 1), font.GetHeight(g)), clip);
            }
        }

        static string Text(object value) =>
            value is bool b ? (b ? "Yes" : "No") : value is DateTime d ? d.ToShortDateString() : Convert.ToString(value);
    }

    public class ReportColumn
    {
        public string Header { get; set; }
        public string Field { get; set; }
        public int Position { get; set; }
    }

    public class ReportColumns : List<ReportColumn>
    {
        public void Add(string header, int position) => Add(header, header, position);
        public void Add(string header, string field, int position) => Add(new ReportColumn { Header = header, Field = field, Position = position });
    }
}
