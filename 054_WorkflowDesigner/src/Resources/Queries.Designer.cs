namespace WorkflowDesigner
{
    /// <summary>
    /// The SQL that the designer's DAL runs, from Queries.resx.
    /// </summary>
    internal class Queries
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("WorkflowDesigner.Queries", typeof(Queries).Assembly);
                return resourceMan;
            }
        }

        internal static string UpdateWorkflowPIdAndRunState1 { get { return ResourceManager.GetString("UpdateWorkflowPIdAndRunState1"); } }

        internal static string UpdateWorkflowPIdAndRunState2 { get { return ResourceManager.GetString("UpdateWorkflowPIdAndRunState2"); } }

        internal static string GetIdFromPID { get { return ResourceManager.GetString("GetIdFromPID"); } }

        internal static string GetXomlForCurrentWorkflow { get { return ResourceManager.GetString("GetXomlForCurrentWorkflow"); } }

        internal static string GetXomlByName1 { get { return ResourceManager.GetString("GetXomlByName1"); } }

        internal static string GetXomlByName2 { get { return ResourceManager.GetString("GetXomlByName2"); } }

        internal static string GetXomlByID { get { return ResourceManager.GetString("GetXomlByID"); } }

        internal static string GetUserFullName { get { return ResourceManager.GetString("GetUserFullName"); } }

        internal static string GetWorkflowDetailsById { get { return ResourceManager.GetString("GetWorkflowDetailsById"); } }

        internal static string GetWorkflowByNameAndType { get { return ResourceManager.GetString("GetWorkflowByNameAndType"); } }

        internal static string GetInsertedWorkflowId { get { return ResourceManager.GetString("GetInsertedWorkflowId"); } }

        internal static string DeleteCodeActivity { get { return ResourceManager.GetString("DeleteCodeActivity"); } }

        internal static string SaveNewWorkflow { get { return ResourceManager.GetString("SaveNewWorkflow"); } }

        internal static string SaveExistingWorkflow { get { return ResourceManager.GetString("SaveExistingWorkflow"); } }
    }
}
