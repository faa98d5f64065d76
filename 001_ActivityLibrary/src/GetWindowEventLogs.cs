/*
 * Workflow activity that holds the settings for reading Windows event logs from a host: event
 * type, credentials, maximum entry age and several filter strings. The constructor sets the
 * default name and description, the type name, a 60-second timeout and a one-day maximum age. All
 * settings are hidden from the property grid and are edited through GetWindowEventLogsDesigner.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Drawing.Design;

using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.ComponentModel.Design;


namespace ActivityLibrary
{
    [Designer(typeof(GetWindowEventLogsDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(GetWindowEventLogs), "Resources.executor.png")]
    public class GetWindowEventLogs : BaseActivityWithHostAndTimeout
    {
        #region Activity overrides

        private void InitializeComponent()
        {
            this.Name = "GetWindowEventLogs";
            this.Description = "Get the logs of the windows according to the event type.";
        }

        #endregion

        public GetWindowEventLogs()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
            // TimeInSeconds is inherited from BaseActivityWithHostAndTimeout; the default here is
            // 60 seconds.
            this.TimeInSeconds = 60.0;
            // Defaults to one day unless the designer changes it.
            this.MaxAge = TimeSpan.FromDays(1);
        }
        /// <summary>
        /// Browsable(false) keeps each of these settings out of the property grid, so they are
        /// changed only through the designer.
        /// </summary>
        [Browsable(false)]
        public string EventType { get; set; }
        [Browsable(false)]
        public string Password { get; set; }
        [Browsable(false)]
        public string UserName { get; set; }
        [Browsable(false)]
        public TimeSpan MaxAge { get; set; }
        [Browsable(false)]
        public string FilterSource { get; set; }
        [Browsable(false)]
        public string FilterType { get; set; }
        [Browsable(false)]
        public string FilterDescription { get; set; }
        [Browsable(false)]
        public string FilterComputer { get; set; }
        [Browsable(false)]
        public string FilterUser { get; set; }
        [Browsable(false)]
        public string FilterEventCode { get; set; }
        [Browsable(false)]
        public string FilterCategory { get; set; }
    }
}
