/*
 * Designer with no members of its own. It paints and behaves exactly as BaseDesigner does.
 */
using System.ComponentModel.Design;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Workflow.ComponentModel.Design;

using System.Xml.Serialization;
using System.Workflow.ComponentModel;

using ActivityLibrary.Forms;

namespace ActivityLibrary
{
    class TerminateWorkflowDesigner : BaseDesigner
    {

    }
}
