/*
 * Describes one button on a grid's button bar and works out how it should look and act. Each
 * setting is kept in ViewState, and a key is stored only when the value differs from its default.
 * The internal Get* methods combine the item's own settings with fallbacks on its owners. The bar
 * is reached as Owner.Owner cast to ButtonBar, and the top object as Owner.Owner.Owner.Owner. Most
 * of these methods switch on ButtonBarItemType to pick an image, tooltip, script handler name or
 * editor id. A compiled button template survives postbacks because SaveViewState stores the name
 * of its build method and LoadViewState rebuilds a delegate from that name.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Web.UI;
using System.Web.UI.WebControls;
using Syncfusion.Collections;
using Syncfusion.Windows.Forms.Grid.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping;

/// <summary>
/// ButtonBarItemType picks the built-in behaviour, and the other properties override the defaults
/// that behaviour would supply.
/// </summary>
public class ButtonBarItem : BarItem
{
    /// <summary>
    /// Held in a field rather than ViewState, so it is persisted only through the custom
    /// SaveViewState/LoadViewState pair below.
    /// </summary>
    private ITemplate buttonTemplate;

    /// <summary>
    /// Shows the item by its type name, for example "MoveFirst", which is what designers and
    /// collection editors list.
    /// </summary>
    public override string ToString()
    {
        return ButtonBarItemType.ToString();
    }

    [Bindable(true)]
    [DefaultValue(ButtonBarItemType.Custom)]
    [Description("Gets or sets the ButtonBarItem type.")]
    public ButtonBarItemType ButtonBarItemType
    {
        get
        {
            // The ViewState key is "BarBtnType". A missing key means Custom, which matches the
            // setter that removes the key for Custom.
            var o = ViewState["BarBtnType"];
            if (o == null)
                return ButtonBarItemType.Custom;
            return (ButtonBarItemType)o;
        }
        set
        {
            // Custom is the default, so it is not stored; this keeps the saved state small when
            // nothing has been customised.
            if (value != ButtonBarItemType.Custom)
                ViewState["BarBtnType"] = value;
            else
                ViewState.Remove("BarBtnType");
        }
    }

    [Bindable(true)]
    [DefaultValue(typeof(Unit), "")]
    [Description("Specifies the height of the bar item.")]
    public Unit Height
    {
        get
        {
            // An empty Unit here means "not set", and GetBtnHeight then falls back to the bar's
            // ButtonHeight.
            var o = ViewState["Height"];
            if (o == null)
                return Unit.Empty;
            return (Unit)o;
        }
        set
        {
            if (!value.IsEmpty)
                ViewState["Height"] = value;
            else
                ViewState.Remove("Height");
        }
    }

    [Bindable(true)]
    [DefaultValue(typeof(Unit), "")]
    [Description("Specifies the width of the bar item.")]
    public Unit Width
    {
        get
        {
            // An empty Unit here means "not set", and GetBtnWidth then falls back to the bar's
            // ButtonWidth.
            var o = ViewState["Width"];
            if (o == null)
                return Unit.Empty;
            return (Unit)o;
        }
        set
        {
            if (!value.IsEmpty)
                ViewState["Width"] = value;
            else
                ViewState.Remove("Width");
        }
    }

    [Bindable(true)]
    [DefaultValue(typeof(Unit), "")]
    [Description("Specifies the width of the textbox element if any rendered if the type of this item happened to be a compund type.")]
    public Unit EditorWidth
    {
        get
        {
            // When this is empty, GetEditorWidth derives the width from the button width instead.
            var o = ViewState["EditorWidth"];
            if (o == null)
                return Unit.Empty;
            return (Unit)o;
        }
        set
        {
            if (!value.IsEmpty)
                ViewState["EditorWidth"] = value;
            else
                ViewState.Remove("EditorWidth");
        }
    }

    [Bindable(true)]
    [DefaultValue(typeof(Unit), "")]
    [Description("Specifies the indent between itself and a bar item to it's left.")]
    public Unit HorizontalIndent
    {
        get
        {
            // Stored under the ViewState key "Indent", not "HorizontalIndent".
            var o = ViewState["Indent"];
            if (o == null)
                return Unit.Empty;
            return (Unit)o;
        }
        set
        {
            if (!value.IsEmpty)
                ViewState["Indent"] = value;
            else
                ViewState.Remove("Indent");
        }
    }

    [Bindable(true)]
    [DefaultValue("")]
    [Description("Specifies the path to the image displayed by the BarItem.")]
    [Editor(typeof(Design.ImageUrlEditor), typeof(System.Drawing.Design.UITypeEditor))]
    public string ImageUrl
    {
        get
        {
            // An empty string means "not set", and GetBtnImgUrl then picks an image from the item
            // type.
            var o = ViewState["ImageUrl"];
            if (o == null)
                return "";
            return (string)o;
        }
        set
        {
            // Assigning "" removes the key, so the getter returns "" again and the type-based
            // image applies.
            if (value != "")
                ViewState["ImageUrl"] = value;
            else
                ViewState.Remove("ImageUrl");
        }
    }

    [Bindable(true)]
    [DefaultValue("")]
    [Description("Specifies the text that is to be displayed within the bar item.")]
    public string Text
    {
        get
        {
            var o = ViewState["Text"];
            if (o == null)
                return "";
            return (string)o;
        }
        set
        {
            if (value != "")
                ViewState["Text"] = value;
            else
                ViewState.Remove("Text");
        }
    }

    [Bindable(true)]
    [DefaultValue("")]
    [Description("Gets or sets the tooltip text displayed when the mouse pointer rests over the BarItem.")]
    public string Tooltip
    {
        get
        {
            // An empty string lets GetBtnTooltip fall back to the type-based tooltip from
            // ButtonTooltips.
            var o = ViewState["Tooltip"];
            if (o == null)
                return "";
            return (string)o;
        }
        set
        {
            if (value != "")
                ViewState["Tooltip"] = value;
            else
                ViewState.Remove("Tooltip");
        }
    }

    [Bindable(true)]
    [DefaultValue("")]
    [Description("Specifies the tooltip text displayed when the mouse pointer rests over the editor element of the compound BarItem.")]
    public string EditorTooltip
    {
        get
        {
            // An empty string lets GetEditorTitle fall back to the type-based editor title.
            var o = ViewState["EditorTooltip"];
            if (o == null)
                return "";
            return (string)o;
        }
        set
        {
            if (value != "")
                ViewState["EditorTooltip"] = value;
            else
                ViewState.Remove("EditorTooltip");
        }
    }

    [
        Browsable(false),
        Description("Specifies the template used for rendering the BarItem."),
        DefaultValue(null),
        TemplateContainer(typeof(GridButtonBarItemCellTemplated)),
        PersistenceMode(PersistenceMode.InnerProperty)
    ]
    public virtual ITemplate ButtonTemplate
    {
        // Returns only the item's own template. GetBtnTemplate adds the fallbacks to the bar and
        // the top owner.
        get
        {
            return buttonTemplate;
        }
        set
        {
            buttonTemplate = value;
        }
    }

    public ButtonBarItem()
    {
    }

    /// <summary>
    /// Assigning through the property means Custom leaves no ViewState entry.
    /// </summary>
    public ButtonBarItem(ButtonBarItemType type)
    {
        ButtonBarItemType = type;
    }

    /// <summary>
    /// Copies every ButtonBarItem setting only when the source is a ButtonBarItem. base.Copy runs
    /// in every case, so other BarItem sources still copy their shared part.
    /// </summary>
    public override void Copy(BarItem source)
    {
        if (source is ButtonBarItem si)
        {
            ButtonBarItemType = si.ButtonBarItemType;
            ImageUrl = si.ImageUrl;
            HorizontalIndent = si.HorizontalIndent;
            Text = si.Text;
            Tooltip = si.Tooltip;
            EditorTooltip = si.EditorTooltip;
            Height = si.Height;
            Width = si.Width;
            EditorWidth = si.EditorWidth;
            // Assigns the reference, so both items share the same template object.
            buttonTemplate = si.ButtonTemplate;
        }
        base.Copy(source);
    }

    /// <summary>
    /// Resolves the template in this order: the item's own template, then the bar's ButtonTemplate,
    /// then the top owner's ButtonTemplate. It returns null when none of them is set.
    /// </summary>
    internal ITemplate GetBtnTemplate()
    {
        if (buttonTemplate != null)
            return buttonTemplate;
        if ((Owner.Owner as ButtonBar).ButtonTemplate != null)
            return (Owner.Owner as ButtonBar).ButtonTemplate;
        if (Owner.Owner.Owner.Owner.ButtonTemplate != null)
            return Owner.Owner.Owner.Owner.ButtonTemplate;
        return null;
    }

    /// <summary>
    /// Uses the item's own Height if it is set, otherwise the ButtonBar's ButtonHeight.
    /// </summary>
    internal Unit GetBtnHeight()
    {
        if (!Height.IsEmpty)
            return Height;
        return (Owner.Owner as ButtonBar).ButtonHeight;
    }

    internal Unit GetBtnWidth()
    {
        if (!Width.IsEmpty)
            return Width;
        return (Owner.Owner as ButtonBar).ButtonWidth;
    }

    /// <summary>
    /// With no EditorWidth set, the editor gets twice the resolved button width in the same unit.
    /// For example, a 30px button gives a 60px editor, and 5em gives 10em.
    /// </summary>
    internal Unit GetEditorWidth()
    {
        if (!EditorWidth.IsEmpty)
            return EditorWidth;
        var u = GetBtnWidth();
        return new Unit(u.Value * 2, u.Type);
    }

    /// <summary>
    /// Maps a type to its image from the top owner's Images set. The two page-move types switch to
    /// a disabled image at the ends of the page range.
    /// </summary>
    private string GetImgUrlByType(ButtonBarItemType type)
    {
        switch (type)
        {
            case ButtonBarItemType.MoveFirst:
                return Owner.Owner.Owner.Owner.Images.GetBtnFirst();
            case ButtonBarItemType.MovePrevPage:
                {
                    var gr = Owner.Owner.Owner.Owner;
                    // On page 1 there is no previous page, so the disabled image is returned.
                    if (gr.CurrentPage != 1)
                        return gr.Images.GetBtnPrevPage();
                    else
                        return gr.Images.GetDisabledBtnPrevpage();
                }
            case ButtonBarItemType.MovePrev:
                return Owner.Owner.Owner.Owner.Images.GetBtnPrev();
            case ButtonBarItemType.ChangePageSize:
                return Owner.Owner.Owner.Owner.Images.GetBtnChPS();
            case ButtonBarItemType.MoveNext:
                return Owner.Owner.Owner.Owner.Images.GetBtnNext();
            case ButtonBarItemType.MoveNextPage:
                {
                    var gr = Owner.Owner.Owner.Owner;
                    // On the last page there is no next page, so the disabled image is returned.
                    if (!gr.CurrentPageIsLast())
                        return gr.Images.GetBtnNextPage();
                    else
                    {
                        return gr.Images.GetDisabledBtnNextpage();
                    }
                }
            case ButtonBarItemType.MoveLast:
                return Owner.Owner.Owner.Owner.Images.GetBtnLast();
            case ButtonBarItemType.GoToPage:
                return Owner.Owner.Owner.Owner.Images.GetBtnGoToPage();
            case ButtonBarItemType.EditRow:
                return Owner.Owner.Owner.Owner.Images.GetBtnEdit();
            case ButtonBarItemType.DeleteRow:
                return Owner.Owner.Owner.Owner.Images.GetBtnDel();
            case ButtonBarItemType.Refresh:
                return Owner.Owner.Owner.Owner.Images.GetBtnRefresh();
            case ButtonBarItemType.Save:
                return Owner.Owner.Owner.Owner.Images.GetBtnSave();
            case ButtonBarItemType.Cancel:
                return Owner.Owner.Owner.Owner.Images.GetBtnCancel();
            case ButtonBarItemType.Print:
                return Owner.Owner.Owner.Owner.Images.GetBtnPrint();
            // Covers every type without an image case here, such as Custom, PageIndexes and
            // SelectPage. A button with no text gets the Dummy image. A button with text gets ""
            // so it shows text only.
            default:
                if (Text == "")
                    return Owner.Owner.Owner.Owner.Images.Dummy;
                return "";
        }
    }

    /// <summary>
    /// An explicit ImageUrl always wins over the type-based image.
    /// </summary>
    internal string GetBtnImgUrl()
    {
        if (ImageUrl != "")
            return ImageUrl;
        return GetImgUrlByType(ButtonBarItemType);
    }

    /// <summary>
    /// Maps a type to a text from the top owner's ButtonTooltips. Types with no case here get "".
    /// </summary>
    private string GetTooltipByType(ButtonBarItemType type)
    {
        switch (type)
        {
            case ButtonBarItemType.MoveFirst:
                return Owner.Owner.Owner.Owner.ButtonTooltips.FirstRow;
            case ButtonBarItemType.MovePrevPage:
                return Owner.Owner.Owner.Owner.ButtonTooltips.PreviousPage;
            case ButtonBarItemType.MovePrev:
                return Owner.Owner.Owner.Owner.ButtonTooltips.PreviousRow;
            case ButtonBarItemType.ChangePageSize:
                return Owner.Owner.Owner.Owner.ButtonTooltips.ChangePageSize;
            case ButtonBarItemType.MoveNext:
                return Owner.Owner.Owner.Owner.ButtonTooltips.NextRow;
            case ButtonBarItemType.MoveNextPage:
                return Owner.Owner.Owner.Owner.ButtonTooltips.NextPage;
            case ButtonBarItemType.MoveLast:
                return Owner.Owner.Owner.Owner.ButtonTooltips.LastRow;
            case ButtonBarItemType.GoToPage:
                return Owner.Owner.Owner.Owner.ButtonTooltips.GoToPage;
            case ButtonBarItemType.PageIndexes:
                return Owner.Owner.Owner.Owner.ButtonTooltips.PageIndex;
            case ButtonBarItemType.EditRow:
                return Owner.Owner.Owner.Owner.ButtonTooltips.EditRow;
            case ButtonBarItemType.DeleteRow:
                return Owner.Owner.Owner.Owner.ButtonTooltips.DeleteRow;
            case ButtonBarItemType.Refresh:
                return Owner.Owner.Owner.Owner.ButtonTooltips.Refresh;
            case ButtonBarItemType.Print:
                return Owner.Owner.Owner.Owner.ButtonTooltips.Print;
            case ButtonBarItemType.Save:
                return Owner.Owner.Owner.Owner.ButtonTooltips.SaveChanges;
            case ButtonBarItemType.Cancel:
                return Owner.Owner.Owner.Owner.ButtonTooltips.CancelChanges;
            default:
                return "";
        }
    }

    /// <summary>
    /// An explicit Tooltip wins; otherwise the type-based text is used.
    /// </summary>
    internal string GetBtnTooltip()
    {
        if (Tooltip != "")
            return Tooltip;
        return GetTooltipByType(ButtonBarItemType);
    }

    /// <summary>
    /// The background colour always comes from the bar; the item has no colour setting of its own.
    /// </summary>
    internal Color GetBtnBackColor()
    {
        return (Owner.Owner as ButtonBar).ButtonBackColor;
    }

    /// <summary>
    /// Maps a type to the name of a GridGroupingControl procedure for the button's click. Custom
    /// has its own handler name, and any type not listed gets "".
    /// </summary>
    private string GetHandlerNameByType(ButtonBarItemType type)
    {
        switch (type)
        {
            case ButtonBarItemType.MoveFirst:
                return GridGroupingControl.ProcNameBBFirst;
            case ButtonBarItemType.MovePrevPage:
                return GridGroupingControl.ProcNameBBPrevPage;
            case ButtonBarItemType.MovePrev:
                return GridGroupingControl.ProcNameBBPrev;
            case ButtonBarItemType.ChangePageSize:
                return GridGroupingControl.ProcNameBBChangePageSize;
            case ButtonBarItemType.MoveNext:
                return GridGroupingControl.ProcNameBBNext;
            case ButtonBarItemType.MoveNextPage:
                return GridGroupingControl.ProcNameBBNextPage;
            case ButtonBarItemType.MoveLast:
                return GridGroupingControl.ProcNameBBLast;
            case ButtonBarItemType.GoToPage:
                return GridGroupingControl.ProcNameBBGoToPage;
            case ButtonBarItemType.PageIndexes:
                return GridGroupingControl.ProcNameBBPageIndex;
            case ButtonBarItemType.EditRow:
                return GridGroupingControl.ProcNameBBEdit;
            case ButtonBarItemType.DeleteRow:
                return GridGroupingControl.ProcNameBBDel;
            case ButtonBarItemType.Refresh:
                return GridGroupingControl.ProcNameBBRefresh;
            case ButtonBarItemType.Print:
                return GridGroupingControl.ProcNameBBPrint;
            // Save maps to the "Ok" procedure name, and Cancel maps to its own name.
            case ButtonBarItemType.Save:
                return GridGroupingControl.ProcNameBBOk;
            case ButtonBarItemType.Cancel:
                return GridGroupingControl.ProcNameBBCancel;
            case ButtonBarItemType.SelectPage:
                return GridGroupingControl.ProcNameBBSelectPage;
            case ButtonBarItemType.Custom:
                return GridGroupingControl.ProcNameBBCustom;
            default:
                return "";
        }
    }

    internal string GetBtnHandlerName()
    {
        return GetHandlerNameByType(ButtonBarItemType);
    }

    /// <summary>
    /// Only ChangePageSize and GoToPage render a text editor next to the button. Every other type
    /// returns "", so these editor helpers yield "" for them.
    /// </summary>
    private string GetEditorIdByType(ButtonBarItemType type)
    {
        switch (type)
        {
            case ButtonBarItemType.ChangePageSize:
                return "PageSizeEdit";
            case ButtonBarItemType.GoToPage:
                return "GoToPageEdit";
            default:
                return "";
        }
    }

    internal string GetEditorId()
    {
        return GetEditorIdByType(ButtonBarItemType);
    }

    /// <summary>
    /// Gives the key-press procedure for the editor of the two compound types; "" otherwise.
    /// </summary>
    private string GetEditKeyPressHandlerNameByType(ButtonBarItemType type)
    {
        switch (type)
        {
            case ButtonBarItemType.ChangePageSize:
                return GridGroupingControl.ProcNameBBChangePageSizeEditKeyPress;
            case ButtonBarItemType.GoToPage:
                return GridGroupingControl.ProcNameBBGoToPageEditKeyPress;
            default:
                return "";
        }
    }

    internal string GetEditKeyPressHandlerName()
    {
        return GetEditKeyPressHandlerNameByType(ButtonBarItemType);
    }

    private string GetEditorTitleByType(ButtonBarItemType type)
    {
        switch (type)
        {
            case ButtonBarItemType.ChangePageSize:
                return Owner.Owner.Owner.Owner.ButtonTooltips.ChangePageSizeEdit;
            case ButtonBarItemType.GoToPage:
                return Owner.Owner.Owner.Owner.ButtonTooltips.GoToPageEdit;
            default:
                return "";
        }
    }

    /// <summary>
    /// An explicit EditorTooltip wins over the type-based editor title.
    /// </summary>
    internal string GetEditorTitle()
    {
        if (EditorTooltip != "")
            return EditorTooltip;
        return GetEditorTitleByType(ButtonBarItemType);
    }

    /// <summary>
    /// The button style comes from Owner.Owner.StyleInternal without the ButtonBar cast, while the
    /// editor style below does use the cast.
    /// </summary>
    internal TableItemStyle GetBtnStyle()
    {
        return Owner.Owner.StyleInternal;
    }

    internal TableItemStyle GetEditorStyle()
    {
        return (Owner.Owner as ButtonBar).EditorStyle;
    }

    /// <summary>
    /// Reads the two-slot array written by SaveViewState: slot 0 is the base state and slot 1 is
    /// the template's build-method name. Owner.Owner.Owner.Owner must be reachable at this point,
    /// because its NamingContainer is needed to rebind the template.
    /// </summary>
    protected override void LoadViewState(object savedState)
    {
        if (savedState != null)
        {
            var state = (object[])savedState;

            if (state[0] != null)
                base.LoadViewState(state[0]);

            if (state[1] != null)
            {
                // Binds a BuildTemplateMethod delegate to the instance method with the saved name
                // on the naming container. This rebuilds the template without reparsing markup.
                var t = (BuildTemplateMethod)Delegate.CreateDelegate(typeof(BuildTemplateMethod),
                                                                       Owner.Owner.Owner.Owner.NamingContainer,
                                                                       (string)state[1]);
                buttonTemplate = new System.Web.UI.CompiledTemplateBuilder(t);
            }
        }
    }

    /// <summary>
    /// Saves the base state plus, for a CompiledTemplateBuilder template only, the name of its
    /// build method. Templates of any other ITemplate type are not saved and will be absent after a
    /// postback.
    /// </summary>
    protected override object SaveViewState()
    {
        object baseState = base.SaveViewState();
        object templateState = null;

        if (buttonTemplate != null)
        {
            if (buttonTemplate is CompiledTemplateBuilder)
            {
                // Reads the builder's non-public field "_buildTemplateMethod" by reflection to
                // reach the delegate behind the template.
                var t = buttonTemplate.GetType().GetField("_buildTemplateMethod",
                                    System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).GetValue(buttonTemplate);
                var t2 = (BuildTemplateMethod)t;
                System.Reflection.MethodInfo method = t2.Method;
                // Gets the MethodInfo's Name property through reflection; that name is what
                // LoadViewState later looks up on the naming container.
                templateState = method.GetType().GetProperty("Name", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public).GetValue(method, null);
            }
        }

        // Returning null when there is nothing to save lets the framework skip this item's state
        // entirely.
        if (baseState == null && templateState == null)
            return null;
        return new object[2] { baseState, templateState };
    }
}
