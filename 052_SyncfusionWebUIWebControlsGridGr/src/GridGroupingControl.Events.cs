using Syncfusion.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// The handler lists behind the grid's events (each event adds and removes its handlers here).
    /// </summary>
    public partial class GridGroupingControl
    {
        private OnSearchTextEventHandler k;
        private CreateEngineEventHandler l;
        private FieldValueEventHandler m;
        private FieldValueEventHandler n;
        private GroupEventHandler q;
        private GroupEventHandler t;
        private TableEventHandler u;
        private GroupEventHandler v;
        private DisplayElementChangedEventHandler z;
        private TableListChangedEventHandler aa;
        private SelectedRecordsChangedEventHandler ab;
        private RecordChangedEventHandler ac;
        private RecordEventHandler ad;
        private RecordChangedEventHandler ae;
        private GroupEventHandler af;
        private TableEventHandler ag;
        private DisplayElementChangingEventHandler ah;
        private TableEventHandler ai;
        private CurrentRecordContextChangeEventHandler aj;
        private RecordEventHandler ak;
        private RecordValueChangedEventHandler al;
        private RecordEventHandler am;
        private TableEventHandler an;
        private RecordValueChangingEventHandler ao;
        private TableEventHandler ap;
        private GroupEventHandler aq;
        private RecordEventHandler ar;
        private ExceptionRaisedEventHandler at;
        private RecordEventHandler au;
        private GroupEventHandler av;
        private SelectedRecordsChangedEventHandler aw;
        private TableListChangedEventHandler ax;
        private TableEventHandler ay;
        private RecordEventHandler az;
        private GroupEventHandler ba;
        private GroupEventHandler bb;
        private GroupEventHandler bc;
        private GridDataSourceControlRowUpdateEventHandler bd;
        private GridDataSourceControlRowUpdatedEventHandler be;
        private GridDataSourceControlRowDeleteEventHandler bf;
        private GridDataSourceControlRowDeletedEventHandler bg;
        private GridDataSourceControlRowAddingEventHandler bh;
        private GridDataSourceControlRowAddedEventHandler bj;
        private BeforeRenderEventHandler br;
    }
}
