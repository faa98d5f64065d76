/*
 * Abstract designer base that adds nothing of its own. Its layout-size override and its
 * RoundedRect both pass straight through to BaseDesigner, so subclasses get exactly the base
 * sizing and the base rounded frame path.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Windows.Forms;
using System.CodeDom.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.ComponentModel.Compiler;
using System.ComponentModel.Design;
using System.Drawing.Design;
using Microsoft.Win32;

using ActivityLibrary.Forms;

namespace ActivityLibrary
{
    abstract class CodeDesigner : BaseDesigner
    {

        protected override System.Drawing.Size OnLayoutSize(ActivityDesignerLayoutEventArgs e)
        {
            return base.OnLayoutSize(e);
        }


        protected GraphicsPath RoundedRect(System.Drawing.Rectangle frame)
        {
            return base.RoundedRect(frame);
        }

    }
}
