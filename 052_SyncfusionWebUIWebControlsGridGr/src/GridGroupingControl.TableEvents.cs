/*
 * Relays table notifications received through ITableEventsTarget to this web grid control's public
 * events. Each notification arrives through an explicit interface method, which first passes the
 * same argument object to tableEventsTarget when that field is set and then calls a protected
 * virtual raise method that invokes the subscribed handlers. Subscriptions go through custom add
 * and remove accessors that lock on the control instance while combining handlers into a backing
 * delegate. Two notifications add behavior of their own: a pushed current-record value is
 * cancelled while recordUpdateUnsuccessful is set, and an uncancelled exception report is appended
 * to WarningMessage. The ICustomTypeDescriptor members return the default TypeDescriptor answers
 * for this control.
 */
using System;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Syncfusion.Web.UI.ScriptControls;
using System.Security;
using System.Security.Permissions;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using Microsoft.Win32;
using Syncfusion.XlsIO;
using Syncfusion.Grouping;
using Syncfusion.Web.UI.WebControls.Shared.Common;

using DataTable = System.Data.DataTable;
using DataRow = System.Data.DataRow;
using DataColumn = System.Data.DataColumn;
using Syncfusion.Windows.Forms.Grid.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    public partial class GridGroupingControl : CallbackDataBoundControl,IAutoFormat, IPagingContainer, IPageableItemContainer, IImagePropertiesOwner, IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
    {
        /// <summary>
        /// This event has a Category but no Description attribute, so a designer lists it under
        /// Table without descriptive text; at run time it behaves like the other relayed events.
        /// </summary>
        [Category("Table")]
        public event RecordChangedEventHandler SourceListRecordChanging
        {
            // Locking on the control instance serializes concurrent subscribe and unsubscribe
            // calls, so two threads adding handlers at once cannot lose one of them in the
            // delegate combine. Every accessor here uses lock(this), so any other code that locks
            // on this control contends with subscriptions.
            add { lock (this) { ac += value; } }
            remove { lock (this) { ac -= value; } }
        }
        /// <summary>
        /// Invokes the subscribers synchronously with the control as sender; with no subscribers it
        /// does nothing. Because it is protected virtual, a derived control can override it, and an
        /// override that skips the base call silences the public event while tableEventsTarget
        /// still receives the notification.
        /// </summary>
        protected virtual void OnSourceListRecordChanging(RecordChangedEventArgs e)
        {
            if (ac != null)
                ac(this, e);
        }
        /// <summary>
        /// Reached only through an ITableEventsTarget reference; calling OnSourceListRecordChanging
        /// directly on the class raises the public event but skips tableEventsTarget. The forwarded
        /// target sees the notification before this control's subscribers, and both get the same
        /// argument object, so changes one makes to it are visible to the other.
        /// </summary>
        void ITableEventsTarget.OnSourceListRecordChanging(RecordChangedEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnSourceListRecordChanging(e);
            OnSourceListRecordChanging(e);
        }

        /// <summary>
        /// Occurs before a record with nested tables is expanded.
        /// </summary>
		[Category("Table"), Description("Occurs before a record with nested tables is expanded.")]
		public event RecordEventHandler RecordExpanding
        {
            add { lock (this) { ad += value; } }
            remove { lock (this) { ad -= value; } }
        }

        /// <summary>
        /// RecordExpanding, RecordExpanded, RecordCollapsing, RecordCollapsed, RecordDeleting and
        /// RecordDeleted all use RecordEventHandler, so one handler method with that signature can
        /// be attached to any of the six.
        /// </summary>
        protected virtual void OnRecordExpanding(RecordEventArgs e)
        {
            if (ad != null)
                ad(this, e);
        }
        /// <summary>
        /// Same order as the other relays: tableEventsTarget first when it is not null, then the
        /// public event through the virtual raise method.
        /// </summary>
        void ITableEventsTarget.OnRecordExpanding(RecordEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnRecordExpanding(e);
            OnRecordExpanding(e);
        }

        /// <summary>
        /// Occurs when a record in the underlying datasource is added, removed, or changed and the table was updated.
        /// </summary>
		[Category("Table"), Description("Occurs when a record in the underlying datasource is added, removed, or changed and the table was updated.")]
        public event RecordChangedEventHandler SourceListRecordChanged
        {
            add { lock (this) { ae += value; } }
            remove { lock (this) { ae -= value; } }
        }

        /// <summary>
        /// Shares RecordChangedEventArgs with SourceListRecordChanging; the two differ only in
        /// which backing delegate holds their handlers.
        /// </summary>
        protected virtual void OnSourceListRecordChanged(RecordChangedEventArgs e)
        {
            if (ae != null)
                ae(this, e);
        }
        /// <summary>
        /// Forwarding happens even when this control has no subscribers, since the null check on
        /// tableEventsTarget is independent of the one in the raise method.
        /// </summary>
        void ITableEventsTarget.OnSourceListRecordChanged(RecordChangedEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnSourceListRecordChanged(e);
            OnSourceListRecordChanged(e);
        }

        /// <summary>
        /// Occurs after a group was expanded.
        /// </summary>
		[Category("Table"), Description("Occurs after a group was expanded.")]
		public event GroupEventHandler GroupExpanded
        {
            add { lock (this) { af += value; } }
            remove { lock (this) { af -= value; } }
        }
		
		/// <summary>
		/// GroupExpanded, GroupExpanding, GroupCollapsed, SortingItemsInGroup, SortedItemsInGroup
		/// and GroupSummaryInvalidated all carry GroupEventArgs and share this raise pattern.
		/// </summary>
		protected virtual void OnGroupExpanded(GroupEventArgs e)
        {
            if (af != null)
                af(this, e);
        }
        void ITableEventsTarget.OnGroupExpanded(GroupEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnGroupExpanded(e);
            OnGroupExpanded(e);
        }

        /// <summary>
		/// Occurs after the datasource was replaced.
		/// </summary>
		[Category("Table"), Description("Occurs after the datasource was replaced.")]
        public event TableEventHandler TableSourceListChanged
        {
            add { lock (this) { ag += value; } }
            remove { lock (this) { ag -= value; } }
        }

        /// <summary>
        /// TableSourceListChanged, CategorizingRecords, CategorizedRecords, InvalidatingSummaries
        /// and InvalidatingCounters all use TableEventHandler, so one handler method can serve all
        /// five.
        /// </summary>
        protected virtual void OnTableSourceListChanged(TableEventArgs e)
        {
            if (ag != null)
                ag(this, e);
        }
        void ITableEventsTarget.OnTableSourceListChanged(TableEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnTableSourceListChanged(e);
            OnTableSourceListChanged(e);
        }
        
        /// <summary>
        /// Browsable(false) hides DisplayElementChanging from the designer's event list, but code
        /// can still subscribe, and its add accessor works exactly like those of the browsable
        /// events.
        /// </summary>
        [Browsable(false)]
        public event DisplayElementChangingEventHandler DisplayElementChanging
        {
            add { lock (this) { ah += value; } }
            remove { lock (this) { ah -= value; } }
        }

        protected virtual void OnDisplayElementChanging(DisplayElementChangingEventArgs e)
        {
            if (ah != null)
                ah(this, e);
        }
        /// <summary>
        /// Forwarded and raised with the same argument object, so tableEventsTarget's handling
        /// precedes that of this control's subscribers.
        /// </summary>
        void ITableEventsTarget.OnDisplayElementChanging(DisplayElementChangingEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnDisplayElementChanging(e);
            OnDisplayElementChanging(e);
        }
        
        /// <summary>
		/// Occurs after records are categorized after a table was marked dirty.
		/// </summary>
		[Category("Table"), Description("Occurs after records are categorized after a table was marked dirty.")]
        public event TableEventHandler CategorizedRecords
        {
            add { lock (this) { ai += value; } }
            remove { lock (this) { ai -= value; } }
        }

        protected virtual void OnCategorizedRecords(TableEventArgs e)
        {
            if (ai != null)
                ai(this, e);
        }
        void ITableEventsTarget.OnCategorizedRecords(TableEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnCategorizedRecords(e);
            OnCategorizedRecords(e);
        }

        /// <summary>
        /// Occurs before and after the status of the current record is changed.
        /// </summary>
		[Category("Table"), Description("Occurs before and after the status of the current record is changed.")]
		public event CurrentRecordContextChangeEventHandler CurrentRecordContextChange
        {
            add { lock (this) { aj += value; } }
            remove { lock (this) { aj -= value; } }
        }
		
		/// <summary>
		/// Raised only when the explicit interface method below lets the notification through;
		/// overriding this method does not see ValuePushed notifications dropped there.
		/// </summary>
		protected virtual void OnCurrentRecordContextChange(CurrentRecordContextChangeEventArgs e)
        {
            if (aj != null)
                aj(this, e);
        }
        /// <summary>
        /// A ValuePushed notification is cancelled and dropped while recordUpdateUnsuccessful is
        /// set: neither tableEventsTarget nor this control's subscribers see it, and the caller
        /// only observes e.Cancel turned on. All other notifications go through the normal relay.
        /// </summary>
        void ITableEventsTarget.OnCurrentRecordContextChange(CurrentRecordContextChangeEventArgs e)
        {
            // Both conditions must hold to stop the relay; for example a ValuePushed action with
            // the flag false, or any other action with the flag true, falls through to forwarding.
            if (e.Action == CurrentRecordAction.ValuePushed && recordUpdateUnsuccessful)
            {
                e.Cancel = true;
                // Returning before any handler runs means no handler can reset e.Cancel, so the
                // cancellation set above is what the caller reads.
                return;
            }
            if (tableEventsTarget != null)
                tableEventsTarget.OnCurrentRecordContextChange(e);
            OnCurrentRecordContextChange(e);
        }

        /// <summary>
        /// Occurs after a record with nested tables is collapsed.
        /// </summary>
		[Category("Table"), Description("Occurs after a record with nested tables is collapsed.")]
        public event RecordEventHandler RecordCollapsed
        {
            add { lock (this) { ak += value; } }
            remove { lock (this) { ak -= value; } }
        }

        protected virtual void OnRecordCollapsed(RecordEventArgs e)
        {
            if (ak != null)
                ak(this, e);
        }
        void ITableEventsTarget.OnRecordCollapsed(RecordEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnRecordCollapsed(e);
            OnRecordCollapsed(e);
        }
		
        /// <summary>
        /// Hidden from the designer like DisplayElementChanging, yet subscribable from code; it has
        /// no Category or Description.
        /// </summary>
        [Browsable(false)]
        public event RecordValueChangedEventHandler RecordValueChanged
        {
            add { lock (this) { al += value; } }
            remove { lock (this) { al -= value; } }
        }

        protected virtual void OnRecordValueChanged(RecordValueChangedEventArgs e)
        {
            if (al != null)
                al(this, e);
        }
        /// <summary>
        /// Uses the standard relay order, tableEventsTarget first and then subscribers, with the
        /// same argument instance.
        /// </summary>
        void ITableEventsTarget.OnRecordValueChanged(RecordValueChangedEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnRecordValueChanged(e);
            OnRecordValueChanged(e);
        }

        /// <summary>
        /// Occurs after a record is deleted.
        /// </summary>
		[Category("Table"), Description("Occurs after a record is deleted.")]
        public event RecordEventHandler RecordDeleted
        {
            add { lock (this) { am += value; } }
            remove { lock (this) { am -= value; } }
        }

        protected virtual void OnRecordDeleted(RecordEventArgs e)
        {
            if (am != null)
                am(this, e);
        }
        void ITableEventsTarget.OnRecordDeleted(RecordEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnRecordDeleted(e);
            OnRecordDeleted(e);
        }

		/// <summary>
		/// Occurs when the <see cref="Syncfusion.Grouping.Table.InvalidateSummariesTopDown"/> of a Table is called.
		/// </summary>
		[Category("Table"), Description("Occurs when the Table.InvalidateSummariesTopDown of a Table is called.")]
        public event TableEventHandler InvalidatingSummaries
        {
            add { lock (this) { an += value; } }
            remove { lock (this) { an -= value; } }
        }

        /// <summary>
        /// Subscribers run only after tableEventsTarget has handled the same TableEventArgs.
        /// </summary>
        protected virtual void OnInvalidatingSummaries(TableEventArgs e)
        {
            if (an != null)
                an(this, e);
        }
        void ITableEventsTarget.OnInvalidatingSummaries(TableEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnInvalidatingSummaries(e);
            OnInvalidatingSummaries(e);
        }

        /// <summary>
        /// Occurs when a RecordFieldCell cell's value is changed and before Record.SetValue is called.
        /// </summary>
        [Category("Table"), Description("Occurs when a RecordFieldCell cell's value is changed and before Record.SetValue is called.")]
        public event RecordValueChangingEventHandler RecordValueChanging
        {
            add { lock (this) { ao += value; } }
            remove { lock (this) { ao -= value; } }
        }

        protected virtual void OnRecordValueChanging(RecordValueChangingEventArgs e)
        {
            if (ao != null)
                ao(this, e);
        }
        /// <summary>
        /// Any change tableEventsTarget makes to the RecordValueChangingEventArgs is already in
        /// place when this control's subscribers run, and the caller reads the combined result
        /// after this method returns.
        /// </summary>
        void ITableEventsTarget.OnRecordValueChanging(RecordValueChangingEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnRecordValueChanging(e);
            OnRecordValueChanging(e);
        }

       /// <summary>
       /// Occurs before records are categorized after a table is marked dirty.
       /// </summary>
		[Category("Table"), Description("Occurs before records are categorized after a table is marked dirty.")]
        public event TableEventHandler CategorizingRecords
        {
            add { lock (this) { ap += value; } }
            remove { lock (this) { ap -= value; } }
        }

        protected virtual void OnCategorizingRecords(TableEventArgs e)
        {
            if (ap != null)
                ap(this, e);
        }
        /// <summary>
        /// Forwarded before raising, as in the other relays; there is no extra handling for this
        /// notification.
        /// </summary>
        void ITableEventsTarget.OnCategorizingRecords(TableEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnCategorizingRecords(e);
            OnCategorizingRecords(e);
        }

        /// <summary>
        /// Occurs before the records for a group are sorted.
        /// </summary>
		[Category("Table"), Description("Occurs before the records for a group are sorted.")]
        public event GroupEventHandler SortingItemsInGroup
        {
            add { lock (this) { aq += value; } }
            remove { lock (this) { aq -= value; } }
        }

        protected virtual void OnSortingItemsInGroup(GroupEventArgs e)
        {
            if (aq != null)
                aq(this, e);
        }
        /// <summary>
        /// Each call fires independently; nothing here tracks whether a matching sorted
        /// notification follows.
        /// </summary>
        void ITableEventsTarget.OnSortingItemsInGroup(GroupEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnSortingItemsInGroup(e);
            OnSortingItemsInGroup(e);
        }

        /// <summary>
        /// Occurs before a record with nested tables is collapsed.
        /// </summary>
		[Category("Table"), Description("Occurs before a record with nested tables is collapsed.")]
        public event RecordEventHandler RecordCollapsing
        {
            add { lock (this) { ar += value; } }
            remove { lock (this) { ar -= value; } }
        }

        protected virtual void OnRecordCollapsing(RecordEventArgs e)
        {
            if (ar != null)
                ar(this, e);
        }
        void ITableEventsTarget.OnRecordCollapsing(RecordEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnRecordCollapsing(e);
            OnRecordCollapsing(e);
        }

		/// <summary>
		/// This event has a Category and Description but no summary comment; its handlers receive
		/// ExceptionRaisedEventArgs, whose Cancel flag decides whether the message is recorded
		/// below.
		/// </summary>
		[Category("Table"), Description("Occurs when an unknown exception has been cached while modifying underlying data in the datasource.")]
        public event ExceptionRaisedEventHandler ExceptionRaised
        {
            add { lock (this) { at += value; } }
            remove { lock (this) { at -= value; } }
        }

        /// <summary>
        /// Runs the subscribers before the interface method checks e.Cancel, so a subscriber's
        /// decision counts.
        /// </summary>
        protected virtual void OnExceptionRaised(ExceptionRaisedEventArgs e)
        {
			if (at != null)
				at(this, e);
        }

		/// <summary>
		/// Unlike the other relays, work continues after the public event: once tableEventsTarget
		/// and the subscribers have run, the exception's message is recorded in WarningMessage
		/// unless one of them set e.Cancel.
		/// </summary>
		void ITableEventsTarget.OnExceptionRaised(ExceptionRaisedEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnExceptionRaised(e);
            OnExceptionRaised(e);
			// Setting e.Cancel in tableEventsTarget or in any subscriber keeps the message out of
			// WarningMessage; the exception itself is not rethrown here either way.
			if (!e.Cancel)
			{
				string msg = e.Exception.Message;
				// Messages accumulate rather than replace one another: the first one fills an
				// empty WarningMessage and later ones are appended.
				if (this.WarningMessage == string.Empty)
				{
					this.WarningMessage = msg;
				}
				else
				{
					// The separator literal escapes its backslash, so the stored text gets a
					// backslash character followed by the letter n rather than a line break; for
					// messages A then B the result reads A, backslash, n, B.
					this.WarningMessage = this.WarningMessage + "\\n" + msg;
				}
			}
		}

        /// <summary>
        /// Occurs after a record with nested tables is expanded.
        /// </summary>
		[Category("Table"), Description("Occurs after a record with nested tables is expanded.")]
		public event RecordEventHandler RecordExpanded
        {
            add { lock (this) { au += value; } }
            remove { lock (this) { au -= value; } }
        }
		
		/// <summary>
		/// Raised with the control as sender, after tableEventsTarget has handled the same
		/// RecordEventArgs.
		/// </summary>
		protected virtual void OnRecordExpanded(RecordEventArgs e)
        {
            if (au != null)
                au(this, e);
        }

        void ITableEventsTarget.OnRecordExpanded(RecordEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnRecordExpanded(e);
            OnRecordExpanded(e);
        }
		
        /// <summary>
        /// Occurs before a group is collapsed.
        /// </summary>
		[Category("Table"), Description("Occurs before a group is collapsed.")]
        public event GroupEventHandler GroupCollapsed
        {
            add { lock (this) { av += value; } }
            remove { lock (this) { av -= value; } }
        }

        protected virtual void OnGroupCollapsed(GroupEventArgs e)
        {
            if (av != null)
                av(this, e);
        }
        /// <summary>
        /// Standard relay; the same GroupEventArgs object reaches tableEventsTarget and then this
        /// control's subscribers.
        /// </summary>
        void ITableEventsTarget.OnGroupCollapsed(GroupEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnGroupCollapsed(e);
            OnGroupCollapsed(e);
        }

        /// <summary>
        /// Occurs when new records were selected by the user. Cancelable.
        /// </summary>
		[Category("User Action"), Description("Occurs when new records were selected by the user. Cancelable.")]
		public event SelectedRecordsChangedEventHandler SelectedRecordsChanging
        {
            add { lock (this) { aw += value; } }
            remove { lock (this) { aw -= value; } }
        }

        protected virtual void OnSelectedRecordsChanging(SelectedRecordsChangedEventArgs e)
        {
            if (aw != null)
                aw(this, e);
        }
        /// <summary>
        /// Any change tableEventsTarget makes to the selection arguments is already in place when
        /// this control's subscribers run, and the caller reads the combined result after this
        /// method returns.
        /// </summary>
        void ITableEventsTarget.OnSelectedRecordsChanging(SelectedRecordsChangedEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnSelectedRecordsChanging(e);
            OnSelectedRecordsChanging(e);
        }

        /// <summary>
        /// Occurs before the table processes the IBindingList.ListChanged event.
        /// </summary>
		[Category("Table"), Description("Occurs before the table processes the IBindingList.ListChanged event.")]
        public event TableListChangedEventHandler SourceListListChanged
        {
            add { lock (this) { ax += value; } }
            remove { lock (this) { ax -= value; } }
        }

        protected virtual void OnSourceListListChanged(TableListChangedEventArgs e)
        {
            if (ax != null)
                ax(this, e);
        }
        /// <summary>
        /// TableListChangedEventArgs goes to tableEventsTarget first, so its handling of the list
        /// change precedes this control's subscribers.
        /// </summary>
        void ITableEventsTarget.OnSourceListListChanged(TableListChangedEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnSourceListListChanged(e);
            OnSourceListListChanged(e);
        }

        /// <summary>
        /// Occurs when the <see cref="Table.InvalidateCounterTopDown"/> method of a table was called.
        /// </summary>
        [Category("Table"), Description("Occurs when the Table.InvalidateCounterTopDown method of a table was called.")]
        public event TableEventHandler InvalidatingCounters
        {
            add { lock (this) { ay += value; } }
            remove { lock (this) { ay -= value; } }
        }

        protected virtual void OnInvalidatingCounters(TableEventArgs e)
        {
            if (ay != null)
                ay(this, e);
        }

        /// <summary>
        /// Standard relay with no extra handling; overriding OnInvalidatingCounters changes only
        /// the public event, not the forwarding.
        /// </summary>
        void ITableEventsTarget.OnInvalidatingCounters(TableEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnInvalidatingCounters(e);
            OnInvalidatingCounters(e);
        }

        /// <summary>
        /// Occurs before a record is deleted.
        /// </summary>
		[Category("Table"), Description("Occurs before a record is deleted.")]
        public event RecordEventHandler RecordDeleting
        {
            add { lock (this) { az += value; } }
            remove { lock (this) { az -= value; } }
        }

        protected virtual void OnRecordDeleting(RecordEventArgs e)
        {
            if (az != null)
                az(this, e);
        }
        /// <summary>
        /// Forwarded and raised with the same RecordEventArgs, so both listeners observe the same
        /// record.
        /// </summary>
        void ITableEventsTarget.OnRecordDeleting(RecordEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnRecordDeleting(e);
            OnRecordDeleting(e);
        }

        /// <summary>
        /// Occurs after the records for a group are sorted.
        /// </summary>
		[Category("Table"), Description("Occurs after the records for a group are sorted.")]
        public event GroupEventHandler SortedItemsInGroup
        {
            add { lock (this) { ba += value; } }
            remove { lock (this) { ba -= value; } }
        }

        protected virtual void OnSortedItemsInGroup(GroupEventArgs e)
        {
            if (ba != null)
                ba(this, e);
        }
        /// <summary>
        /// Standard relay; nothing links this notification to an earlier SortingItemsInGroup call.
        /// </summary>
        void ITableEventsTarget.OnSortedItemsInGroup(GroupEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnSortedItemsInGroup(e);
            OnSortedItemsInGroup(e);
        }

        /// <summary>
        /// Occurs before a group is expanded.
        /// </summary>
		[Category("Table"), Description("Occurs before a group is expanded.")]
		public event GroupEventHandler GroupExpanding
        {
            add { lock (this) { bb += value; } }
            remove { lock (this) { bb -= value; } }
        }
		
		protected virtual void OnGroupExpanding(GroupEventArgs e)
        {
            if (bb != null)
                bb(this, e);
        }
        /// <summary>
        /// Standard relay; the same GroupEventArgs instance is passed on unchanged.
        /// </summary>
        void ITableEventsTarget.OnGroupExpanding(GroupEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnGroupExpanding(e);
            OnGroupExpanding(e);
        }

        /// <summary>
        /// Occurs when a summary has been marked dirty.
        /// </summary>
		[Browsable(false), Category("Table"), Description("Occurs when a summary has been marked dirty.")]
        public event GroupEventHandler GroupSummaryInvalidated
        {
            add { lock (this) { bc += value; } }
            remove { lock (this) { bc -= value; } }
        }

        /// <summary>
        /// Browsable(false) hides this event from the designer even though it also has Category and
        /// Description attributes.
        /// </summary>
        protected virtual void OnGroupSummaryInvalidated(GroupEventArgs e)
        {
            if (bc != null)
                bc(this, e);
        }
        /// <summary>
        /// Forwarded before raising, like the other group notifications.
        /// </summary>
        void ITableEventsTarget.OnGroupSummaryInvalidated(GroupEventArgs e)
        {
            if (tableEventsTarget != null)
                tableEventsTarget.OnGroupSummaryInvalidated(e);
            OnGroupSummaryInvalidated(e);
        }

        
        #region ICustomTypeDescriptor Members

        /// <summary>
        /// Passing true as noCustomTypeDesc makes TypeDescriptor ignore this ICustomTypeDescriptor
        /// implementation and read the reflected metadata; without it the call would come back into
        /// this method and recurse. The same flag is used by each member below.
        /// </summary>
        System.ComponentModel.AttributeCollection ICustomTypeDescriptor.GetAttributes()
        {
            return TypeDescriptor.GetAttributes(this, true);
        }

        string ICustomTypeDescriptor.GetClassName()
        {
            return TypeDescriptor.GetClassName(this, true);
        }

        string ICustomTypeDescriptor.GetComponentName()
        {
            return TypeDescriptor.GetComponentName(this, true);
        }

        /// <summary>
        /// Returns the converter registered for the control's type through attributes, or the
        /// default TypeConverter when none is set.
        /// </summary>
        System.ComponentModel.TypeConverter ICustomTypeDescriptor.GetConverter()
        {
            return TypeDescriptor.GetConverter(this, true);
        }

        System.ComponentModel.EventDescriptor ICustomTypeDescriptor.GetDefaultEvent()
        {
            return TypeDescriptor.GetDefaultEvent(this, true);
        }

        System.ComponentModel.PropertyDescriptor ICustomTypeDescriptor.GetDefaultProperty()
        {
            return TypeDescriptor.GetDefaultProperty(this, true);
        }

        /// <summary>
        /// editorBaseType selects which kind of editor to look up; the result is null when no
        /// editor of that kind is registered for the control.
        /// </summary>
        object ICustomTypeDescriptor.GetEditor(Type editorBaseType)
        {
            return TypeDescriptor.GetEditor(this, editorBaseType, true);
        }

        /// <summary>
        /// Returns every event of the control with its attributes, including those marked
        /// Browsable(false).
        /// </summary>
        System.ComponentModel.EventDescriptorCollection ICustomTypeDescriptor.GetEvents()
        {
            return TypeDescriptor.GetEvents(this, true);
        }

        /// <summary>
        /// The attribute array filters the result, so a designer asking for
        /// BrowsableAttribute(true) does not get DisplayElementChanging, RecordValueChanged or
        /// GroupSummaryInvalidated.
        /// </summary>
        System.ComponentModel.EventDescriptorCollection ICustomTypeDescriptor.GetEvents(Attribute[] attributes)
        {
            return TypeDescriptor.GetEvents(this, attributes, true);
        }

        /// <summary>
        /// Delegates to the filtered overload with a null filter, so both GetProperties entry
        /// points share one implementation and any property customization made there applies to
        /// both.
        /// </summary>
        System.ComponentModel.PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties()
        {
            return ((ICustomTypeDescriptor)this).GetProperties(null);
        }
        #endregion
    }
}
