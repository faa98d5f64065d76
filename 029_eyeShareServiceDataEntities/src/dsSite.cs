using System;
using System.Data;

namespace eyeShareService.DataEntities
{
    /// <summary>The sites (Number, Name) a duty can belong to.</summary>
    [Serializable]
    public class dsSite : DataSet
    {
        public dsSite()
        {
            DataSetName = "dsSite";
            DataTable sites = Tables.Add("Sites");
            sites.Columns.Add("Number", typeof(int));
            sites.Columns.Add("Name", typeof(string));
        }

        public DataTable Sites { get { return Tables["Sites"]; } }
    }
}
