/*
 * Declares a readable and writable selected call session name property.
 */
using System.Workflow.ComponentModel;

namespace ActivityLibrary.Interfaces
{
    public interface IMakeCallDependentActivity
    {
        string SelectedCallSessionName { get; set; }
    }
}
