namespace WorkflowDesigner
{
    /// <summary>
    /// The kind of workflow designed; its number is the Plans.WorkflowType column. Workflows run by rules
    /// and schedules are standard ones (0), and the console's Standard/Snippet/Template convert by number.
    /// General workflows have every activity's input checked before saving.
    /// </summary>
    public enum WorkflowType
    {
        General = 0,
        WorkFlow = 0,
        NormalFunctionPlan = 0,
        Standard = 0,
        Snippet = 1,
        Template = 2
    }

    /// <summary>Whether the validation panel slides open or closed.</summary>
    public enum PanelDirection
    {
        Show,
        Hide
    }
}
