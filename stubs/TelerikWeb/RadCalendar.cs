// Stand-in for Telerik RadCalendar and the date pickers (Telerik.Web.UI): a month grid whose day links
// post back to select a date, and date/time pickers on a plain text box.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.WebControls;
using Telerik.Web.UI.Calendar;

namespace Telerik.Web.UI.Calendar
{
    public class SelectedDatesEventArgs : EventArgs
    {
        public SelectedDatesEventArgs(IList<RadDate> selectedDates) { SelectedDates = selectedDates; }

        public IList<RadDate> SelectedDates { get; private set; }
    }

    public class DefaultViewChangedEventArgs : EventArgs { }
}

namespace Telerik.Web.UI
{
    public class RadDate
    {
        public RadDate(DateTime date) { Date = date; }

        public DateTime Date { get; set; }
    }

    /// <summary>A day drawn in its own style: a date, or with Repeatable "Today" the current day.</summary>
    public class RadCalendarDay
    {
        private readonly TableItemStyle itemStyle = new TableItemStyle();

        public string Repeatable { get; set; }
        public DateTime Date { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public TableItemStyle ItemStyle { get { return itemStyle; } }

        public bool IsDay(DateTime day)
        {
            return Repeatable == "Today" ? day == DateTime.Today : day == Date.Date;
        }
    }

    /// <summary>Names of the page's client functions the calendar calls.</summary>
    public class CalendarClientEvents
    {
        /// <summary>Called with the day's link before it posts back; returning false cancels.</summary>
        public string OnDateClick { get; set; }
    }

    [ParseChildren(true)]
    public class RadCalendar : WebControl, IPostBackEventHandler
    {
        public event EventHandler<SelectedDatesEventArgs> SelectionChanged;
        public event EventHandler<DefaultViewChangedEventArgs> DefaultViewChanged;

        private readonly List<RadDate> selectedDates = new List<RadDate>();
        private readonly List<RadCalendarDay> specialDays = new List<RadCalendarDay>();
        private readonly CalendarClientEvents clientEvents = new CalendarClientEvents();

        public RadCalendar() : base(HtmlTextWriterTag.Table) { }

        [PersistenceMode(PersistenceMode.InnerProperty)]
        public List<RadCalendarDay> SpecialDays { get { return specialDays; } }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public CalendarClientEvents ClientEvents { get { return clientEvents; } }
        public bool ShowRowHeaders { get; set; }
        public FirstDayOfWeek FirstDayOfWeek { get; set; }

        public IList<RadDate> SelectedDates { get { return selectedDates; } }

        public DateTime FocusedDate
        {
            get { return (DateTime)(ViewState["FocusedDate"] ?? DateTime.Today); }
            set { ViewState["FocusedDate"] = value; }
        }

        public bool AutoPostBack { get; set; }

        protected override void OnPreRender(EventArgs e)
        {
            base.OnPreRender(e);
            Page.ClientScript.GetPostBackEventReference(this, "");
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            DateTime first = new DateTime(FocusedDate.Year, FocusedDate.Month, 1);
            writer.RenderBeginTag(HtmlTextWriterTag.Tr);
            writer.AddAttribute(HtmlTextWriterAttribute.Colspan, "7");
            writer.RenderBeginTag(HtmlTextWriterTag.Th);
            Link(writer, "&lt;", "month|-1");
            writer.Write(" " + first.ToString("MMMM yyyy", CultureInfo.InvariantCulture) + " ");
            Link(writer, "&gt;", "month|1");
            writer.RenderEndTag();
            writer.RenderEndTag();
            DateTime day = first.AddDays(-(int)first.DayOfWeek);
            while (day < first.AddMonths(1))
            {
                writer.RenderBeginTag(HtmlTextWriterTag.Tr);
                for (int i = 0; i < 7; i++, day = day.AddDays(1))
                {
                    bool selected = selectedDates.Exists(d => d.Date.Date == day);
                    RadCalendarDay special = specialDays.Find(d => d.IsDay(day));
                    writer.AddAttribute(HtmlTextWriterAttribute.Class, (selected ? "rcSelected" : (day.Month == first.Month ? "" : "rcOtherMonth")) + (special == null ? "" : " " + special.ItemStyle.CssClass));
                    writer.RenderBeginTag(HtmlTextWriterTag.Td);
                    Link(writer, day.Day.ToString(), "day|" + day.Ticks, clientEvents.OnDateClick);
                    writer.RenderEndTag();
                }
                writer.RenderEndTag();
            }
        }

        private void Link(HtmlTextWriter writer, string html, string argument, string onClick = null)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Href, "javascript:" + (string.IsNullOrEmpty(onClick) ? "" : "if (" + onClick + "(this, null) !== false) ")
                + Page.ClientScript.GetPostBackEventReference(this, argument));
            writer.RenderBeginTag(HtmlTextWriterTag.A);
            writer.Write(html);
            writer.RenderEndTag();
        }

        void IPostBackEventHandler.RaisePostBackEvent(string eventArgument)
        {
            string[] parts = eventArgument.Split('|');
            if (parts[0] == "month")
            {
                FocusedDate = FocusedDate.AddMonths(int.Parse(parts[1]));
                if (DefaultViewChanged != null) DefaultViewChanged(this, new DefaultViewChangedEventArgs());
            }
            else
            {
                selectedDates.Clear();
                selectedDates.Add(new RadDate(new DateTime(long.Parse(parts[1]))));
                if (SelectionChanged != null) SelectionChanged(this, new SelectedDatesEventArgs(selectedDates));
            }
        }
    }

    public class RadDateInput : TextBox
    {
        public string DateFormat { get; set; }
        public string DisplayDateFormat { get; set; }
    }

    /// <summary>The time list of a date/time picker: times Interval apart, in Columns.</summary>
    public class TimeView
    {
        public int Columns { get; set; }
        public TimeSpan Interval { get; set; }
        public CultureInfo Culture { get; set; }
    }

    /// <summary>A date picker: an HTML date input holding the date.</summary>
    [ParseChildren(true), ValidationProperty("ValidationDate")]
    public class RadDatePicker : WebControl, IPostBackDataHandler
    {
        private readonly RadDateInput dateInput = new RadDateInput();
        private readonly RadCalendar calendar = new RadCalendar();

        public RadDatePicker() : base(HtmlTextWriterTag.Span)
        {
            MinDate = new DateTime(1980, 1, 1);
            dateInput.DateFormat = "yyyy-MM-dd";
        }

        public DateTime MinDate { get; set; }
        public DateTime MaxDate { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public RadDateInput DateInput { get { return dateInput; } }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public RadCalendar Calendar { get { return calendar; } }
        public CultureInfo Culture { get; set; }
        public string Skin { get; set; }
        public bool EnableEmbeddedSkins { get; set; }

        public DateTime? SelectedDate
        {
            get { return (DateTime?)ViewState["SelectedDate"]; }
            set { ViewState["SelectedDate"] = value; }
        }

        /// <summary>The date as validators read it (yyyy-MM-dd, which a Date compare takes), empty when none.</summary>
        public string ValidationDate
        {
            get { return SelectedDate.HasValue ? SelectedDate.Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) : ""; }
        }

        protected override void OnPreRender(EventArgs e)
        {
            base.OnPreRender(e);
            Page.RegisterRequiresPostBack(this);
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID);
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID + "_dateInput");
            writer.AddAttribute(HtmlTextWriterAttribute.Type, this is RadDateTimePicker ? "datetime-local" : "date");
            RadDateTimePicker withTime = this as RadDateTimePicker;
            if (withTime != null && withTime.TimeView.Interval > TimeSpan.Zero)
            {
                writer.AddAttribute("step", ((int)withTime.TimeView.Interval.TotalSeconds).ToString());
            }
            writer.AddAttribute("min", MinDate.ToString(this is RadDateTimePicker ? "yyyy-MM-ddTHH:mm" : "yyyy-MM-dd", CultureInfo.InvariantCulture));
            writer.AddAttribute(HtmlTextWriterAttribute.Value, SelectedDate.HasValue ? SelectedDate.Value.ToString(this is RadDateTimePicker ? "yyyy-MM-ddTHH:mm" : "yyyy-MM-dd", CultureInfo.InvariantCulture) : "");
            writer.RenderBeginTag(HtmlTextWriterTag.Input);
            writer.RenderEndTag();
        }

        bool IPostBackDataHandler.LoadPostData(string postDataKey, System.Collections.Specialized.NameValueCollection postCollection)
        {
            DateTime value;
            DateTime? old = SelectedDate;
            SelectedDate = DateTime.TryParse(postCollection[postDataKey], CultureInfo.InvariantCulture, DateTimeStyles.None, out value) ? value : (DateTime?)null;
            return old != SelectedDate;
        }

        void IPostBackDataHandler.RaisePostDataChangedEvent() { }
    }

    public class RadDateTimePicker : RadDatePicker
    {
        private readonly TimeView timeView = new TimeView();

        [PersistenceMode(PersistenceMode.InnerProperty)]
        public TimeView TimeView { get { return timeView; } }
    }
}
