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

    public class RadCalendarDay
    {
        public string Repeatable { get; set; }
        public DateTime Date { get; set; }
    }

    public class RadCalendar : WebControl, IPostBackEventHandler
    {
        public event EventHandler<SelectedDatesEventArgs> SelectionChanged;
        public event EventHandler<DefaultViewChangedEventArgs> DefaultViewChanged;

        private readonly List<RadDate> selectedDates = new List<RadDate>();

        public RadCalendar() : base(HtmlTextWriterTag.Table) { }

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
                    writer.AddAttribute(HtmlTextWriterAttribute.Class, selected ? "rcSelected" : (day.Month == first.Month ? "" : "rcOtherMonth"));
                    writer.RenderBeginTag(HtmlTextWriterTag.Td);
                    Link(writer, day.Day.ToString(), "day|" + day.Ticks);
                    writer.RenderEndTag();
                }
                writer.RenderEndTag();
            }
        }

        private void Link(HtmlTextWriter writer, string html, string argument)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Href, "javascript:" + Page.ClientScript.GetPostBackEventReference(this, argument));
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

    /// <summary>A date picker: a text box holding the date in DateFormat.</summary>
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
        public RadDateInput DateInput { get { return dateInput; } }
        public RadCalendar Calendar { get { return calendar; } }
        public string Skin { get; set; }
        public bool EnableEmbeddedSkins { get; set; }

        public DateTime? SelectedDate
        {
            get { return (DateTime?)ViewState["SelectedDate"]; }
            set { ViewState["SelectedDate"] = value; }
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

    public class RadDateTimePicker : RadDatePicker { }
}
