using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Designer of the SQLQuery activity: the base box; a double click opens FormSQLQuery.
    /// </summary>
    public class SQLQueryDesigner : BaseDesigner
    {
        private SQLQuery parentActivity;

        protected override void Initialize(Activity activity)
        {
            base.Initialize(activity);
            parentActivity = (SQLQuery)activity;
        }

        protected override void ShowForm(int x, int y)
        {
            using (FormSQLQuery form = new FormSQLQuery(parentActivity, this))
            {
                form.selectedQuery = parentActivity.Query;
                form.connectionString = parentActivity.ConnectionString;
                ShowForm(form);
            }
        }
    }
}
