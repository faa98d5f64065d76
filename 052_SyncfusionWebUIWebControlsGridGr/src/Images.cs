/*
 * Holds the image URLs that a grouping grid uses for its record indicators, button bar items and
 * new-row header, and keeps each customised URL in the view state inherited from the base
 * collection. Each settable property reads its own view-state key. When nothing is stored, it
 * falls back to the owner's ImageFilesPath plus a fixed file name, and its setter stores null in
 * place of a value equal to that fallback before calling Changed(). Each Get method cuts the
 * current value down to the text after its last slash and asks the owner to resolve that file
 * name. The internal image properties skip view state and resolve a fixed file name through the
 * owner on every read.
 */
using System;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Web;
using System.Web.UI;
using System.Web.UI.Design;

using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using System.ComponentModel.Design.Serialization;


namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    #region Images
    /// <summary>
    /// Images represents a collection of Web.SourceGrid Images specifying image
    /// filenames to use for various controls.
    /// </summary>
    public class Images : PropertiesCollection
    {
        /// <summary>
        /// Hands the owner to the base collection. Every member later reads it back through the
        /// Owner property below, so each image lookup depends on this owner's ImageFilesPath and
        /// GetResolvedImageFilesPath.
        /// </summary>
        internal Images(IImagePropertiesOwner Owner) :base(Owner)
        {
       
        }


        /// <summary>
        /// Recasts the base collection's owner to the image interface. The constructor only accepts
        /// an IImagePropertiesOwner, so the cast recovers the object that was passed in.
        /// </summary>
        internal IImagePropertiesOwner Owner
        {
            get
            {
                return base.Owner as IImagePropertiesOwner;
            }
        }
            #region Images
            /// <summary>
            /// These internal image properties keep no view state and have no setters. Each read
            /// asks the owner again to resolve a fixed file name, so nothing is cached here and the
            /// result follows whatever the owner currently returns.
            /// </summary>
            internal string Dummy
            {
                get	{ return Owner.GetResolvedImageFilesPath("dummy.gif"); }
            }
            internal string EBCollapse 
            {
                get { return Owner.GetResolvedImageFilesPath("Collapse.gif"); }
            }
            internal string EBExpand 
            {
                get	{ return Owner.GetResolvedImageFilesPath("Expand.gif"); }
            }
            internal string SortAsc 
            {
                get	{ return Owner.GetResolvedImageFilesPath("sortup.gif"); }
            }
            internal string SortDesc 
            {
                get	{ return Owner.GetResolvedImageFilesPath("sortdown.gif"); }
            }
            internal string Grouped
            {
                get { return Owner.GetResolvedImageFilesPath("group.gif"); }
            }
            internal string Ungrouped
            {
                get { return Owner.GetResolvedImageFilesPath("ungroup.gif"); }
            }
            internal string ArrowUp
            {
                get { return Owner.GetResolvedImageFilesPath("hintarrowup.gif"); }
            }
            internal string ArrowDown
            {
                get { return Owner.GetResolvedImageFilesPath("hintarrowdown.gif"); }
            }
        
        /// <summary>
        /// The Editor attribute gives the designer an image-URL picker for this property, Bindable
        /// marks it for data binding, and NotifyParentProperty reports edits to the parent
        /// property. The same attribute set is repeated on every public image property below.
        /// </summary>
        [
        Description("Specifies image path of currentrecord Indicator in grid control."),
        Bindable(true),
        NotifyParentProperty(true),
        Editor(typeof(ImageUrlEditor), typeof(UITypeEditor))
        ]        
        public string Indicator
        {
            get	
            { 

                // The raw entry is read as object so that null can be detected. Null means no
                // custom image was set or the entry was reset. In that case the fallback is built
                // from the owner's current ImageFilesPath. Example: with ImageFilesPath
                // "~/Images/" and no entry, the getter returns "~/Images/Indicator.gif".
                object indicator = ViewState["Indicator"];
                if(indicator == null)
                    return Owner.ImageFilesPath +"Indicator.gif";

                // A stored entry is cast straight to string, so a non-string value stored under
                // this key would throw InvalidCastException here.
                return (string)indicator;

            }
            set	
            { 
                // A value equal to the current fallback is stored as null, so the view state keeps
                // only real customisations and the getter keeps following the owner's path.
                // Example: with ImageFilesPath "~/Images/", setting "~/Images/Indicator.gif"
                // stores null, while "~/Custom/Indicator.gif" is stored as given. The !=
                // comparison is ordinal and case-sensitive, so "~/images/Indicator.gif" counts as
                // custom.
                ViewState["Indicator"] = (value != Owner.ImageFilesPath+"Indicator.gif" ? value : null);
                // Changed() from the base collection runs after every assignment, including one
                // that stores null, so it also fires when the property goes back to its fallback.
                Changed();
            }
        }

        /// <summary>
        /// Reduces any image URL to its bare file name and lets the owner build the final location.
        /// Everything up to and including the last "/" is dropped, so a folder in a stored value
        /// does not reach the owner. For example, "~/Custom/btnFirst.gif" ends up as
        /// GetResolvedImageFilesPath("btnFirst.gif").
        /// </summary>
        string ReplaceDefaultImageFilePathWithResolvedImageFilesPath(string defaultImgPath)
        {
            // Only the forward slash is treated as a separator, and backslashes stay part of the
            // name. When there is no "/", LastIndexOf returns -1, so Substring(0) below passes the
            // whole string on unchanged.
            int index = defaultImgPath.LastIndexOf("/");
            string defImagePath = defaultImgPath.Substring(index+1);
            defaultImgPath = Owner.GetResolvedImageFilesPath(defImagePath);
            return defaultImgPath;
        }


        /// <summary>
        /// Indicator returns the raw URL, either custom or fallback. This method instead returns
        /// the owner-resolved location of that URL's file name. Example: an Indicator value of
        /// "~/Images/Indicator.gif" becomes GetResolvedImageFilesPath("Indicator.gif").
        /// </summary>
        public string GetIndicator()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(Indicator);

        }
        
        /// <summary>
        /// The right-to-left indicator has no view-state entry and no setter, so it always uses its
        /// fallback file. With ImageFilesPath "~/Images/", the helper strips the folder it was just
        /// given and resolves "RtlIndicator.gif". With an ImageFilesPath holding no slash, such as
        /// "img", the helper receives "imgRtlIndicator.gif" and passes it on whole.
        /// </summary>
        public string RtlIndicator
        {
            get
            {
                  return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(Owner.ImageFilesPath + "RtlIndicator.gif");
            }
        }
        /// <summary>
        /// Designer serialization check found by the ShouldSerialize-plus-property-name convention.
        /// It returns false while the getter yields the fallback, which holds whenever no entry is
        /// stored, so only a custom URL is persisted. The fallback is recomputed from the owner's
        /// current ImageFilesPath at each call.
        /// </summary>
        bool ShouldSerializeIndicator()
        {
            if (Indicator == Owner.ImageFilesPath+"Indicator.gif")
                return false;

            return true;
        }
        /// <summary>
        /// Removes the stored entry so the getter falls back to the owner's path again. Unlike the
        /// setter, it does not call Changed().
        /// </summary>
        void ResetIndicator()
        {
            ViewState.Remove("Indicator");
        }

        /// <summary>
        /// Same get, set, Get, ShouldSerialize and Reset pattern as Indicator, here with view-state
        /// key "BtnFirst" and fallback file btnFirst.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of move first ButtonBarItem in grid control."),
        ]
        public string BtnFirst
        {
            get	
            { 
                object btnFirst = ViewState["BtnFirst"];
                if(btnFirst == null)
                    return Owner.ImageFilesPath + "btnFirst.gif";

                return (string)btnFirst; 
            }
            set	
            { 
                ViewState["BtnFirst"] = (value != Owner.ImageFilesPath+"btnFirst.gif" ? value : null);
                Changed();
            }
        }

        /// <summary>
        /// Example: with ImageFilesPath "~/Images/", the fallback "~/Images/btnFirst.gif" has its
        /// last "/" at index 8. Substring(9) gives "btnFirst.gif", and that is the name the owner
        /// resolves.
        /// </summary>
        public string GetBtnFirst()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnFirst);
        }

        /// <summary>
        /// False whenever BtnFirst equals "ImageFilesPath + btnFirst.gif", which is also the case
        /// after ResetBtnFirst or after setting that exact value.
        /// </summary>
        bool ShouldSerializeBtnFirst()
        {
            if (BtnFirst == Owner.ImageFilesPath+"btnFirst.gif")
                return false;

            return true;
        }
        void ResetBtnFirst()
        {
            ViewState.Remove("BtnFirst");
        }
        
            
        /// <summary>
        /// Key "BtnPrevPage" with fallback file btnPrevpage.gif. The file name uses a lower-case p
        /// while the key does not, and the getter, setter and ShouldSerialize all compare against
        /// that exact spelling.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of previous page ButtonBarItem in grid control.")
        ]
        public string BtnPrevPage
        {
            get	
            { 
                object btnPrevpage = ViewState["BtnPrevPage"];
                if(btnPrevpage == null)
                    return Owner.ImageFilesPath + "btnPrevpage.gif";

                return (string)btnPrevpage; 
            }
            set	
            { 
                // Because the comparison is case-sensitive, setting the same folder with
                // "btnPrevPage.gif" (capital P) is stored as a custom value and will be
                // serialized.
                ViewState["BtnPrevPage"] = (value != Owner.ImageFilesPath+"btnPrevpage.gif" ? value : null);
                Changed();
            }
        }
        public string GetBtnPrevPage()
        {
      
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnPrevPage); 
        }
        bool ShouldSerializeBtnPrevPage()
        {
            if (BtnPrevPage == Owner.ImageFilesPath+"btnPrevpage.gif")
                return false;

            return true;
        }
        void ResetBtnPrevPage()
        {
            ViewState.Remove("BtnPrevPage");
        }

        /// <summary>
        /// Key "BtnPrev" with fallback file btnPrev.gif. This is the enabled previous-record image,
        /// and DisabledBtnPrev further down holds its disabled counterpart.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of move previous ButtonBarItem in grid control.")
        ]
        public string BtnPrev
        {
            get	
            { 
                object btnPrev = ViewState["BtnPrev"];
                if(btnPrev == null)
                    return Owner.ImageFilesPath + "btnPrev.gif";

                return (string)btnPrev; 
            }
            set	
            { 
                ViewState["BtnPrev"] = (value != Owner.ImageFilesPath+"btnPrev.gif" ? value : null);
                Changed();
            }
        }

        /// <summary>
        /// Resolves whatever BtnPrev returns. A custom value in another folder still resolves to
        /// the owner's file of the same name, because only the part after the last "/" is used.
        /// </summary>
        public string GetBtnPrev()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnPrev);
        }
        bool ShouldSerializeBtnPrev()
        {
            if (BtnPrev == Owner.ImageFilesPath+"btnPrev.gif")
                return false;

            return true;
        }
        void ResetBtnPrev()
        {
            ViewState.Remove("BtnPrev");
        }

        
        /// <summary>
        /// Key "BtnChPS" but fallback file btnPgsize.gif, so the key and the file name differ. The
        /// getter, setter and ShouldSerializeBtnChPS each repeat the file name and must agree with
        /// one another.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of page size ButtonBarItem in grid control.")
        ]
        public string BtnChPS
        {
            get	
            { 
                object btnPgsize = ViewState["BtnChPS"];
                if(btnPgsize == null)
                    return Owner.ImageFilesPath + "btnPgsize.gif";

                return (string)btnPgsize; 
            }
            set	
            { 
                // Setting the fallback stores null under "BtnChPS", so the getter keeps rebuilding
                // "ImageFilesPath + btnPgsize.gif" from the owner.
                ViewState["BtnChPS"] = (value != Owner.ImageFilesPath+"btnPgsize.gif" ? value : null);
                Changed();
            }
        }

        public string GetBtnChPS()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnChPS);
        }
        bool ShouldSerializeBtnChPS()
        {
            if (BtnChPS == Owner.ImageFilesPath+"btnPgsize.gif")
                return false;

            return true;
        }
        void ResetBtnChPS()
        {
            ViewState.Remove("BtnChPS");
        }

        /// <summary>
        /// Key "BtnNext" with fallback file btnNext.gif, following the same null-for-default
        /// storage as the properties above.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of move next ButtonBarItem in grid control.")
        ]
        public string BtnNext
        {
            get	
            { 
                object btnNext = ViewState["BtnNext"];
                if(btnNext == null)
                    return Owner.ImageFilesPath + "btnNext.gif";

                return (string)btnNext; 
            }
            set	
            { 
                ViewState["BtnNext"] = (value != Owner.ImageFilesPath+"btnNext.gif" ? value : null);
                Changed();
            }
        }
        /// <summary>
        /// Example: a stored "~/Skins/Blue/btnNext.gif" resolves as
        /// GetResolvedImageFilesPath("btnNext.gif"), because the helper discards the
        /// "~/Skins/Blue/" part.
        /// </summary>
        public string GetBtnNext()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnNext);
        }
        bool ShouldSerializeBtnNext()
        {
            if (BtnNext == Owner.ImageFilesPath+"btnNext.gif")
                return false;

            return true;
        }
        void ResetBtnNext()
        {
            ViewState.Remove("BtnNext");
        }

        /// <summary>
        /// Key "BtnNextPage" with fallback file btnNextpage.gif. As with BtnPrevPage, the file
        /// name's lower-case p is what the setter and ShouldSerialize compare against.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of move next page ButtonBarItem in grid control.")
        ]
        public string BtnNextPage
        {
            get	
            { 
                object btnNextpage = ViewState["BtnNextPage"];
                if(btnNextpage == null)
                    return Owner.ImageFilesPath + "btnNextpage.gif";

                return (string)btnNextpage; 
            }
            set	
            { 
                ViewState["BtnNextPage"] = (value != Owner.ImageFilesPath+"btnNextpage.gif" ? value : null);
                Changed();
            }
        }

        public string GetBtnNextPage()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnNextPage);
        }
        bool ShouldSerializeBtnNextPage()
        {
            if (BtnNextPage == Owner.ImageFilesPath+"btnNextpage.gif")
                return false;

            return true;
        }
        void ResetBtnNextPage()
        {
            ViewState.Remove("BtnNextPage");
        }
        
        /// <summary>
        /// Key "BtnLast" with fallback file btnLast.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of move last ButtonBarItem in grid control.")
        ]
        public string BtnLast
        {
            get	
            { 
                object btnLast = ViewState["BtnLast"];
                if(btnLast == null)
                    return Owner.ImageFilesPath + "btnLast.gif";

                return (string)btnLast; 
            }
            set	
            { 
                ViewState["BtnLast"] = (value != Owner.ImageFilesPath+"btnLast.gif" ? value : null);
                Changed();
            }
        }
        public string GetBtnLast()
        {

            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnLast);
        }
        /// <summary>
        /// Returns true only when BtnLast differs ordinally from the owner's current ImageFilesPath
        /// plus btnLast.gif.
        /// </summary>
        bool ShouldSerializeBtnLast()
        {
            if (BtnLast == Owner.ImageFilesPath+"btnLast.gif")
                return false;

            return true;
        }
        void ResetBtnLast()
        {
            ViewState.Remove("BtnLast");
        }
        
        /// <summary>
        /// Key "DisabledBtnPrev" with fallback file disabled_btnPrev.gif. It is stored separately
        /// from BtnPrev, so customising one does not change the other.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of disabled move previous ButtonBarItem in grid control.")
        ]
        public string DisabledBtnPrev
        {
            get	
            { 
                object dsbbtnPrev = ViewState["DisabledBtnPrev"];
                if(dsbbtnPrev == null)
                    return Owner.ImageFilesPath + "disabled_btnPrev.gif";

                return (string)dsbbtnPrev; 
            }
            set	
            { 
                ViewState["DisabledBtnPrev"] = (value != Owner.ImageFilesPath+"disabled_btnPrev.gif" ? value : null);
                Changed();
            }
        }
        public string GetDisabledBtnPrev()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(DisabledBtnPrev);
        }
        bool ShouldSerializeDisabledBtnPrev()
        {
            if (DisabledBtnPrev == Owner.ImageFilesPath+"disabled_btnPrev.gif")
                return false;

            return true;
        }
        void ResetDisabledBtnPrev()
        {
            ViewState.Remove("DisabledBtnPrev");
        }
        
        /// <summary>
        /// Key "DisabledBtnNext" with fallback file disabled_btnNext.gif, independent of the
        /// BtnNext entry.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of disabled move next ButtonBarItem in grid control.")
        ]
        public string DisabledBtnNext
        {
            get	
            { 
                object dsbbtnNext = ViewState["DisabledBtnNext"];
                if(dsbbtnNext == null)
                    return Owner.ImageFilesPath + "disabled_btnNext.gif";

                return (string)dsbbtnNext; 
            }
            set	
            { 
                ViewState["DisabledBtnNext"] = (value != Owner.ImageFilesPath+"disabled_btnNext.gif" ? value : null);
                Changed();
            }
        }

        /// <summary>
        /// Strips any folder from DisabledBtnNext and lets the owner resolve the remaining file
        /// name, for example "disabled_btnNext.gif".
        /// </summary>
        public string GetDisabledBtnNext()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(DisabledBtnNext);
        }
        bool ShouldSerializeDisabledBtnNext()
        {
            if (DisabledBtnNext == Owner.ImageFilesPath+"disabled_btnNext.gif")
                return false;

            return true;
        }
        void ResetDisabledBtnNext()
        {
            ViewState.Remove("DisabledBtnNext");
        }

        /// <summary>
        /// Key "DisabledBtnFirst" with fallback file disabled_btnFirst.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of disabled move first ButtonBarItem in grid control.")
        ]
        public string DisabledBtnFirst
        {
            get	
            { 
                object dsbbtnFirst = ViewState["DisabledBtnFirst"];
                if(dsbbtnFirst == null)
                    return Owner.ImageFilesPath + "disabled_btnFirst.gif";

                return (string)dsbbtnFirst; 
            }
            set	
            { 
                ViewState["DisabledBtnFirst"] = (value != Owner.ImageFilesPath+"disabled_btnFirst.gif" ? value : null);
                Changed();
            }
        }
        public string GetDisabledBtnFirst()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(DisabledBtnFirst);
        }
        bool ShouldSerializeDisabledBtnFirst()
        {
            if (DisabledBtnFirst == Owner.ImageFilesPath+"disabled_btnFirst.gif")
                return false;

            return true;
        }
        void ResetDisabledBtnFirst()
        {
            ViewState.Remove("DisabledBtnFirst");
        }

        
        /// <summary>
        /// Key "DisabledBtnLast" with fallback file disabled_btnLast.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of disabled move last ButtonBarItem in grid control.")
        ]
        public string DisabledBtnLast
        {
            get	
            { 
                object dsbbtnLast = ViewState["DisabledBtnLast"];
                if(dsbbtnLast == null)
                    return Owner.ImageFilesPath + "disabled_btnLast.gif";

                return (string)dsbbtnLast; 
            }
            set	
            { 
                ViewState["DisabledBtnLast"] = (value != Owner.ImageFilesPath+"disabled_btnLast.gif" ? value : null);
                Changed();
            }
        }
        public string GetDisabledBtnLast()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(DisabledBtnLast);
        }
        bool ShouldSerializeDisabledBtnLast()
        {
            if (DisabledBtnLast == Owner.ImageFilesPath+"disabled_btnLast.gif")
                return false;

            return true;
        }
        /// <summary>
        /// Removing the key makes DisabledBtnLast return the owner's path plus disabled_btnLast.gif
        /// again. Changed() is not called here.
        /// </summary>
        void ResetDisabledBtnLast()
        {
            ViewState.Remove("DisabledBtnLast");
        }

        /// <summary>
        /// Key "DisabledBtnNextpage" with fallback file disabled_btnNextpage.gif. The key itself
        /// ends in a lower-case "page", unlike "BtnNextPage", so the two are separate view-state
        /// entries.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of disabled move next page ButtonBarItem in grid control.")
        ]
        public string DisabledBtnNextpage
        {
            get	
            { 
                object dsbbtnNextpage = ViewState["DisabledBtnNextpage"];
                if(dsbbtnNextpage == null)
                    return Owner.ImageFilesPath + "disabled_btnNextpage.gif";

                return (string)dsbbtnNextpage; 
            }
            set	
            { 
                ViewState["DisabledBtnNextpage"] = (value != Owner.ImageFilesPath+"disabled_btnNextpage.gif" ? value : null);
                Changed();
            }
        }
        public string GetDisabledBtnNextpage()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(DisabledBtnNextpage);
        }
        bool ShouldSerializeDisabledBtnNextpage()
        {
            if (DisabledBtnNextpage == Owner.ImageFilesPath+"disabled_btnNextpage.gif")
                return false;

            return true;
        }
        void ResetDisabledBtnNextpage()
        {
            ViewState.Remove("DisabledBtnNextpage");
        }

        
        /// <summary>
        /// Key "DisabledBtnPrevpage" with fallback file disabled_btnPrevpage.gif, again spelled
        /// with a lower-case "page" in both the key and the file name.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of disabled move previous page ButtonBarItem in grid control.")
        ]
        public string DisabledBtnPrevpage
        {
            get	
            { 
                object dsbbtnPrevpage = ViewState["DisabledBtnPrevpage"];
                if(dsbbtnPrevpage == null)
                    return Owner.ImageFilesPath + "disabled_btnPrevpage.gif";

                return (string)dsbbtnPrevpage; 
            }
            set	
            { 
                ViewState["DisabledBtnPrevpage"] = (value != Owner.ImageFilesPath+"disabled_btnPrevpage.gif" ? value : null);
                Changed();
            }
        }

        public string GetDisabledBtnPrevpage()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(DisabledBtnPrevpage);
        }
        bool ShouldSerializeDisabledBtnPrevpage()
        {
            if (DisabledBtnPrevpage == Owner.ImageFilesPath+"disabled_btnPrevpage.gif")
                return false;

            return true;
        }
        void ResetDisabledBtnPrevpage()
        {
            ViewState.Remove("DisabledBtnPrevpage");
        }

        /// <summary>
        /// Key "BtnPrint" with fallback file btnPrint.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of print ButtonBarItem in grid control.")
        ]
        public string BtnPrint
        {
            get	
            { 
                object btnPrint = ViewState["BtnPrint"];
                if(btnPrint == null)
                    return Owner.ImageFilesPath + "btnPrint.gif";

                return (string)btnPrint; 
            }
            set	
            { 
                ViewState["BtnPrint"] = (value != Owner.ImageFilesPath+"btnPrint.gif" ? value : null);
                Changed();
            }
        }

        public string GetBtnPrint()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnPrint);
        }
        bool ShouldSerializeBtnPrint()
        {
            if (BtnPrint == Owner.ImageFilesPath+"btnPrint.gif")
                return false;

            return true;
        }
        /// <summary>
        /// Clears the "BtnPrint" entry, after which BtnPrint returns its btnPrint.gif fallback
        /// built from the owner's path.
        /// </summary>
        void ResetDisabledBtnPrint()
        {
            ViewState.Remove("BtnPrint");
        }


        /// <summary>
        /// Image for the new-row header. The key is "NewRow" and the fallback file is Newrow.gif,
        /// spelled with a lower-case r, which is what the setter and ShouldSerializeNewRow compare
        /// against.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of NewRow header in grid control")
        ]
        public string NewRow
        {
            get	
            { 
                object newrow = ViewState["NewRow"];
                if(newrow == null)
                    return Owner.ImageFilesPath + "Newrow.gif";

                return (string)newrow; 
            }
            set	
            { 
                ViewState["NewRow"] = (value != Owner.ImageFilesPath+"Newrow.gif" ? value : null);
                Changed();
            }
        }
        public string GetNewRow()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(NewRow);
        }
        bool ShouldSerializeNewRow()
        {
            if (NewRow == Owner.ImageFilesPath+"Newrow.gif")
                return false;

            return true;
        }
        void ResetNewRow()
        {
            ViewState.Remove("NewRow");
        }
        
        /// <summary>
        /// Key "BtnEdit" with fallback file btnEdit.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of edit ButtonBarItem in grid control.")
        ]        
        public string BtnEdit
        {
            get	
            { 
                object btnEdit = ViewState["BtnEdit"];
                if(btnEdit == null)
                    return Owner.ImageFilesPath + "btnEdit.gif";

                return (string)btnEdit;
            }
            set	
            { 
                ViewState["BtnEdit"] = (value != Owner.ImageFilesPath+"btnEdit.gif" ? value : null);
                Changed();
            }
        }

        public string GetBtnEdit()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnEdit);
        }
        bool ShouldSerializeBtnEdit()
        {
            if (BtnEdit == Owner.ImageFilesPath+"btnEdit.gif")
                return false;

            return true;
        }
        void ResetBtnEdit()
        {
            ViewState.Remove("BtnEdit");
        }
        
        /// <summary>
        /// Key "BtnDel" with fallback file btnDel.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of delete ButtonBarItem in grid control.")
        ]
        public string BtnDel
        {
            get	
            { 
                object btnDel = ViewState["BtnDel"];
                if(btnDel == null)
                    return Owner.ImageFilesPath + "btnDel.gif";

                return (string)btnDel; 
            }
            set	
            { 
                ViewState["BtnDel"] = (value != Owner.ImageFilesPath+"btnDel.gif" ? value : null);
                Changed();
            }
        }


        public string GetBtnDel()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnDel);
        }
        bool ShouldSerializeBtnDel()
        {
            if (BtnDel == Owner.ImageFilesPath+"btnDel.gif")
                return false;

            return true;
        }
        void ResetBtnDel()
        {
            ViewState.Remove("BtnDel");
        }

        /// <summary>
        /// Key "BtnRefresh" with fallback file btnRefresh.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of refresh ButtonBarItem in grid control.")
        ]
        public string BtnRefresh
        {
            get	
            { 
                object btnRefresh = ViewState["BtnRefresh"];
                if(btnRefresh == null)
                    return Owner.ImageFilesPath + "btnRefresh.gif";

                return (string)btnRefresh; 
            }
            set	
            { 
                ViewState["BtnRefresh"] = (value != Owner.ImageFilesPath+"btnRefresh.gif" ? value : null);
                Changed();
            }
        }

        public string GetBtnRefresh()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnRefresh);
        }
        bool ShouldSerializeBtnRefresh()
        {
            if (BtnRefresh == Owner.ImageFilesPath+"btnRefresh.gif")
                return false;

            return true;
        }
        void ResetBtnRefresh()
        {
            ViewState.Remove("BtnRefresh");
        }


        /// <summary>
        /// Key "BtnSave" with fallback file btnSave.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of save ButtonBarItem in grid control.")
        ]
        public string BtnSave
        {
            get	
            { 
                object btnSave = ViewState["BtnSave"];
                if(btnSave == null)
                    return Owner.ImageFilesPath + "btnSave.gif";

                return (string)btnSave; 
            }
            set	
            { 
                ViewState["BtnSave"] = (value != Owner.ImageFilesPath+"btnSave.gif" ? value : null);
                Changed();
            }
        }

        public string GetBtnSave()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnSave);
        }
        bool ShouldSerializeBtnSave()
        {
            if (BtnSave == Owner.ImageFilesPath+"btnSave.gif")
                return false;

            return true;
        }
        void ResetBtnSave()
        {
            ViewState.Remove("BtnSave");
        }
        
        /// <summary>
        /// Key "BtnCancel" with fallback file btnCancel.gif.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of cancel ButtonBarItem in grid control.")
        ]
        public string BtnCancel
        {
            get	
            { 
                object btnCancel = ViewState["BtnCancel"];
                if(btnCancel == null)
                    return Owner.ImageFilesPath + "btnCancel.gif";

                return (string)btnCancel; 
            }
            set	
            { 
                ViewState["BtnCancel"] = (value != Owner.ImageFilesPath+"btnCancel.gif" ? value : null);
                Changed();
            }
        }
        
        public string GetBtnCancel()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnCancel);
        }
        bool ShouldSerializeBtnCancel()
        {
            if (BtnCancel == Owner.ImageFilesPath+"btnCancel.gif")
                return false;

            return true;
        }
        void ResetBtnCancel()
        {
            ViewState.Remove("BtnCancel");
        }
        
        /// <summary>
        /// Stored under the short key "BBGoToPg" rather than the property name, with fallback file
        /// btnGotopage.gif. The getter, setter and ResetBtnGoToPage all use that key, so any other
        /// code reading this view state must use it too.
        /// </summary>
        [
            Editor(typeof(ImageUrlEditor), typeof(UITypeEditor)),
            Bindable(true),
            NotifyParentProperty(true),
            Description("Specifies image path of go to page ButtonBarItem in grid control.")
        ]
        public string BtnGoToPage
        {
            get	
            { 
                object btnGoToPage = ViewState["BBGoToPg"];
                if(btnGoToPage == null)
                    return Owner.ImageFilesPath + "btnGotopage.gif";

                return (string)btnGoToPage; 
            }
            set	
            { 
                // As elsewhere, a value equal to the owner's path plus btnGotopage.gif is stored
                // as null under "BBGoToPg", so that entry exists only for a customised image.
                ViewState["BBGoToPg"] = (value != Owner.ImageFilesPath+"btnGotopage.gif" ? value : null);
                Changed();
            }
        }


        /// <summary>
        /// Example: with ImageFilesPath "~/Images/" and no entry, BtnGoToPage returns
        /// "~/Images/btnGotopage.gif", and this method resolves "btnGotopage.gif" through the
        /// owner.
        /// </summary>
        public string GetBtnGoToPage()
        {
            return ReplaceDefaultImageFilePathWithResolvedImageFilesPath(BtnGoToPage);
        }
        bool ShouldSerializeBtnGoToPage()
        {
            if (BtnGoToPage == Owner.ImageFilesPath+"btnGotopage.gif")
                return false;

            return true;
        }   
        /// <summary>
        /// Removes "BBGoToPg", not "BtnGoToPage", because that is the key the property reads and
        /// writes.
        /// </summary>
        void ResetBtnGoToPage()
        {
            ViewState.Remove("BBGoToPg");
        }

       
        #endregion
    }
    #endregion
}
