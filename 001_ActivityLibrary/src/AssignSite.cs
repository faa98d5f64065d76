/*
 * An incident activity that carries the site to assign, by id and name, and starts out marked not
 * valid until it is configured.
 */
using ActivityLibrary.Common;
using ActivityLibrary.PersistorInterfaces;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;

namespace ActivityLibrary
{
    [Designer(typeof(AssignSiteTheme), typeof(IDesigner))]
    [ToolboxBitmap(typeof(AssignSite), "Resources.changeSeverity.png")]
    public class  AssignSite: Incident, ISitePersistor
    {
        public AssignSite()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
            // Starts invalid, with SiteId at -1, so a new instance holds no site.
            IsValid = false;
            SiteId = -1;
        }

        private void InitializeComponent()
        {
            this.Description = "Assign a site to an incident.";
            this.Name = "AssignSite";
        }

        public int SiteId { get; set; }

        public string SiteName { get; set; }
    }
}
