// Stand-in for Telerik RadScheduler for ASP.NET AJAX (Telerik.Web.UI): day, week and month views
// drawn as an HTML table of hour (or day) slots, bound to a data source by key/start/end/subject fields.
// Clicking a free slot posts back "insert|<ticks>" and raises AppointmentInsert; an appointment moved
// or resized (by the page's script through RadSchedulerPostBack) posts back
// "update|<id>|<startTicks>|<endTicks>" and raises AppointmentUpdate.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.Web.UI
{
    public enum SchedulerViewType { DayView, WeekView, MonthView }

    public enum SchedulerNavigationCommand { NavigateBackward, NavigateForward, SwitchToDayView, SwitchToWeekView, SwitchToMonthView, NavigateToSelectedDate }

    public class Appointment
    {
        public object ID { get; set; }
        public DateTime Start { get; set; }
        public DateTime End { get; set; }
        public string Subject { get; set; }
        public string ToolTip { get; set; }
        public object DataItem { get; set; }

        public Appointment Clone()
        {
            return (Appointment)MemberwiseClone();
        }
    }

    public class SchedulerAppointmentContainer : WebControl, INamingContainer
    {
        public SchedulerAppointmentContainer(Appointment appointment) : base(HtmlTextWriterTag.Div) { Appointment = appointment; }

        public Appointment Appointment { get; private set; }
    }

    public class SchedulerEventArgs : EventArgs
    {
        public SchedulerEventArgs(Appointment appointment) { Appointment = appointment; }

        public Appointment Appointment { get; private set; }
    }

    public class SchedulerCancelEventArgs : SchedulerEventArgs
    {
        public SchedulerCancelEventArgs(Appointment appointment) : base(appointment) { }

        public bool Cancel { get; set; }
    }

    public class AppointmentUpdateEventArgs : SchedulerCancelEventArgs
    {
        public AppointmentUpdateEventArgs(Appointment appointment, Appointment modified) : base(appointment) { ModifiedAppointment = modified; }

        public Appointment ModifiedAppointment { get; private set; }
    }

    public class SchedulerNavigationCommandEventArgs : EventArgs
    {
        public SchedulerNavigationCommandEventArgs(SchedulerNavigationCommand command) { Command = command; }

        public SchedulerNavigationCommand Command { get; private set; }
        public bool Cancel { get; set; }
    }

    public class TimeSlot
    {
        public DateTime Start { get; set; }
        public DateTime End { get; set; }
        public string CssClass { get; set; }
    }

    public class TimeSlotCreatedEventArgs : EventArgs
    {
        public TimeSlotCreatedEventArgs(TimeSlot slot) { TimeSlot = slot; }

        public TimeSlot TimeSlot { get; private set; }
    }

    /// <summary>Settings of the month view.</summary>
    public class MonthView
    {
        public MonthView() { VisibleAppointmentsPerDay = int.MaxValue; }

        public bool AdaptiveRowHeight { get; set; }
        /// <summary>No slot of the month view posts back an insert.</summary>
        public bool ReadOnly { get; set; }
        public bool ShowResourceHeaders { get; set; }
        /// <summary>The most appointments drawn in one day.</summary>
        public int VisibleAppointmentsPerDay { get; set; }
        public string HeaderDateFormat { get; set; }
    }

    /// <summary>Settings of the week view.</summary>
    public class WeekView
    {
        /// <summary>The format of each day's column header.</summary>
        public string ColumnHeaderDateFormat { get; set; }
    }

    [ParseChildren(true)]
    public class RadScheduler : DataBoundControl, IPostBackEventHandler
    {
        public event EventHandler<AppointmentUpdateEventArgs> AppointmentUpdate;
        public event EventHandler<SchedulerCancelEventArgs> AppointmentInsert;
        public event EventHandler<SchedulerEventArgs> AppointmentDataBound;
        public event EventHandler<SchedulerNavigationCommandEventArgs> NavigationCommand;
        public event EventHandler<TimeSlotCreatedEventArgs> TimeSlotCreated;

        private readonly List<Appointment> appointments = new List<Appointment>();
        private readonly MonthView monthView = new MonthView();
        private readonly WeekView weekView = new WeekView();
        private DateTime selectedDate = DateTime.Today;
        private SchedulerViewType selectedView = SchedulerViewType.DayView;

        public RadScheduler()
        {
            SelectedDate = DateTime.Today;
            SelectedView = SchedulerViewType.DayView;
            RowHeight = Unit.Pixel(25);
            Culture = CultureInfo.CurrentCulture;
        }

        [Browsable(false), TemplateContainer(typeof(SchedulerAppointmentContainer))]
        public ITemplate AppointmentTemplate { get; set; }
        public IComparer<Appointment> AppointmentComparer { get; set; }
        public string DataKeyField { get; set; }
        public string DataStartField { get; set; }
        public string DataEndField { get; set; }
        public string DataSubjectField { get; set; }
        /// <summary>Kept across postbacks (in control state) also with the view state off.</summary>
        public DateTime SelectedDate
        {
            get { return selectedDate; }
            set { selectedDate = value.Date; }
        }
        public SchedulerViewType SelectedView
        {
            get { return selectedView; }
            set { selectedView = value; }
        }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public MonthView MonthView { get { return monthView; } }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public WeekView WeekView { get { return weekView; } }
        public bool ReadOnly { get; set; }
        public Unit RowHeight { get; set; }
        public bool ShowAllDayRow { get; set; }
        public bool ShowFullTime { get; set; }
        public bool ShowFooter { get; set; }
        public bool ShowHeader { get; set; }
        public CultureInfo Culture { get; set; }
        public string OnClientTimeSlotClick { get; set; }
        public string OnClientAppointmentClick { get; set; }

        public IList<Appointment> Appointments { get { return appointments; } }

        /// <summary>First instant shown: the day, the week's first day, or the month's first day.</summary>
        public DateTime VisibleRangeStart
        {
            get
            {
                DateTime day = SelectedDate.Date;
                switch (SelectedView)
                {
                    case SchedulerViewType.WeekView: return day.AddDays(-(int)day.DayOfWeek);
                    case SchedulerViewType.MonthView: return new DateTime(day.Year, day.Month, 1);
                    default: return day;
                }
            }
        }

        /// <summary>The instant after the last one shown.</summary>
        public DateTime VisibleRangeEnd
        {
            get
            {
                switch (SelectedView)
                {
                    case SchedulerViewType.WeekView: return VisibleRangeStart.AddDays(7);
                    case SchedulerViewType.MonthView: return VisibleRangeStart.AddMonths(1);
                    default: return VisibleRangeStart.AddDays(1);
                }
            }
        }

        protected override void PerformDataBinding(IEnumerable data)
        {
            appointments.Clear();
            Controls.Clear();
            if (data == null)
            {
                return;
            }
            foreach (object item in data)
            {
                Appointment appointment = new Appointment();
                appointment.ID = DataBinder.GetPropertyValue(item, DataKeyField);
                appointment.Start = (DateTime)DataBinder.GetPropertyValue(item, DataStartField);
                appointment.End = (DateTime)DataBinder.GetPropertyValue(item, DataEndField);
                appointment.Subject = Convert.ToString(DataBinder.GetPropertyValue(item, DataSubjectField));
                appointment.DataItem = item;
                appointments.Add(appointment);
            }
            if (AppointmentComparer != null)
            {
                appointments.Sort(AppointmentComparer);
            }
            foreach (Appointment appointment in appointments)
            {
                SchedulerAppointmentContainer container = new SchedulerAppointmentContainer(appointment);
                container.ID = "apt" + Controls.Count;
                if (AppointmentTemplate != null)
                {
                    AppointmentTemplate.InstantiateIn(container);
                }
                else
                {
                    container.Controls.Add(new LiteralControl(System.Web.HttpUtility.HtmlEncode(appointment.Subject)));
                }
                Controls.Add(container);
                // Bound to its data item first, as the page's handler sees it, then its template.
                if (AppointmentDataBound != null)
                {
                    AppointmentDataBound(this, new SchedulerEventArgs(appointment));
                }
                container.DataBind();
            }
        }

        protected override void OnInit(EventArgs e)
        {
            base.OnInit(e);
            Page.RegisterRequiresControlState(this);
        }

        /// <summary>The selected date and view, as ticks and number (plain values the page state keeps).</summary>
        protected override object SaveControlState()
        {
            return new Pair(selectedDate.Ticks, (int)selectedView);
        }

        protected override void LoadControlState(object state)
        {
            Pair pair = (Pair)state;
            selectedDate = new DateTime((long)pair.First);
            selectedView = (SchedulerViewType)(int)pair.Second;
        }

        protected override void OnPreRender(EventArgs e)
        {
            base.OnPreRender(e);
            Page.ClientScript.GetPostBackEventReference(this, "");
            Page.ClientScript.RegisterClientScriptBlock(typeof(RadScheduler), "RadSchedulerPostBack",
                "function RadSchedulerPostBack(id, arg) { __doPostBack(id, arg); }", true);
        }

        private IEnumerable<TimeSlot> Slots()
        {
            bool month = SelectedView == SchedulerViewType.MonthView;
            for (DateTime t = VisibleRangeStart; t < VisibleRangeEnd; t = month ? t.AddDays(1) : t.AddHours(1))
            {
                TimeSlot slot = new TimeSlot { Start = t, End = month ? t.AddDays(1) : t.AddHours(1), CssClass = "" };
                if (TimeSlotCreated != null)
                {
                    TimeSlotCreated(this, new TimeSlotCreatedEventArgs(slot));
                }
                yield return slot;
            }
        }

        protected override void Render(HtmlTextWriter writer)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID);
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "RadScheduler " + CssClass);
            writer.RenderBeginTag(HtmlTextWriterTag.Table);
            List<TimeSlot> slots = Slots().ToList();
            bool month = SelectedView == SchedulerViewType.MonthView;
            int columns = SelectedView == SchedulerViewType.WeekView ? 7 : 1;
            int rows = month ? slots.Count : 24;
            if (!month && (columns == 7 || ShowHeader))
            {
                writer.RenderBeginTag(HtmlTextWriterTag.Tr);
                writer.RenderBeginTag(HtmlTextWriterTag.Th);
                writer.RenderEndTag();
                for (int c = 0; c < columns; c++)
                {
                    writer.AddAttribute(HtmlTextWriterAttribute.Class, "rsHeader");
                    writer.RenderBeginTag(HtmlTextWriterTag.Th);
                    writer.WriteEncodedText(VisibleRangeStart.AddDays(c).ToString(WeekView.ColumnHeaderDateFormat ?? "D", Culture));
                    writer.RenderEndTag();
                }
                writer.RenderEndTag();
            }
            bool readOnly = ReadOnly || (month && MonthView.ReadOnly);
            for (int r = 0; r < rows; r++)
            {
                writer.RenderBeginTag(HtmlTextWriterTag.Tr);
                writer.AddAttribute(HtmlTextWriterAttribute.Class, "rsHeader");
                writer.RenderBeginTag(HtmlTextWriterTag.Th);
                writer.WriteEncodedText(month ? slots[r].Start.ToString("d", Culture) : slots[r].Start.ToString("HH:mm", Culture));
                writer.RenderEndTag();
                for (int c = 0; c < columns; c++)
                {
                    TimeSlot slot = slots[c * (SelectedView == SchedulerViewType.WeekView ? 24 : 0) + r];
                    writer.AddAttribute(HtmlTextWriterAttribute.Class, "rsSlot " + slot.CssClass);
                    writer.AddStyleAttribute(HtmlTextWriterStyle.Height, RowHeight.ToString());
                    if (!readOnly)
                    {
                        // The page's client handler may refuse the click (returning false).
                        writer.AddAttribute(HtmlTextWriterAttribute.Onclick, (string.IsNullOrEmpty(OnClientTimeSlotClick) ? "" : "if (" + OnClientTimeSlotClick + "(this, event) !== false) ")
                            + Page.ClientScript.GetPostBackEventReference(this, "insert|" + slot.Start.Ticks));
                    }
                    writer.RenderBeginTag(HtmlTextWriterTag.Td);
                    int shown = 0;
                    foreach (SchedulerAppointmentContainer container in Controls.OfType<SchedulerAppointmentContainer>())
                    {
                        Appointment a = container.Appointment;
                        if (a.Start < slot.End && a.End > slot.Start && (a.Start >= slot.Start || slot.Start == VisibleRangeStart || slot.Start.TimeOfDay == TimeSpan.Zero)
                            && (!month || shown++ < MonthView.VisibleAppointmentsPerDay))
                        {
                            container.CssClass = "rsApt";
                            container.ToolTip = a.ToolTip;
                            container.Attributes["data-id"] = Convert.ToString(a.ID);
                            container.Attributes["data-start"] = a.Start.Ticks.ToString();
                            container.Attributes["data-end"] = a.End.Ticks.ToString();
                            container.Attributes["onclick"] = "event.cancelBubble = true;" + (OnClientAppointmentClick == null ? "" : OnClientAppointmentClick + "(this, event);");
                            container.RenderControl(writer);
                        }
                    }
                    writer.RenderEndTag();
                }
                writer.RenderEndTag();
            }
            writer.RenderEndTag();
        }

        void IPostBackEventHandler.RaisePostBackEvent(string eventArgument)
        {
            string[] parts = (eventArgument ?? "").Split('|');
            switch (parts[0])
            {
                case "insert":
                    DateTime start = new DateTime(long.Parse(parts[1]));
                    Appointment added = new Appointment { Start = start, End = start.AddHours(1) };
                    if (AppointmentInsert != null)
                    {
                        AppointmentInsert(this, new SchedulerCancelEventArgs(added));
                    }
                    break;
                case "update":
                    DataBind();
                    Appointment original = appointments.FirstOrDefault(a => Convert.ToString(a.ID) == parts[1]);
                    if (original != null && AppointmentUpdate != null)
                    {
                        Appointment modified = original.Clone();
                        modified.Start = new DateTime(long.Parse(parts[2]));
                        modified.End = new DateTime(long.Parse(parts[3]));
                        AppointmentUpdate(this, new AppointmentUpdateEventArgs(original, modified));
                    }
                    break;
                case "navigate":
                    SchedulerNavigationCommandEventArgs args = new SchedulerNavigationCommandEventArgs((SchedulerNavigationCommand)Enum.Parse(typeof(SchedulerNavigationCommand), parts[1]));
                    if (NavigationCommand != null)
                    {
                        NavigationCommand(this, args);
                    }
                    break;
            }
        }
    }
}
