/*
 * Defines an assignment activity that assigns a user, built on AssignmentAction.
 */
using System.ComponentModel.Design;
using System.Drawing;
using System.ComponentModel;

namespace ActivityLibrary
{
    [Designer(typeof(UserAssignmentDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(UserAssignment), "Resources.executor.png")]
    public class UserAssignment : AssignmentAction
    {
        public UserAssignment()
        {
            InitializeComponent();
            // Must follow InitializeComponent, which resets TypeName to null and IsValid to false.
            TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Add assignment of a user";
            this.IsValid = false;
            this.Name = "UserAssignment";
            this.TypeName = null;
            this.UserId = 0;
        }
    }
}
