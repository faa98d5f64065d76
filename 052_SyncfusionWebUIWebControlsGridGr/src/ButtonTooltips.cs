using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Syncfusion.Web.Design.UI;
using System.ComponentModel.Design;
using System.Security.Permissions;
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{	
	/// <summary>
	/// Tooltip texts of the button bar items.
	/// </summary>
	public class ButtonTooltips : PropertiesCollection		
	{
        /// <summary>
        /// Each constant is used twice per property: the getter returns it when ViewState has no
        /// entry, and the setter compares against it. It must also match the property's
        /// DefaultValue attribute, so the designer and the runtime agree on which texts count as
        /// unchanged.
        /// </summary>
        private const string FIRSTROW = "First row";
        private const string PREVROW = "Previous row";
        private const string PREVPAGE = "Previous page";
        private const string CHPGSIZE = "Change page size";
        private const string PGSIZE = "Page size";
        private const string NXTROW = "Next row";
        private const string NXTPG = "Next page";
        private const string LSTROW = "Last row";
        private const string EDROW = "Edit row";
        private const string DELROW = "Delete row";
        private const string REF = "Refresh";
        private const string PRINT = "Print grid";
        private const string SAVCHANGES = "Save changes";
        private const string CANLCHANGES = "Cancel changes";
        private const string GOTOPAGE = "Go to page";
        /// <summary>
        /// PageIndex has no constant here and repeats the literal "Page" in its attribute, getter
        /// and setter. All three must be changed together.
        /// </summary>
        private const string PGINDEX = "Page index";

        /// <summary>
        /// Determines whether all properties will be checked.
        /// </summary>
        /// <value>
        /// If false, checks all properties to see if they have been set to their default values and removes
        /// the viewstate if they have. This setting will slow performance.
        /// </value>
        public override bool CheckAllProperties
        {
            // This is fixed to false for every instance. The setters already keep default texts
            // out of ViewState, because they store null instead of the default.
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ButtonTooltips"/> class.
        /// </summary>
        /// <param name="Owner">The owner of this property collection.</param>
        internal ButtonTooltips(IPropertiesCollectionOwner Owner)
            : base(Owner)
        {

        }

        /// <summary>
        /// Specifies the tool tip text for the first row button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>
        /// <para>The default value is "First row".</para>
        /// </remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [NotifyParentProperty(true)]
        [DefaultValue(FIRSTROW)]
        [Bindable(true)]
        [Description("Specifies the tooltip for FirstRow ButtonBarItem")]
        [Category("Strings")]
        public string FirstRow
        {
            get
            {
                // The ViewState key is the name a value is saved under in page state. Renaming a
                // key drops texts that were saved under the old key, and the getter then falls
                // back to the default.
                object o = ViewState["FirstRow"];
                // A missing entry means the text was never changed, was set back to the default,
                // or was set to null. All three read as "First row".
                if (o == null) return FIRSTROW;
                // Only strings and nulls are written under this key, so the cast holds unless
                // other code writes to the same key.
                return (string)o;
            }
            set
            {
                // Setting the default stores null, so page state holds only changed texts. For
                // example, setting "First row" leaves no entry, while "Go to top" is stored. An
                // empty string is not the default, so it is stored and the tooltip reads empty.
                // Null also stores null, so reading back gives the default, not null.
                ViewState["FirstRow"] = (value != FIRSTROW ? value : null);
                // This runs on every assignment, even one that stores the default or leaves the
                // text unchanged.
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the previous row button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Previous row".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(PREVROW)]
        [Bindable(true)]
        [Description("Specifies the tooltip for PreviousRow ButtonBarItem")]
        public string PreviousRow
        {
            get
            {
                // The key "TitlePrevRow" differs from the property name. Keep it as is so texts
                // saved in existing page state are still found.
                object o = ViewState["TitlePrevRow"];
                if (o == null) return PREVROW;
                return (string)o;
            }
            set
            {
                // The default is stored as null. Any other value, including an empty string, is
                // stored and returned as given.
                ViewState["TitlePrevRow"] = (value != PREVROW ? value : null);
                // This is raised on every assignment, including ones that do not change the stored
                // value.
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the previous page button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Previous page".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [NotifyParentProperty(true)]
        [DefaultValue(PREVPAGE)]
        [Bindable(true)]
        [Description("Specifies the tooltip for PreviousPage ButtonBarItem")]
        [Category("Strings")]
        public string PreviousPage
        {
            get
            {
                // The key "PrevPg" differs from the property name. Renaming it loses previously
                // saved texts.
                object o = ViewState["PrevPg"];
                if (o == null) return PREVPAGE;
                return (string)o;
            }
            set
            {
                // Assigning "Previous page" or null removes the stored text, so the getter returns
                // the default again.
                ViewState["PrevPg"] = (value != PREVPAGE ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the change page size button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Change page size".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(CHPGSIZE)]
        [Bindable(true)]
        [Description("Specifies the tooltip for ChangePageSize ButtonBarItem")]
        public string ChangePageSize
        {
            get
            {
                // The key "TitleChPgSz" is the saved name for this text. Changing it makes earlier
                // saved values read as the default.
                object o = ViewState["TitleChPgSz"];
                if (o == null) return CHPGSIZE;
                return (string)o;
            }
            set
            {
                // The comparison is an ordinal string value comparison. "change page size", in a
                // different case, is not the default and is stored.
                ViewState["TitleChPgSz"] = (value != CHPGSIZE ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the page size displaying text box.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Page size".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [NotifyParentProperty(true)]
        [DefaultValue(PGSIZE)]
        [Bindable(true)]
        [Description("Specifies the tooltip for ChangePageSizeEdit ButtonBarItem")]
        [Category("Strings")]
        public string ChangePageSizeEdit
        {
            get
            {
                // This text box tooltip uses the key "TitlePgSzEdit". Keep it distinct from the
                // other keys, because two properties sharing a key would overwrite each other.
                object o = ViewState["TitlePgSzEdit"];
                // The default "Page size" belongs to the text box. The button beside it defaults
                // to "Change page size".
                if (o == null) return PGSIZE;
                return (string)o;
            }
            set
            {
                // Assigning "Page size" or null removes the entry. Anything else is kept in page
                // state.
                ViewState["TitlePgSzEdit"] = (value != PGSIZE ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the next row button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Next row".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(NXTROW)]
        [Bindable(true)]
        [Description("Specifies the tooltip for NextRow ButtonBarItem")]
        public string NextRow
        {
            get
            {
                // The key matches the property name here. Renaming either is still a separate
                // concern, since the key decides what page state is read.
                object o = ViewState["NextRow"];
                if (o == null) return NXTROW;
                return (string)o;
            }
            set
            {
                // The same default-to-null rule as the other setters applies. Only a non-default
                // text adds to page state.
                ViewState["NextRow"] = (value != NXTROW ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the next page button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Next page".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(NXTPG)]
        [Bindable(true)]
        [Description("Specifies the tooltip for NextPage ButtonBarItem")]
        public string NextPage
        {
            get
            {
                // The key "NextPg" differs from the property name. Keep it as is so saved texts
                // still load.
                object o = ViewState["NextPg"];
                if (o == null) return NXTPG;
                return (string)o;
            }
            set
            {
                // Assigning "Next page" clears the stored entry instead of storing a duplicate of
                // the default.
                ViewState["NextPg"] = (value != NXTPG ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the last row button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Last row".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(LSTROW)]
        [Bindable(true)]
        [Description("Specifies the tooltip for LastRow ButtonBarItem")]
        public string LastRow
        {
            get
            {
                // A missing entry falls back to "Last row".
                object o = ViewState["LastRow"];
                if (o == null) return LSTROW;
                return (string)o;
            }
            set
            {
                // Null and the default both leave no entry, so they are indistinguishable on read.
                ViewState["LastRow"] = (value != LSTROW ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the edit row button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Edit row".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(EDROW)]
        [Bindable(true)]
        [Description("Specifies the tooltip for EditRow ButtonBarItem")]
        public string EditRow
        {
            get
            {
                // An entry exists here only after a non-default text has been set.
                object o = ViewState["EditRow"];
                if (o == null) return EDROW;
                return (string)o;
            }
            set
            {
                // "Edit row" is stored as null. Other texts, including whitespace, are kept
                // exactly.
                ViewState["EditRow"] = (value != EDROW ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the delete row button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Delete row".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(DELROW)]
        [Bindable(true)]
        [Description("Specifies the tooltip for DeleteRow ButtonBarItem")]
        public string DeleteRow
        {
            get
            {
                // The key "DelRow" differs from the property name. Keep it so saved texts still
                // load.
                object o = ViewState["DelRow"];
                if (o == null) return DELROW;
                return (string)o;
            }
            set
            {
                // Assigning the default or null clears the entry, and the getter then returns
                // "Delete row".
                ViewState["DelRow"] = (value != DELROW ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the refresh button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Refresh".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(REF)]
        [Bindable(true)]
        [Description("Specifies the tooltip for Refresh ButtonBarItem")]
        public string Refresh
        {
            get
            {
                // A missing entry falls back to "Refresh".
                object o = ViewState["Refresh"];
                if (o == null) return REF;
                return (string)o;
            }
            set
            {
                // The constant and the default text are both "Refresh". Setting that exact string
                // removes the stored value.
                ViewState["Refresh"] = (value != REF ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the print item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Print grid".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(PRINT)]
        [Bindable(true)]
        [Description("Specifies the tooltip for Print ButtonBarItem")]
        public string Print
        {
            get
            {
                // A missing entry yields "Print grid". The property name "Print" is not the
                // default text.
                object o = ViewState["Print"];
                if (o == null) return PRINT;
                return (string)o;
            }
            set
            {
                // "Print" alone is not equal to "Print grid", so it is stored as a custom text.
                ViewState["Print"] = (value != PRINT ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the save changes button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Save changes".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(SAVCHANGES)]
        [Bindable(true)]
        [Description("Specifies the tooltip for SaveChanges ButtonBarItem")]
        public string SaveChanges
        {
            get
            {
                // The key "SaveChng" differs from the property name. Renaming it loses saved
                // texts.
                object o = ViewState["SaveChng"];
                if (o == null) return SAVCHANGES;
                return (string)o;
            }
            set
            {
                // Setting "Save changes" or null leaves no entry in page state.
                ViewState["SaveChng"] = (value != SAVCHANGES ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the cancel changes button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Cancel changes".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(CANLCHANGES)]
        [Bindable(true)]
        [Description("Specifies the tooltip for CancelChanges ButtonBarItem")]
        public string CancelChanges
        {
            get
            {
                // The key "CancChng" differs from the property name. Keep it so saved texts still
                // load.
                object o = ViewState["CancChng"];
                if (o == null) return CANLCHANGES;
                return (string)o;
            }
            set
            {
                // Setting "Cancel changes" or null leaves no entry in page state.
                ViewState["CancChng"] = (value != CANLCHANGES ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the page index text box.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Page".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue("Page")]
        [Bindable(true)]
        [Description("Specifies the tooltip for PageIndex ButtonBarItem")]
        public string PageIndex
        {
            get
            {
                // Here the default is the literal "Page", not a constant. It must stay equal to
                // the DefaultValue attribute and to the literal in the setter.
                object o = ViewState["PgInd"];
                if (o == null) return "Page";
                return (string)o;
            }
            set
            {
                // Comparing with the same literal keeps "Page" out of page state. If this literal
                // and the getter's literal differ, a default text could be stored or returned
                // inconsistently.
                ViewState["PgInd"] = (value != "Page" ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the go to page button item.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Go to page".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(GOTOPAGE)]
        [Bindable(true)]
        [Description("Specifies the tooltip for GoToPage ButtonBarItem")]
        public string GoToPage
        {
            get
            {
                // A missing entry falls back to "Go to page".
                object o = ViewState["GoToPg"];
                if (o == null) return GOTOPAGE;
                return (string)o;
            }
            set
            {
                // Setting "Go to page" or null leaves no entry in page state.
                ViewState["GoToPg"] = (value != GOTOPAGE ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Specifies the tool tip text for the go to page text box.
        /// </summary>
        /// <value>
        /// The string value specifying the button text.
        /// </value>
        /// <remarks>The default value is "Page index".</remarks>
        /// <example>
        /// The following properties can be used to specify text within the Grid.Grouping Grid's
        /// buttons:
        /// <code>
        /// &lt;gg:GridGrouping...
        /// &gt;
        ///     &lt;ButtonTooltips
        ///            FirstRow="First Row"
        ///            PreviousRow="Previous Row"
        ///            PreviousPage="Previous Page"
        ///            NextRow="Next Row"
        ///            NextPage="Next Page"
        ///            LastRow="Last Row"
        ///            EditRow="Edit Row"
        ///            DeleteRow="Delete Row"
        ///            Refresh="Refresh"
        ///            Print="Print"
        ///            ChangePageSize="Resize Grid"
        ///            ChangePageSizeEdit="Page Size"
        ///            SaveChanges="Save Changes"
        ///            CancelChanges="Cancel Changes"
        ///            GoToPage="Go To Page"
        ///            GoToPageEdit="Page Index"
        ///            PageIndex="Page" /&gt;
        /// &lt;$/gg:GridGrouping&gt;
        /// </code>
        /// </example>
        [Category("Strings")]
        [NotifyParentProperty(true)]
        [DefaultValue(PGINDEX)]
        [Bindable(true)]
        [Description("Specifies the tooltip for GoToPageEdit ButtonBarItem")]
        public string GoToPageEdit
        {
            get
            {
                // This text box tooltip uses its own key, "GoToPgEdit", separate from the button's
                // "GoToPg".
                object o = ViewState["GoToPgEdit"];
                // The default is "Page index". It is distinct from PageIndex, whose default is
                // "Page".
                if (o == null) return PGINDEX;
                return (string)o;
            }
            set
            {
                // Setting "Page index" or null leaves no entry in page state.
                ViewState["GoToPgEdit"] = (value != PGINDEX ? value : null);
                Changed();
            }
        }
    }
}
