namespace WorkflowVerifier.Resources
{
    /// <summary>
    /// The SQL that the verifiers run, from Queries.resx.
    /// </summary>
    internal class Queries
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("WorkflowVerifier.Resources.Queries", typeof(Queries).Assembly);
                return resourceMan;
            }
        }

        internal static string GetXomls { get { return ResourceManager.GetString("GetXomls"); } }

        internal static string GetUserNumber { get { return ResourceManager.GetString("GetUserNumber"); } }

        internal static string GetGroupNumber { get { return ResourceManager.GetString("GetGroupNumber"); } }

        internal static string GetShiftNumber { get { return ResourceManager.GetString("GetShiftNumber"); } }

        internal static string GetSolutionNumber { get { return ResourceManager.GetString("GetSolutionNumber"); } }

        internal static string GetTimeFrameNumber { get { return ResourceManager.GetString("GetTimeFrameNumber"); } }

        internal static string GetTemplateNumber { get { return ResourceManager.GetString("GetTemplateNumber"); } }

        internal static string GetConditionNumber { get { return ResourceManager.GetString("GetConditionNumber"); } }

        internal static string GetCommandNumber { get { return ResourceManager.GetString("GetCommandNumber"); } }

        internal static string GetWorkflowNumber { get { return ResourceManager.GetString("GetWorkflowNumber"); } }

        internal static string GetExternalServiceNumber { get { return ResourceManager.GetString("GetExternalServiceNumber"); } }
    }
}
