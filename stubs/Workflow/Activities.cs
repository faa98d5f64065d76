// Stand-in for System.Workflow.Activities (Windows Workflow Foundation 3): the standard composite
// activities a workflow is built of, as containers only (the engine runs them).
using System.Workflow.ComponentModel;

namespace System.Workflow.Activities
{
    public partial class SequenceActivity : CompositeActivity
    {
    }

    public partial class SequentialWorkflowActivity : SequenceActivity
    {
    }

    public partial class ParallelActivity : CompositeActivity
    {
    }

    public partial class IfElseActivity : CompositeActivity
    {
    }

    public partial class IfElseBranchActivity : SequenceActivity
    {
    }

    public partial class WhileActivity : CompositeActivity
    {
    }
}

namespace System.Workflow.Runtime
{
    /// <summary>The events of a running workflow, as the engine reports them.</summary>
    public partial class WorkflowEventArgs : EventArgs
    {
    }
}
