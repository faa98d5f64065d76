using System;
using System.Data;

namespace eyeShareService.DataEntities
{
    /// <summary>Who is on duty in a time window: one row per shift with its user's contact details.</summary>
    [Serializable]
    public class dsDutySummaryView : DataSet
    {
        public dsDutySummaryView()
        {
            DataSetName = "dsDutySummaryView";
            DataTable result = Tables.Add("DutiesSearchResult");
            result.Columns.Add("DutyName", typeof(string));
            result.Columns.Add("StartTime", typeof(DateTime));
            result.Columns.Add("EndTime", typeof(DateTime));
            result.Columns.Add("UserFullName", typeof(string));
            result.Columns.Add("UserLevel", typeof(int));
            foreach (string name in new[] { "EmployeeNumber", "MobilePhoneNumber", "HomePhoneNumber", "Email" })
            {
                result.Columns.Add(name, typeof(string));
            }
        }

        public DataTable DutiesSearchResult { get { return Tables["DutiesSearchResult"]; } }
    }
}
