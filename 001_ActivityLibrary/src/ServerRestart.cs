/*
 * Declares a ServerAction-derived workflow activity with its own toolbox icon that shares the
 * ServerActionDesigner. The constructor only sets its display name, description and runtime type
 * name, and the class adds no settings of its own.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using ActivityLibraryCommonUiInfrastructure.EventArguments;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Forms;

namespace ActivityLibrary
{
    /// <summary>
    /// Restart server activity designer properties
    /// </summary>
    [ToolboxBitmap(typeof(ServerRestart), "Resources.restartServer.png")]
    [Designer(typeof(ServerActionDesigner), typeof(IDesigner))]
    public class ServerRestart : ServerAction
    {
        /// <summary>
        /// ServerRestart Ctor
        /// </summary>
        public ServerRestart()
        {
            InitializeComponent();
            // Runs after the ServerAction constructor, replacing any type name set there.
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// ServerRestart intialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
			this.Name = "ServerRestart";
			this.Description = "Restart the selected server";
        }
    }
}
