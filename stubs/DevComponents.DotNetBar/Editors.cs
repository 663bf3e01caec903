// Stand-in for DevComponents DotNetBar: the DevComponents.Editors numeric and date inputs.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace DevComponents.Editors
{
    public class InputButtonSettings
    {
        public eShortcut Shortcut { get; set; }
        public bool Visible { get; set; }
    }

    /// <summary>The numeric inputs: a NumericUpDown holding whole numbers (IntegerInput) or doubles (DoubleInput).</summary>
    public abstract class NumericInputBase : NumericUpDown
    {
        protected NumericInputBase() { Minimum = decimal.MinValue; Maximum = decimal.MaxValue; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public InputButtonSettings ButtonFreeText { get; } = new InputButtonSettings();
        public eInputFieldNavigation FieldNavigation { get; set; }
        public Color FocusHighlightColor { get; set; }
        public bool FocusHighlightEnabled { get; set; }
        public bool MouseWheelValueChangeEnabled { get; set; } = true;
        public string WatermarkText { get; set; } = "";

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            if (MouseWheelValueChangeEnabled) base.OnMouseWheel(e);
        }
    }

    public class IntegerInput : NumericInputBase
    {
        // A value outside MinValue..MaxValue is brought into the range (as DotNetBar does) instead of throwing.
        public new int Value { get { return (int)base.Value; } set { base.Value = Math.Max(Minimum, Math.Min(Maximum, value)); } }
        public int MinValue { get { return (int)Math.Max(Minimum, int.MinValue); } set { Minimum = value; } }
        public int MaxValue { get { return (int)Math.Min(Maximum, int.MaxValue); } set { Maximum = value; } }
        public new int Increment { get { return (int)base.Increment; } set { base.Increment = value; } }
    }

    public class DoubleInput : NumericInputBase
    {
        public DoubleInput() { DecimalPlaces = 2; }
        public new double Value { get { return (double)base.Value; } set { base.Value = Math.Max(Minimum, Math.Min(Maximum, (decimal)value)); } }
        public double MinValue { get { return (double)Minimum; } set { Minimum = (decimal)value; } }
        public double MaxValue { get { return (double)Maximum; } set { Maximum = (decimal)value; } }
        public new double Increment { get { return (double)base.Increment; } set { base.Increment = (decimal)value; } }
    }

    public class ComboItem
    {
        public string Text { get; set; } = "";
        public override string ToString() { return Text; }
    }
}

namespace DevComponents.Editors.DateTimeAdv
{
    /// <summary>
    /// None of these settings reach the WinForms drop-down calendar here. DotNetBar's popup
    /// calendar applies them: first day of week, the today and clear buttons, and the month shown.
    /// </summary>
    public class MonthCalendarSettings
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle CommandsBackgroundStyle { get; } = new ElementStyle();
        public ElementStyle NavigationBackgroundStyle { get; } = new ElementStyle();
        public Size CalendarDimensions { get; set; } = new Size(1, 1);
        public DateTime DisplayMonth { get; set; }
        public DayOfWeek FirstDayOfWeek { get; set; }
        public bool ClearButtonVisible { get; set; }
        public bool TodayButtonVisible { get; set; }
    }

    /// <summary>A DateTimePicker with the DotNetBar format names and settings.</summary>
    public class DateTimeInput : DateTimePicker, ISupportInitialize
    {
        private bool popupOpen;
        private eDateTimePickerFormat format = eDateTimePickerFormat.Long;
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public InputButtonSettings ButtonDropDown { get; } = new InputButtonSettings();
        public MonthCalendarSettings MonthCalendar { get; } = new MonthCalendarSettings();
        public eDotNetBarStyle Style { get; set; }
        /// <summary>
        /// Assigning this only sets the flag. In DotNetBar, setting IsPopupCalendarOpen opens or
        /// closes the popup calendar.
        /// </summary>
        public bool IsPopupCalendarOpen { get { return popupOpen; } set { popupOpen = value; } }

        public new eDateTimePickerFormat Format
        {
            get { return format; }
            // ShortTime and LongTime both become WinForms' Time format, which uses the long time
            // pattern. So ShortTime can show seconds here, where DotNetBar uses the culture's
            // short time pattern.
            set { format = value; base.Format = value == eDateTimePickerFormat.Custom ? DateTimePickerFormat.Custom : value == eDateTimePickerFormat.Short ? DateTimePickerFormat.Short : value == eDateTimePickerFormat.Long ? DateTimePickerFormat.Long : DateTimePickerFormat.Time; }
        }

        protected override void OnDropDown(EventArgs eventargs) { popupOpen = true; base.OnDropDown(eventargs); }
        protected override void OnCloseUp(EventArgs eventargs) { popupOpen = false; base.OnCloseUp(eventargs); }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
