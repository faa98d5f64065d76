using System;
using System.Data;

namespace eyeShareService.DataEntities
{
    /// <summary>The users' details as stp_FillUserDetails returns them, in one table.</summary>
    [Serializable]
    public class dsUserData : DataSet
    {
        public dsUserData()
        {
            DataSetName = "dsUserData";
            Tables.Add("UserDetails");
        }

        public DataTable UserDetails { get { return Tables["UserDetails"]; } }
    }
}
