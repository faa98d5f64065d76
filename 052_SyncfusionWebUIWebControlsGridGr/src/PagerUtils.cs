/*
 * Helpers and a pager item for the grid pager. PagerUtils finds a control by ID anywhere below a
 * page, depth first, and GridPager uses it to resolve PagingControlID. PagerConstants supplies the
 * CSS class names used for skins and pager links. EditUpdateGridPagerItem keeps its link texts,
 * image URLs and switches in view state. It fills its container with Edit and Delete links, or
 * with Update and Cancel links while the paging container is editing. When a link is clicked, it
 * passes the command name to the pager's SetEditingParameters and then raises GridPagerItemClick.
 */
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    public class PagerUtils
    {
        public static T FindControl<T>(string id, Control control)
        {
            // Searches from the page's top-level controls rather than from control, so control
            // must already belong to a page.
            return FindControl<T>(id, control.Page.Controls);
        }

        public static T FindControl<T>(string id, ControlCollection collection)
        {
            // A miss returns null, which casts to null for a reference or interface T such as
            // IPagingContainer. A found control that does not implement T fails the cast.
            return (T)FindControl(id, collection);
        }

        public static object FindControl(string id, ControlCollection collection)
        {
            // Tries each top-level control in order and returns the first match. With duplicate
            // IDs in different naming containers, the earliest in tree order wins.
            foreach (Control child in collection)
            {
                Control ret = FindControlRecursive(child, id);
                if (ret != null)
                    return ret;
            }
            return null;
        }

        private static Control FindControlRecursive(Control root, string id)
        {
            // Matches the plain ID with a case-sensitive comparison, checking the root before its
            // children.
            if (root.ID != null && root.ID == id)
                return root;
            foreach (Control ctl in root.Controls)
            {
                Control foundCtl = FindControlRecursive(ctl, id);
                if (foundCtl != null)
                    return foundCtl;
            }
            return null;
        }
    }

    public class PagerConstants
    {
        /// <summary>
        /// GridPagerSkin is combined with the Skin property in GridPager.GetResolvedSkin.
        /// EditItemSkin is the class given to the links of EditUpdateGridPagerItem.
        /// </summary>
        public static readonly string GridPagerSkin = "GridPager";
        public static readonly string NextPrevItemSkin = "NextPrevItem";
        public static readonly string NextPrevItemDisabledSkin = "NextPrevItemDisabled";
        public static readonly string Default = "Default";
        public static readonly string CurrentItemSkin = "CurrentItem";
        public static readonly string NumericItemSkin = "NumericItem";
        public static readonly string EditItemSkin = "EditItem";
    }

    public class EditUpdateGridPagerItem : GridPagerItem
    {
        public EditUpdateGridPagerItem()
        {
        }

        public bool EnableEdit
        {
            get
            {
                // Unset switches read as false, and unset texts and URLs read as empty strings.
                object obj = ViewState["EnableEdit"];
                if (obj == null)
                    return false;
                return (bool)obj;
            }
            set
            {
                // Every setter stores the value and calls OnItemChanged, even when the value is
                // unchanged.
                ViewState["EnableEdit"] = (object)value;
                OnItemChanged();
            }
        }

        public bool EnableDelete
        {
            get
            {
                object obj = ViewState["EnableDelete"];
                if (obj == null)
                    return false;
                return (bool)obj;
            }
            set
            {
                ViewState["EnableDelete"] = (object)value;
                OnItemChanged();
            }
        }

        public string EditLinkText
        {
            get
            {
                object obj = ViewState["EditLinkText"];
                if (obj == null)
                    return string.Empty;
                return obj.ToString();
            }
            set
            {
                ViewState["EditLinkText"] = (object)value;
                OnItemChanged();
            }
        }

        public string EditImageUrl
        {
            get
            {
                object obj = ViewState["EditImageUrl"];
                if (obj == null)
                    return string.Empty;
                return obj.ToString();
            }
            set
            {
                ViewState["EditImageUrl"] = (object)value;
                OnItemChanged();
            }
        }

        public string DeleteLinkText
        {
            get
            {
                object obj = ViewState["DeleteLinkText"];
                if (obj == null)
                    return string.Empty;
                return obj.ToString();
            }
            set
            {
                ViewState["DeleteLinkText"] = (object)value;
                OnItemChanged();
            }
        }

        public string DeleteImageUrl
        {
            get
            {
                object obj = ViewState["DeleteImageUrl"];
                if (obj == null)
                    return string.Empty;
                return obj.ToString();
            }
            set
            {
                ViewState["DeleteImageUrl"] = (object)value;
                OnItemChanged();
            }
        }

        public string CancelLinkText
        {
            get
            {
                object obj = ViewState["CancelLinkText"];
                if (obj == null)
                    return string.Empty;
                return obj.ToString();
            }
            set
            {
                ViewState["CancelLinkText"] = (object)value;
                OnItemChanged();
            }
        }

        public string CancelImageUrl
        {
            get
            {
                object obj = ViewState["CancelImageUrl"];
                if (obj == null)
                    return string.Empty;
                return obj.ToString();
            }
            set
            {
                ViewState["CancelImageUrl"] = (object)value;
                OnItemChanged();
            }
        }

        public string UpdateLinkText
        {
            get
            {
                object obj = ViewState["UpdateLinkText"];
                if (obj == null)
                    return string.Empty;
                return obj.ToString();
            }
            set
            {
                ViewState["UpdateLinkText"] = (object)value;
                OnItemChanged();
            }
        }

        public string UpdateImageUrl
        {
            get
            {
                object obj = ViewState["UpdateImageUrl"];
                if (obj == null)
                    return string.Empty;
                return obj.ToString();
            }
            set
            {
                ViewState["UpdateImageUrl"] = (object)value;
                OnItemChanged();
            }
        }

        protected override GridPagerItem CreatePagerItem()
        {
            // Returns a new instance of this type with every property unset.
            return new EditUpdateGridPagerItem();
        }

        public override void HandleEvent(CommandEventArgs args)
        {
            // Pager state is captured before the editing command goes to the paging container.
            // Handlers of GridPagerItemClick run after that call.
            GridPagerClickEventArgs arg = new GridPagerClickEventArgs(Pager.StartRowIndex, Pager.MaximumRows, Pager.TotalRowCount, args.CommandName);
            Pager.SetEditingParameters(args.CommandName);
            Pager.OnGridPagerItemClick(arg);
        }

        public override void PopulateGridPagers(GridPagerItemContainer container, int startRowIndex, int maximumRows, int totalRowCount, int fieldIndex)
        {
            // Throws if the pager has not yet located its paging container.
            IPagingContainer PagerContainer = (IPagingContainer)Pager.GetPagingContainer();

            if (EnableEdit)
            {
                // Example with both switches on: outside edit mode the links are Edit and Delete;
                // in edit mode they are Update and Cancel, and Delete is left out. Each link is
                // followed by a non-breaking space.
                if (!PagerContainer.IsEditing)
                {
                    container.Controls.Add(CreateLinkButton(EditLinkText, EditImageUrl, "Edit"));
                    container.Controls.Add(new LiteralControl("&nbsp;"));
                }
                else
                {
                    container.Controls.Add(CreateLinkButton(UpdateLinkText, UpdateImageUrl, "Update"));
                    container.Controls.Add(new LiteralControl("&nbsp;"));
                    container.Controls.Add(CreateLinkButton(CancelLinkText, CancelImageUrl, "Cancel"));
                    container.Controls.Add(new LiteralControl("&nbsp;"));
                }


            }
            if (EnableDelete)
            {
                if (!PagerContainer.IsEditing)
                {
                    container.Controls.Add(CreateLinkButton(DeleteLinkText, DeleteImageUrl, "Delete"));
                    container.Controls.Add(new LiteralControl("&nbsp;"));
                }
            }
        }

        private Control CreateLinkButton(string linkText, string linkImageUrl, string linkCommand)
        {
            LinkButton linkButton = new LinkButton();
            // An empty image URL gives a text link. Otherwise the link holds only a borderless
            // image, and the text is not shown.
            if (linkImageUrl == string.Empty)
                linkButton.Text = linkText;
            else
            {
                System.Web.UI.HtmlControls.HtmlImage img = new System.Web.UI.HtmlControls.HtmlImage();
                img.Src = linkImageUrl;
                linkButton.Controls.Add(img);
                img.Style.Add(HtmlTextWriterStyle.BorderStyle, "none");
            }

            linkButton.CssClass = PagerConstants.EditItemSkin;
            // This name is what HandleEvent receives when the click bubbles up, and it is passed
            // on to SetEditingParameters.
            linkButton.CommandName = linkCommand;
            return linkButton;
        }
    }
}
