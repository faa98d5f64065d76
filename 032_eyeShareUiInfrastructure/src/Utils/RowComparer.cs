using System.Collections.Generic;
using System.Web;
using eyeShareService.DataEntities;

namespace eyeShareUiInfrastructure.Utils
{
    /// <summary>
    /// Matches rows by ID and treats a deleted row as never equal.
    /// </summary>
    class RowComparer : System.Collections.Generic.IEqualityComparer<dsDutyData.DutyDetailsRow>
    {
        public bool Equals(dsDutyData.DutyDetailsRow x, dsDutyData.DutyDetailsRow y)
        {
            return x.RowState != System.Data.DataRowState.Deleted && y.RowState != System.Data.DataRowState.Deleted && x.ID == y.ID;
        }

        /// <summary>
        /// Hash uses the ID, as Equals does, so distinct row objects with the same ID land in the
        /// same bucket. A deleted row, which Equals never matches, keeps its identity hash.
        /// </summary>
        public int GetHashCode(dsDutyData.DutyDetailsRow obj)
        {
             return obj.RowState != System.Data.DataRowState.Deleted ? obj.ID.GetHashCode() : obj.GetHashCode(); 
        }
    }
}
