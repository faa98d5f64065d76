/*
 * A workflow activity that names another activity to jump to; it holds only the target name and
 * its designer wiring.
 */
using System.Windows.Forms;
using ActivityLibrary.Common;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Drawing;

namespace ActivityLibrary
{
    [Designer(typeof(GoToDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(GoTo), "Resources.executor.png")]
    public class GoTo : BaseActivity
    {
        private void InitializeComponent()
        {
            this.Name = "GoTo";
            Description = "Goto the specified activity name.";
        }

        public GoTo()
        {
            InitializeComponent();

            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// Hidden from the property grid; it stays null until assigned.
        /// </summary>
        [Browsable(false)]
        public string ActivityName { get; set; }
    }
}
