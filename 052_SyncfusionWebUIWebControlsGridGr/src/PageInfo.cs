using System.Collections.Generic;
using Syncfusion.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>What the grid asks of its pages: their size, the page it shows, and whether it needs them all.</summary>
    public class GridPageInfo
    {
        public GridPageInfo(int pageSize, int currentPage, bool ensureCurrentRecordVisible, bool needTotalPagesInfo)
        {
            PageSize = pageSize;
            CurrentPage = currentPage;
            EnsureCurrentRecordVisible = ensureCurrentRecordVisible;
            NeedTotalPagesInfo = needTotalPagesInfo;
        }

        public int PageSize { get; private set; }
        public int CurrentPage { get; private set; }
        public bool EnsureCurrentRecordVisible { get; private set; }
        public bool NeedTotalPagesInfo { get; private set; }
    }

    /// <summary>The counts of the elements of a group that a page can show.</summary>
    public class GroupVisibleElementsInfo
    {
        public int TotalChildCount { get; set; }
    }

    /// <summary>One page: the display elements from TopRow to BottomRow, after the headers of the groups it
    /// starts inside.</summary>
    public class PageInfo
    {
        private readonly List<Element> groupHeaders = new List<Element>();

        public PageInfo() { TopRow = -1; BottomRow = -1; }

        public int TopRow { get; internal set; }
        public int BottomRow { get; internal set; }
        public IList<Element> GroupHeaders { get { return groupHeaders; } }
        /// <summary>Whether the page holds a full page of records.</summary>
        public bool EndOfPageReached { get; internal set; }
        internal int RecordCount { get; set; }
    }

    /// <summary>
    /// Splits the display elements of a table into pages of PageSize records as the grid walks its groups; a
    /// page that starts inside groups repeats their headers.
    /// </summary>
    public class PageInfoCollection
    {
        private readonly List<PageInfo> pages = new List<PageInfo>();
        private readonly List<KeyValuePair<Group, int>> openGroups = new List<KeyValuePair<Group, int>>();
        private readonly List<Element> elements = new List<Element>();
        internal readonly GridPageInfo gpi;

        public PageInfoCollection(GridPageInfo gpi) { this.gpi = gpi; }

        public PageInfo VisiblePage { get; private set; }
        public int SuggestedVisiblePage { get; private set; }
        public int CurrentRecordPage { get; private set; }
        public int LastPage { get { return pages.Count; } }

        private PageInfo Current { get { return pages.Count == 0 ? null : pages[pages.Count - 1]; } }

        public bool IsCurrentPageFilled() { return Current != null && Current.RecordCount >= gpi.PageSize; }

        /// <summary>Enough pages are known once the shown page is full, unless all pages or the current
        /// record's page are needed.</summary>
        public bool HasGeneratedEnoughPages()
        {
            return !gpi.NeedTotalPagesInfo && !gpi.EnsureCurrentRecordVisible
                && pages.Count >= gpi.CurrentPage && IsCurrentPageFilled();
        }

        /// <summary>Opens a group; its caption starts its part of the page.</summary>
        public void BeginGroup(Group group, Element header, int index)
        {
            if (header != null && header.Kind == DisplayElementKind.Caption) AddElement(header, index, false, true);
            openGroups.Add(new KeyValuePair<Group, int>(group, header == null ? -1 : index));
        }

        public void EndGroup(Group group)
        {
            int i = openGroups.FindLastIndex(g => g.Key == group);
            if (i >= 0) openGroups.RemoveRange(i, openGroups.Count - i);
        }

        /// <summary>Adds an element to the page being filled, or starts a new page when it is full.</summary>
        public void AddElement(Element element, int index, bool isRecord, bool isLastRowOfElement)
        {
            if (Current == null || IsCurrentPageFilled())
            {
                PageInfo page = new PageInfo();
                if (Current != null) Current.EndOfPageReached = true;
                pages.Add(page);
                page.TopRow = index;
                foreach (KeyValuePair<Group, int> g in openGroups)
                    if (g.Value >= 0 && g.Value < index) page.GroupHeaders.Add(elements[g.Value]);
            }
            Current.BottomRow = index;
            while (elements.Count <= index) elements.Add(null);
            elements[index] = element;
            if (isRecord) Current.RecordCount++;
        }

        public void AddRecord(Element element, int index) { AddElement(element, index, true, true); }

        /// <summary>Adds a summary or footer to the page that holds the rows it follows.</summary>
        public void AddTrailingElement(Element element, int index)
        {
            if (Current == null) { AddElement(element, index, false, true); return; }
            Current.BottomRow = index;
            while (elements.Count <= index) elements.Add(null);
            elements[index] = element;
        }

        /// <summary>Chooses the page to show: the asked page within the pages found, or the current record's.</summary>
        public void EndParsing(GridGroupingControl grid)
        {
            if (IsCurrentPageFilled() && Current != null) Current.EndOfPageReached = true;
            CurrentRecordPage = -1;
            Record current = grid.CurrentTable.CurrentRecord;
            for (int p = 0; p < pages.Count && current != null; p++)
                for (int i = pages[p].TopRow; i <= pages[p].BottomRow; i++)
                    if (i < elements.Count && elements[i] != null && elements[i].ParentRecord == current) { CurrentRecordPage = p + 1; break; }
            int page = gpi.CurrentPage;
            if (gpi.EnsureCurrentRecordVisible && CurrentRecordPage > 0) page = CurrentRecordPage;
            if (page > pages.Count) page = pages.Count;
            if (page < 1) page = 1;
            SuggestedVisiblePage = page;
            VisiblePage = page <= pages.Count ? pages[page - 1] : new PageInfo();
        }
    }
}
