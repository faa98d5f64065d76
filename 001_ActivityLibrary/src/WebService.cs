/*
 * Declares a workflow activity that names a web service by id and holds the parameter values as
 * one string, with a 60-second default timeout.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Forms;
using ActivityLibraryCommonUiInfrastructure.EventArguments;

namespace ActivityLibrary
{
    /// <summary>
    /// WebService activity designer properties
    /// </summary>
    [ToolboxBitmap(typeof(WebService), "Resources.plus.png")]
    [Designer(typeof(WebServiceDesinger), typeof(IDesigner))]
    public class WebService : BaseActivityWithTimeout
    {
        /// <summary>
        /// WebService initialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "WebService";
            this.Description = "Invoke a pre-defined web service method";
        }

        /// <summary>
        /// Ctor
        /// </summary>
        public WebService()
        {
            InitializeComponent();

            TypeName = GetType().Name;

            TimeInSeconds = 60;

            // Starts at -1 rather than 0 until an id is assigned; ParamsValues stays null until
            // set.
            WebServiceId = -1;
        }

        /// <summary>
        /// Web service id
        /// </summary>
        public int WebServiceId { get; set; }

        /// <summary>
        /// Params values
        /// </summary>
        public string ParamsValues { get; set; }
    }
}
