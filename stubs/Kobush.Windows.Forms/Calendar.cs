// Stand-in for the Kobush.Windows.Forms month calendar, not the vendor's library: a DataGridView of six
// weeks (Monday first) whose DayCells show their date and the appointments that cover it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace Kobush.Windows.Forms
{
    public class Appointment
    {
        public string Id { get; set; }
        public string Text { get; set; }
        public DateTime StartTime { get; set; }
        public DateTime EndTime { get; set; }
        public Color BackColor { get; set; } = Color.White;
    }

    public class Calendar : DataGridView
    {
        DateTime current;

        public Calendar()
        {
            AllowUserToAddRows = AllowUserToDeleteRows = AllowUserToResizeRows = AllowUserToResizeColumns = false;
            ReadOnly = true;
            RowHeadersVisible = false;
            MultiSelect = false;
            SelectionMode = DataGridViewSelectionMode.CellSelect;
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            for (int d = 0; d < 7; d++)
                Columns.Add(new DataGridViewColumn(new DayCell())
                {
                    HeaderText = CultureInfo.CurrentCulture.DateTimeFormat.GetDayName((DayOfWeek)((d + 1) % 7)),
                    SortMode = DataGridViewColumnSortMode.NotSortable
                });
            Rows.Add(6);
            CurrentDate = DateTime.Today;
        }

        public List<Appointment> CalendarEvents { get; } = new List<Appointment>();

        // The month shown: the grid starts on the Monday on or before its first day.
        public DateTime CurrentDate
        {
            get => current;
            set
            {
                current = value.Date;
                var first = new DateTime(current.Year, current.Month, 1);
                first = first.AddDays(-(((int)first.DayOfWeek + 6) % 7));
                for (int i = 0; i < 42; i++) ((DayCell)Rows[i / 7].Cells[i % 7]).StartTime = first.AddDays(i);
                Invalidate();
            }
        }

        // Before the grid is first laid out the top-left day counts as displayed.
        public new DataGridViewCell FirstDisplayedCell => base.FirstDisplayedCell ?? Rows[0].Cells[0];

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            foreach (DataGridViewRow row in Rows) row.Height = Math.Max(24, (ClientSize.Height - ColumnHeadersHeight) / 6);
        }
    }

    public class DayCell : DataGridViewTextBoxCell
    {
        public DateTime StartTime { get; internal set; }

        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates cellState,
            object value, object formattedValue, string errorText, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            base.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, null, null, errorText, cellStyle, advancedBorderStyle, paintParts);
            var calendar = (Calendar)DataGridView;
            var font = cellStyle.Font;
            float h = font.GetHeight(graphics) + 2, y = cellBounds.Top + h;
            graphics.DrawString(StartTime.Day.ToString(), font, StartTime.Month == calendar.CurrentDate.Month ? Brushes.Black : Brushes.Gray, cellBounds.Left + 2, cellBounds.Top + 1);
            var clip = new StringFormat(StringFormatFlags.NoWrap) { Trimming = StringTrimming.EllipsisCharacter };
            foreach (var a in calendar.CalendarEvents.Where(a => a.StartTime.Date <= StartTime && a.EndTime.Date >= StartTime))
            {
                var r = new RectangleF(cellBounds.Left + 2, y, cellBounds.Width - 5, h);
                if (r.Bottom > cellBounds.Bottom) break;
                using (var back = new SolidBrush(a.BackColor)) graphics.FillRectangle(back, r);
                graphics.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width, r.Height);
                graphics.DrawString(a.Text, font, Brushes.Black, r, clip);
                y += h + 1;
            }
        }
    }

    public static class NiceColors
    {
        public static Color Color1 => Color.FromArgb(255, 179, 179);
        public static Color Color2 => Color.FromArgb(179, 230, 179);
        public static Color Color3 => Color.FromArgb(230, 230, 230);
        public static Color Color4 => Color.FromArgb(255, 214, 153);
        public static Color Color5 => Color.FromArgb(153, 204, 255);
        public static Color Color6 => Color.FromArgb(255, 255, 170);
        public static Color Color8 => Color.FromArgb(214, 179, 255);
        public static Color Color9 => Color.FromArgb(200, 200, 200);
    }
}

// The header-cell colours the program's week rows paint with; the program names them without an import.
public static class CalendarColors
{
    public static Color HeaderCellBackColorLight => Color.FromArgb(227, 239, 255);
    public static Color HeaderCellBackColorDark => Color.FromArgb(175, 210, 255);
    public static Color HeaderCellInnerBorderColor => Color.White;
    public static Color HeaderCellBorderColor => Color.FromArgb(101, 147, 207);
}
