/*
 * Holds on/off display and behaviour flags for the grid, shown as an expandable object in a
 * property grid. Setters store a value only when it differs. ShowGroupDropArea, ShowIndicator,
 * ShowFocusedBorder, FlatStyle, HotTrack and ShowHeaderGroupingIndicators then notify the owner
 * through OnOptionsChanged. AllowMultiSorting, PostBackOnFocusedChanged, PostBackOnRowDblClick,
 * ConfirmDelete and ExcelEditMode change silently. Clear resets flags to false without notifying
 * anyone.
 */
using System.ComponentModel;
using System.Windows.Forms;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping;

[TypeConverter(typeof(ExpandableObjectConverter))]
internal class Options
{
    /// <summary>
    /// May be null, in which case changes are stored but nobody is notified.
    /// </summary>
    protected IOptionsOwner owner;

    /// <summary>
    /// This is the single notification point, and the null check guards the owner.
    /// </summary>
    protected void OptionChanged()
    {
        if (owner != null)
            owner.OnOptionsChanged();
    }

    /// <summary>
    /// Field initialisers supply the true defaults, which match the DefaultValue attributes on
    /// these properties.
    /// </summary>
    private bool showGroupDropArea = true;

    [DefaultValue(true)]
    [Description("Specifies a value indicating whether the group drop area is displayed.")]
    [NotifyParentProperty(true)]
    public bool ShowGroupDropArea
    {
        get
        {
            return showGroupDropArea;
        }
        set
        {
            // The equality check means assigning the current value raises no notification, so
            // repeated sets do not trigger redundant owner updates.
            if (showGroupDropArea != value)
            {
                showGroupDropArea = value;
                OptionChanged();
            }
        }
    }

    private bool showIndicator = true;

    [DefaultValue(true)]
    [Description("Specifies a value indicating whether the Indicator panel is displayed in the grid control.")]
    [NotifyParentProperty(true)]
    public bool ShowIndicator
    {
        get
        {
            return showIndicator;
        }
        set
        {
            if (showIndicator != value)
            {
                showIndicator = value;
                OptionChanged();
            }
        }
    }

    private bool showFocusedBorder;

    [DefaultValue(false)]
    [Description("Determines whether a border with a specified color and style is drawn around the focused row.")]
    [NotifyParentProperty(true)]
    public bool ShowFocusedBorder
    {
        get
        {
            return showFocusedBorder;
        }
        set
        {
            if (showFocusedBorder != value)
            {
                showFocusedBorder = value;
                OptionChanged();
            }
        }
    }

    private bool flatStyle;

    [DefaultValue(false)]
    [Description("Determines whether the grid control is displayed using a flat style of drawing.")]
    [NotifyParentProperty(true)]
    public bool FlatStyle
    {
        get
        {
            return flatStyle;
        }
        set
        {
            if (flatStyle != value)
            {
                flatStyle = value;
                OptionChanged();
            }
        }
    }

    private bool hotTrack;

    [DefaultValue(false)]
    [Description("Determines whether the Hot Track feature is enabled.")]
    [NotifyParentProperty(true)]
    public bool HotTrack
    {
        get
        {
            return hotTrack;
        }
        set
        {
            if (hotTrack != value)
            {
                hotTrack = value;
                OptionChanged();
            }
        }
    }

    private bool enableMultiSorting = true;

    [DefaultValue(true)]
    [Description("Specifies a value indicating whether the end user can perform sorting by multiple columns of the grid control.")]
    [NotifyParentProperty(true)]
    public bool AllowMultiSorting
    {
        get
        {
            return enableMultiSorting;
        }
        set
        {
            // Unlike the display flags, this setter does not call OptionChanged, so the owner is
            // not told when multi-sorting changes.
            if (enableMultiSorting != value)
            {
                enableMultiSorting = value;
            }
        }
    }

    private bool postBackOnFocusedChanged;

    [DefaultValue(false)]
    [Description("Specifies a value indicating whether a postback is generated each time focus shifts to another row within the current page.")]
    [NotifyParentProperty(true)]
    public bool PostBackOnFocusedChanged
    {
        get
        {
            return postBackOnFocusedChanged;
        }
        set
        {
            // No OptionChanged call here either, so the owner learns of the new value only when it
            // reads the property.
            if (postBackOnFocusedChanged != value)
            {
                postBackOnFocusedChanged = value;
            }
        }
    }

    private bool postBackOnRowDblClick = true;

    [DefaultValue(true)]
    [Description("Specifies a value indicating whether a postback is generated when the end user clicks twice on a row.")]
    [NotifyParentProperty(true)]
    public bool PostBackOnRowDblClick
    {
        get
        {
            return postBackOnRowDblClick;
        }
        set
        {
            if (postBackOnRowDblClick != value)
            {
                postBackOnRowDblClick = value;
            }
        }
    }

    private bool confirmDelete = true;

    [DefaultValue(true)]
    [Description("Specifies a value indicating whether to display a confirmation dialog when the end user tries to delete a row from the grid.")]
    [NotifyParentProperty(true)]
    internal bool ConfirmDelete
    {
        get
        {
            return confirmDelete;
        }
        set
        {
            // Internal and silent: it changes the value without notifying the owner.
            if (confirmDelete != value)
            {
                confirmDelete = value;
            }
        }
    }

    private bool excelEditMode;

    [DefaultValue(true)]
    [Description("Specifies a value indicating whether to allow cellwise editing when the end user tries to edit a cell from the grid.")]
    [NotifyParentProperty(true)]
    internal bool ExcelEditMode
    {
        get
        {
            return excelEditMode;
        }
        set
        {
            if (excelEditMode != value)
            {
                excelEditMode = value;
            }
        }
    }

    private bool enableGroupingButtons;

    [DefaultValue(false)]
    [Description("Specifies a value indicating whether grouping buttons are displayed within column headers.")]
    [NotifyParentProperty(true)]
    public bool ShowHeaderGroupingIndicators
    {
        get
        {
            return enableGroupingButtons;
        }
        set
        {
            // The backing field is enableGroupingButtons, and a change notifies the owner.
            if (enableGroupingButtons != value)
            {
                enableGroupingButtons = value;
                OptionChanged();
            }
        }
    }

    /// <summary>
    /// Internal constructor; the owner passed here receives the change notifications.
    /// </summary>
    internal Options(IOptionsOwner owner)
    {
        this.owner = owner;
    }
    /// <summary>
    /// Public entry point that defers to the overridable ClearInternal.
    /// </summary>
    public void Clear()
    {
        ClearInternal();
    }
    /// <summary>
    /// Writes the fields directly, so no OptionChanged call is made. Flags that default to true,
    /// such as ShowIndicator, end up false rather than back at their defaults. excelEditMode is not
    /// among the fields reset.
    /// </summary>
    protected virtual void ClearInternal()
    {
        showGroupDropArea = false;
        showIndicator = false;
        showFocusedBorder = false;
        flatStyle = false;
        hotTrack = false;
        enableMultiSorting = false;
        postBackOnFocusedChanged = false;
        postBackOnRowDblClick = false;
        confirmDelete = false;
        enableGroupingButtons = false;
    }
}
