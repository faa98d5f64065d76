namespace ActivityLibrary.Resources
{
    /// <summary>
    /// The SQL that the DAL runs, from Queries.resx.
    /// </summary>
    internal class Queries
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("ActivityLibrary.Resources.Queries", typeof(Queries).Assembly);
                return resourceMan;
            }
        }

        internal static string GetAvailableModules { get { return ResourceManager.GetString("GetAvailableModules"); } }

        internal static string GetClassList { get { return ResourceManager.GetString("GetClassList"); } }

        internal static string GetClassificationListForObject { get { return ResourceManager.GetString("GetClassificationListForObject"); } }

        internal static string GetCodeActivityDataByCodeName { get { return ResourceManager.GetString("GetCodeActivityDataByCodeName"); } }

        internal static string GetCodeName { get { return ResourceManager.GetString("GetCodeName"); } }

        internal static string GetCommandName { get { return ResourceManager.GetString("GetCommandName"); } }

        internal static string GetCommandNumber1 { get { return ResourceManager.GetString("GetCommandNumber1"); } }

        internal static string GetCommandNumber2 { get { return ResourceManager.GetString("GetCommandNumber2"); } }

        internal static string GetCommands1 { get { return ResourceManager.GetString("GetCommands1"); } }

        internal static string GetConditionId { get { return ResourceManager.GetString("GetConditionId"); } }

        internal static string GetConditionName { get { return ResourceManager.GetString("GetConditionName"); } }

        internal static string GetConditions { get { return ResourceManager.GetString("GetConditions"); } }

        internal static string GetDutyNumber1 { get { return ResourceManager.GetString("GetDutyNumber1"); } }

        internal static string GetDutyNumber2 { get { return ResourceManager.GetString("GetDutyNumber2"); } }

        internal static string GetExternalServicesName { get { return ResourceManager.GetString("GetExternalServicesName"); } }

        internal static string GetExternalServicesNames { get { return ResourceManager.GetString("GetExternalServicesNames"); } }

        internal static string GetExternalServicesNumber1 { get { return ResourceManager.GetString("GetExternalServicesNumber1"); } }

        internal static string GetExternalServicesNumber2 { get { return ResourceManager.GetString("GetExternalServicesNumber2"); } }

        internal static string GetGroupName { get { return ResourceManager.GetString("GetGroupName"); } }

        internal static string GetGroupNumber1 { get { return ResourceManager.GetString("GetGroupNumber1"); } }

        internal static string GetGroupNumber2 { get { return ResourceManager.GetString("GetGroupNumber2"); } }

        internal static string GetGroups { get { return ResourceManager.GetString("GetGroups"); } }

        internal static string GetHostId { get { return ResourceManager.GetString("GetHostId"); } }

        internal static string GetHostName { get { return ResourceManager.GetString("GetHostName"); } }

        internal static string GetHosts { get { return ResourceManager.GetString("GetHosts"); } }

        internal static string GetIncidentNumber1 { get { return ResourceManager.GetString("GetIncidentNumber1"); } }

        internal static string GetIncidentNumber2 { get { return ResourceManager.GetString("GetIncidentNumber2"); } }

        internal static string GetIncidentTypedList { get { return ResourceManager.GetString("GetIncidentTypedList"); } }

        internal static string GetNamespaceList { get { return ResourceManager.GetString("GetNamespaceList"); } }

        internal static string GetNumOfGroups { get { return ResourceManager.GetString("GetNumOfGroups"); } }

        internal static string GetNumOfShifts { get { return ResourceManager.GetString("GetNumOfShifts"); } }

        internal static string GetNumOfSkills { get { return ResourceManager.GetString("GetNumOfSkills"); } }

        internal static string GetNumOfSolutions { get { return ResourceManager.GetString("GetNumOfSolutions"); } }

        internal static string GetNumOfTemplates { get { return ResourceManager.GetString("GetNumOfTemplates"); } }

        internal static string GetNumOfUsers { get { return ResourceManager.GetString("GetNumOfUsers"); } }

        internal static string GetProblemName { get { return ResourceManager.GetString("GetProblemName"); } }

        internal static string GetPropertyList { get { return ResourceManager.GetString("GetPropertyList"); } }

        internal static string GetReplyFromLineoutgoing1 { get { return ResourceManager.GetString("GetReplyFromLineoutgoing1"); } }

        internal static string GetReplyFromLineoutgoing2 { get { return ResourceManager.GetString("GetReplyFromLineoutgoing2"); } }

        internal static string GetSelectedClassificationName { get { return ResourceManager.GetString("GetSelectedClassificationName"); } }

        internal static string GetSelectedHostName { get { return ResourceManager.GetString("GetSelectedHostName"); } }

        internal static string GetSeverityList { get { return ResourceManager.GetString("GetSeverityList"); } }

        internal static string GetSeverityName { get { return ResourceManager.GetString("GetSeverityName"); } }

        internal static string GetSeverityNumber1 { get { return ResourceManager.GetString("GetSeverityNumber1"); } }

        internal static string GetSeverityNumber2 { get { return ResourceManager.GetString("GetSeverityNumber2"); } }

        internal static string GetShiftName { get { return ResourceManager.GetString("GetShiftName"); } }

        internal static string GetShifts { get { return ResourceManager.GetString("GetShifts"); } }

        internal static string GetSiteId { get { return ResourceManager.GetString("GetSiteId"); } }

        internal static string GetSiteName { get { return ResourceManager.GetString("GetSiteName"); } }

        internal static string GetSites { get { return ResourceManager.GetString("GetSites"); } }

        internal static string GetSkillName { get { return ResourceManager.GetString("GetSkillName"); } }

        internal static string GetSkillNumber1 { get { return ResourceManager.GetString("GetSkillNumber1"); } }

        internal static string GetSkillNumber2 { get { return ResourceManager.GetString("GetSkillNumber2"); } }

        internal static string GetSkills { get { return ResourceManager.GetString("GetSkills"); } }

        internal static string GetSolutionNumber1 { get { return ResourceManager.GetString("GetSolutionNumber1"); } }

        internal static string GetSolutionNumber2 { get { return ResourceManager.GetString("GetSolutionNumber2"); } }

        internal static string GetSolutions { get { return ResourceManager.GetString("GetSolutions"); } }

        internal static string GetStatusList { get { return ResourceManager.GetString("GetStatusList"); } }

        internal static string GetTemplateName { get { return ResourceManager.GetString("GetTemplateName"); } }

        internal static string GetTemplateNumber1 { get { return ResourceManager.GetString("GetTemplateNumber1"); } }

        internal static string GetTemplateNumber2 { get { return ResourceManager.GetString("GetTemplateNumber2"); } }

        internal static string GetTemplates { get { return ResourceManager.GetString("GetTemplates"); } }

        internal static string GetTimeFrameName { get { return ResourceManager.GetString("GetTimeFrameName"); } }

        internal static string GetTimeFrameNumber { get { return ResourceManager.GetString("GetTimeFrameNumber"); } }

        internal static string GetTimeFrames { get { return ResourceManager.GetString("GetTimeFrames"); } }

        internal static string GetUserId { get { return ResourceManager.GetString("GetUserId"); } }

        internal static string GetUserName { get { return ResourceManager.GetString("GetUserName"); } }

        internal static string GetUsers { get { return ResourceManager.GetString("GetUsers"); } }

        internal static string GetUsersOfGroup { get { return ResourceManager.GetString("GetUsersOfGroup"); } }

        internal static string GetWorkflowID { get { return ResourceManager.GetString("GetWorkflowID"); } }

        internal static string GetWorkflowName { get { return ResourceManager.GetString("GetWorkflowName"); } }

        internal static string GetWorkflowNames { get { return ResourceManager.GetString("GetWorkflowNames"); } }

        internal static string IsCodeActivityExists { get { return ResourceManager.GetString("IsCodeActivityExists"); } }

        internal static string NewLineoutgoingMessage1 { get { return ResourceManager.GetString("NewLineoutgoingMessage1"); } }

        internal static string NewLineoutgoingMessage2 { get { return ResourceManager.GetString("NewLineoutgoingMessage2"); } }

        internal static string NewLineoutgoingMessage3 { get { return ResourceManager.GetString("NewLineoutgoingMessage3"); } }

        internal static string NewLineoutgoingMessage4 { get { return ResourceManager.GetString("NewLineoutgoingMessage4"); } }

        internal static string NewLineoutgoingMessage5 { get { return ResourceManager.GetString("NewLineoutgoingMessage5"); } }

        internal static string NewLineoutgoingMessage6 { get { return ResourceManager.GetString("NewLineoutgoingMessage6"); } }

        internal static string NewLineoutgoingMessage7 { get { return ResourceManager.GetString("NewLineoutgoingMessage7"); } }
    }
}
