// Stand-in for Infragistics (see Grid.cs): a row added to a bound data view is initialized once the add is over, as
// the grid does when it next shows its rows; an InitializeRow that sets the row's own cells during the data table's
// add broke the view's bookkeeping (015's delete list unticking a refused item).
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    public abstract partial class UltraGridBase
    {
        bool initializeLater;

        void ListItemAdded(object sender, ListChangedEventArgs e)
        {
            initializeLater = e.ListChangedType == ListChangedType.ItemAdded && sender is System.Data.DataView && IsHandleCreated;
        }

        void InitializeFresh(List<UltraGridRow> fresh)
        {
            if (!initializeLater) { foreach (var r in fresh) FireInitializeRow(r, false); return; }
            initializeLater = false;
            BeginInvoke((Action)(() => { foreach (var r in fresh) FireInitializeRow(r, false); }));
        }
    }
}
