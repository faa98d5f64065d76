// Stand-in for System.Workflow.ComponentModel (Windows Workflow Foundation 3): activities as components
// holding their settings, and composites holding child activities. No execution: the engine runs workflows.
using System.Collections.ObjectModel;
using System.ComponentModel;

namespace System.Workflow.ComponentModel
{
    public partial class DependencyObject : Component
    {
    }

    public partial class Activity : DependencyObject
    {
        private string name;

        public Activity()
        {
            Enabled = true;
        }

        public Activity(string name) : this()
        {
            this.name = name;
        }

        public string Name
        {
            get { return name; }
            set { name = value; }
        }

        public string Description { get; set; }

        [DefaultValue(true)]
        public bool Enabled { get; set; }

        [Browsable(false)]
        public CompositeActivity Parent { get; internal set; }

        /// <summary>The name; unique within a workflow, as activity names are.</summary>
        [Browsable(false)]
        public string QualifiedName
        {
            get { return name; }
        }

        public override string ToString()
        {
            return name + " [" + GetType().FullName + "]";
        }
    }

    public partial class CompositeActivity : Activity
    {
        public CompositeActivity()
        {
            Activities = new ActivityCollection(this);
        }

        public CompositeActivity(string name) : this()
        {
            Name = name;
        }

        [Browsable(false)]
        public ActivityCollection Activities { get; private set; }
    }

    /// <summary>The children of a composite activity; adding one makes the composite its parent.</summary>
    public partial class ActivityCollection : Collection<Activity>
    {
        private readonly CompositeActivity owner;

        public ActivityCollection(CompositeActivity owner)
        {
            this.owner = owner;
        }

        protected override void InsertItem(int index, Activity item)
        {
            item.Parent = owner;
            base.InsertItem(index, item);
        }

        protected override void RemoveItem(int index)
        {
            this[index].Parent = null;
            base.RemoveItem(index);
        }
    }
}

namespace System.Workflow.ComponentModel.Compiler
{
    /// <summary>A validation message about an activity.</summary>
    public partial class ValidationError
    {
        public ValidationError(string errorText, int errorNumber)
        {
            ErrorText = errorText;
            ErrorNumber = errorNumber;
        }

        public string ErrorText { get; private set; }

        public int ErrorNumber { get; private set; }
    }
}
