/*
 * Value type that pairs an activity name with a compiled code id and a DataState marker.
 */
namespace ActivityLibrary
{
    public struct CodeListData
    {
        public string ActivityName
        {
            get;
            set;
        }
        public int CompiledCodeId
        {
            get;
            set;
        }

        public DataState State
        {
            get;
            set;
        }
    }
}
