// Stand-in for DevExpress XtraEditors and XtraScheduler on Windows Forms controls: not the vendor's code.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum TileItemContentAlignment { Default, TopLeft, MiddleLeft, MiddleCenter, MiddleRight }
    public enum TileItemImageScaleMode { Default, StretchHorizontal, StretchVertical, Squeeze }
    public enum ImageAlignToText { None, LeftCenter }

    public class SimpleButton : Button { }

    public class LabelControl : Label
    {
        public LabelControl()
        {
            Appearance.Changed += (s, e) => Appearance.ApplyTo(this);
            ImageOptions = new ImageOptions(i => { Image = i; ImageAlign = ImageOptions.Alignment; TextAlign = ContentAlignment.MiddleRight; });
        }

        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public ImageOptions ImageOptions { get; }
        /// <summary>
        /// ImageAlignToText is only stored: nothing here reads it, so the image is placed by
        /// ImageOptions.Alignment with the text set to the right, unlike DevExpress, where this
        /// property places the image beside the text.
        /// </summary>
        public ImageAlignToText ImageAlignToText { get; set; }
    }

    public class SidePanel : Panel
    {
        public SidePanel() { Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    // Horizontal = true puts the panels side by side, as SplitContainer's vertical orientation does.
    public class SplitContainerControl : SplitContainer, ISupportInitialize
    {
        public bool Horizontal { get => Orientation == Orientation.Vertical; set => Orientation = value ? Orientation.Vertical : Orientation.Horizontal; }
        public int SplitterPosition { get => SplitterDistance; set => SplitterDistance = value; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class SeparatorControl : Control, ISupportInitialize
    {
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, Height / 2, Width, Height / 2);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph, Combo }

    public class EditorButton
    {
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; }
    }

    public class DateRange
    {
        public DateTime StartDate { get; set; }
        public DateTime EndDate { get; set; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public enum CalendarSelectionMode { Single, Multiple }

    // Settings of an in-place editor; a bar item asks it for the Windows Forms control to show.
    public class RepositoryItem : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public bool AutoHeight { get; set; } = true;
        /// <summary>
        /// Items without an override of this method get a plain TextBox, so a check edit shows no
        /// check box and no Caption, and a button edit shows none of its Buttons, unlike
        /// DevExpress, whose editors show them.
        /// </summary>
        internal virtual Control CreateEditor() => new TextBox();
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RepositoryItemTextEdit : RepositoryItem { }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        public string Caption { get; set; }
    }

    public class RepositoryItemButtonEdit : RepositoryItem
    {
        public List<EditorButton> Buttons { get; } = new List<EditorButton>();
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public ObservableCollection<object> Items { get; } = new ObservableCollection<object>();

        internal override Control CreateEditor()
        {
            var c = new ComboBox();
            c.Items.AddRange(Items.ToArray());
            Items.CollectionChanged += (s, e) => { c.Items.Clear(); c.Items.AddRange(Items.ToArray()); };
            return c;
        }
    }

    public class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemButtonEdit CalendarTimeProperties { get; } = new RepositoryItemButtonEdit();
        // Arial, as the program's date pickers: Mono draws no day numbers in its default font, DejaVu Sans
        internal override Control CreateEditor() => new DateTimePicker { Format = DateTimePickerFormat.Short, CalendarFont = new Font("Arial", 8.25f) };
    }
}

namespace DevExpress.XtraEditors.TableLayout
{
    public class TableDefinitionLength { public double Value { get; set; } }
    public class TableRowDefinition { public TableDefinitionLength Length { get; } = new TableDefinitionLength(); }
    public class TableColumnDefinition { public TableDefinitionLength Length { get; } = new TableDefinitionLength(); }
}

namespace DevExpress.XtraScheduler
{
    // A month calendar whose selected days (SelectedRanges, end dates exclusive) are shown in bold;
    // in Multiple mode Ctrl+click adds or removes days.
    public class DateNavigator : MonthCalendar, ISupportInitialize
    {
        public DateNavigator()
        {
            MaxSelectionCount = 366;
            // Mono draws each day in a cell Font.Height high and leaves out text whose line is taller,
            // as the default face's is (no day numbers shown); the Arial face's line fits its cell.
            Font = new Font("Arial", 8.25f);
            SelectedRanges.CollectionChanged += (s, e) => ShowRanges();
        }

        public ObservableCollection<DateRange> SelectedRanges { get; } = new ObservableCollection<DateRange>();
        public CalendarSelectionMode SelectionMode { get; set; }
        public bool ShowTodayButton { get => ShowToday; set => ShowToday = value; }
        public DateTime DateTime { get => SelectionStart; set => SetDate(value); }
        public DateTime? HotDate { get; set; }

        static IEnumerable<DateTime> Days(DateRange r)
        {
            var d = r.StartDate.Date;
            do { yield return d; d = d.AddDays(1); } while (d < r.EndDate);
        }

        void ShowRanges() => BoldedDates = SelectedRanges.SelectMany(Days).ToArray();

        protected override void OnDateSelected(DateRangeEventArgs e)
        {
            base.OnDateSelected(e);
            bool add = SelectionMode == CalendarSelectionMode.Multiple && (ModifierKeys & Keys.Control) != 0;
            var days = new SortedSet<DateTime>(add ? SelectedRanges.SelectMany(Days) : Enumerable.Empty<DateTime>());
            for (var d = e.Start.Date; d <= e.End.Date; d = d.AddDays(1))
                if (!days.Add(d)) days.Remove(d);
            var ranges = new List<DateRange>();
            foreach (var d in days)
            {
                if (ranges.Count > 0 && ranges[ranges.Count - 1].EndDate == d) ranges[ranges.Count - 1].EndDate = d.AddDays(1);
                else ranges.Add(new DateRange { StartDate = d, EndDate = d.AddDays(1) });
            }
            SelectedRanges.Clear();
            foreach (var r in ranges) SelectedRanges.Add(r);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
