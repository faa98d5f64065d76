/*
 * Hosts a workflow designer control in a form that loads a workflow's XOML text, lets the user
 * edit, zoom, print and verify it, and stores it through a DAL under the name and description
 * typed in the toolbar. Each constructor pushes its connection string into the static DAL classes
 * and keeps any starting XOML in _flowAsXML, which DesignerShell_Load opens on the surface before
 * it fills the shared GlobalDataSingleton with the stored workflow's details. Saving and the
 * Verify button both copy fresh XOML from the designer into _flowAsXML and run
 * VerifyWorkflowStructure. That method returns messages whose first character is a severity code,
 * and any '2' (error) marks the workflow invalid. DoSaving picks the insert or update path from
 * _isUpdate, refuses empty workflows, asks before storing an invalid one, then writes code-list
 * activities against the workflow id. Closing asks for confirmation unless a successful
 * save-and-close set _exitAfterSave.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using ActivityLibrary;
using ActivityLibrary.Interfaces;
using System.Workflow.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Collections.Specialized;

namespace WorkflowDesigner
{
    /// <summary>
    /// Some state lives in static members: _connectionString, _changes and the DAL connection
    /// strings. Every shell instance shares them, so the most recently constructed shell decides
    /// which connection all open shells and the DAL classes use.
    /// </summary>
    public class DesignerShell : Form
    {
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// This first toolbar is created hidden (Visible is false), so its Open, Save, Compile,
        /// Run, Zoom and Remove buttons do not show. Their handlers still call straight into the
        /// designer control.
        /// </summary>
        private System.Windows.Forms.ToolStrip toolStrip;
        /// <summary>
        /// Fills the form; its top padding of 53 leaves room for the 27-pixel action bar and the
        /// 25-pixel name bar stacked above the design surface.
        /// </summary>
        private WorkflowDesignerControl.WorkflowDesignerControl workflowDesignerControl;
        private System.Windows.Forms.ToolStripDropDownButton zoomDropDown;
        /// <summary>
        /// Each zoom item stores its percentage as a string Tag ("25", "50", "100" or "200"), which
        /// zoomDropDownMenuItem_Click parses into the value passed to ProcessZoom.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem mni25PrecentZoom;
        private System.Windows.Forms.ToolStripMenuItem mni50PrecentZoom;
        private System.Windows.Forms.ToolStripMenuItem mni100PrecentZoom;
        private System.Windows.Forms.ToolStripMenuItem mni200PrecentZoom;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton btnDelete;
        private System.Windows.Forms.ToolStripButton btnOpen;
        private System.Windows.Forms.ToolStripButton btnSave;
        private System.Windows.Forms.ToolStripButton btnCompile;
        private System.Windows.Forms.ToolStripButton btnRun;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        /// <summary>
        /// Labelled "Save and close"; its handler calls DoSaving(true) and closes the form only
        /// when that returns true.
        /// </summary>
        private System.Windows.Forms.ToolStripButton buttonSave;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStrip tsWorkflowActions;
        /// <summary>
        /// Same action as the hidden btnDelete: both call DeleteSelected on the designer control.
        /// </summary>
        private System.Windows.Forms.ToolStripButton buttonRemoveActivity;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
        private System.Windows.Forms.ToolStripDropDownButton dropDownButtonZoom;
        /// <summary>
        /// The visible bar's zoom items reuse the same Tag scheme and the same handler as the
        /// hidden bar's items.
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem zoon25;
        private System.Windows.Forms.ToolStripMenuItem zoon50;
        private System.Windows.Forms.ToolStripMenuItem zoom100;
        private System.Windows.Forms.ToolStripMenuItem zoom200;
        /// <summary>
        /// Clears _exitAfterSave before closing, so the closing handler always asks before the
        /// edits are dropped.
        /// </summary>
        private System.Windows.Forms.ToolStripButton buttonDiscard;
        private System.Windows.Forms.ToolStrip tsNameDescription;
        private System.Windows.Forms.ToolStripLabel lblName;
        /// <summary>
        /// Its text is the name written by every save and looked up to detect duplicates; when it
        /// is empty, DoSaving stops before any database access.
        /// </summary>
        private System.Windows.Forms.ToolStripTextBox tbName;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator6;
        private System.Windows.Forms.ToolStripLabel lblDescription;
        private System.Windows.Forms.ToolStripTextBox tbDescription;
        private System.Windows.Forms.ToolStripDropDownButton buttonListPrint;
        private System.Windows.Forms.ToolStripMenuItem buttonPrint;
        /// <summary>
        /// Its Checked state follows the view's PrintPreviewMode, and its text switches between
        /// "Print Preview" and "Resume designer...".
        /// </summary>
        private System.Windows.Forms.ToolStripMenuItem buttonPrintPreview;
        private System.Windows.Forms.ToolStripMenuItem buttonPageSetup;
        /// <summary>
        /// Labelled "Save"; it keeps the form open and, on success, switches later saves to the
        /// update path.
        /// </summary>
        private System.Windows.Forms.ToolStripButton buttonJustSave;
        /// <summary>
        /// Checked while the validation panel is open; buttonVerify_Click toggles it together with
        /// the panel.
        /// </summary>
        private System.Windows.Forms.ToolStripButton buttonVerify;
        /// <summary>
        /// Starts hidden at (220, 24) with height 0. ShowHideValidationPanel slides it open and
        /// shut, and every caller reads its Visible flag to tell whether it is open.
        /// </summary>
        private System.Windows.Forms.Panel panelWorkflowValidation;
        /// <summary>
        /// Added to the panel before anything else, so it is Controls[0]. ShowWorkflowVerification
        /// relies on that index to keep this label while it removes the old message rows.
        /// </summary>
        private System.Windows.Forms.Label lblWorkflowSummary;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator5;
        private System.Windows.Forms.ToolStripButton buttonDetails;
        private System.Windows.Forms.ToolStripButton buttonHelp;

        /// <summary>
        /// Static, so all shell instances share it. Each constructor overwrites it, and
        /// DesignerShell_Load, DoSaving and SaveCompiledAssemblies open their DAL with it.
        /// </summary>
        private static string _connectionString;
        /// <summary>
        /// Workflow type used for every name lookup and passed to SaveNewWorkflow.
        /// VerifyWorkflowStructure adds the input-data check only for WorkflowType.General. The
        /// constructor that takes an int type leaves this field at its default value.
        /// </summary>
        private WorkflowType _wfType;
        /// <summary>
        /// True when editing a stored workflow, in which case DoSaving updates the record found
        /// under _flowName; false makes it insert a new record. A successful plain save sets it to
        /// true.
        /// </summary>
        private bool _isUpdate;
        /// <summary>
        /// Set to true only by a successful save-and-close. While it is false,
        /// DesignerShell_FormClosing asks before letting the form close.
        /// </summary>
        private bool _exitAfterSave;
        /// <summary>
        /// Holds the starting XOML until Load opens it, and afterwards the latest XOML read from
        /// the designer by a save or a verify. VerifyWorkflowStructure parses this field, not the
        /// designer, so it must be refreshed before verification.
        /// </summary>
        private string _flowAsXML;
        /// <summary>
        /// Static flag exposed through Changes. Every constructor and every successful save set it
        /// to true, and nothing in this class sets it to false.
        /// </summary>
        private static bool _changes;
        /// <summary>
        /// Name under which the stored record is looked up. The loading constructors set it, and
        /// each successful save replaces it with tbName's text, so after a rename the next save
        /// finds the record by its new name.
        /// </summary>
        private string _flowName;
        private string _flowDescription;
        /// <summary>
        /// Stays -1 unless the template constructors set it; only SaveNewWorkflow receives it.
        /// </summary>
        private int _categoryId = -1;


        /// <summary>
        /// Sets the dashboard .NET path
        /// </summary>
        public static string DashboardPath
        {
            set {
                // Write-only: the path goes to a static member of WorkflowDesignerControl, so it
                // applies to that class as a whole rather than to this form's instance.
                WorkflowDesignerControl.WorkflowDesignerControl.DashboardPath = value;
            }
        }

        /// <summary>
        /// Dispose designer controls
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // Managed components are released only on an explicit dispose; the base call then
            // disposes the form and its child controls.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Inititilize all designer controls
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DesignerShell));
            this.toolStrip = new System.Windows.Forms.ToolStrip();
            this.btnOpen = new System.Windows.Forms.ToolStripButton();
            this.btnSave = new System.Windows.Forms.ToolStripButton();
            this.btnCompile = new System.Windows.Forms.ToolStripButton();
            this.btnRun = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.zoomDropDown = new System.Windows.Forms.ToolStripDropDownButton();
            this.mni25PrecentZoom = new System.Windows.Forms.ToolStripMenuItem();
            this.mni50PrecentZoom = new System.Windows.Forms.ToolStripMenuItem();
            this.mni100PrecentZoom = new System.Windows.Forms.ToolStripMenuItem();
            this.mni200PrecentZoom = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.btnDelete = new System.Windows.Forms.ToolStripButton();
            this.tsWorkflowActions = new System.Windows.Forms.ToolStrip();
            this.buttonJustSave = new System.Windows.Forms.ToolStripButton();
            this.buttonSave = new System.Windows.Forms.ToolStripButton();
            this.buttonDiscard = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.dropDownButtonZoom = new System.Windows.Forms.ToolStripDropDownButton();
            this.zoon25 = new System.Windows.Forms.ToolStripMenuItem();
            this.zoon50 = new System.Windows.Forms.ToolStripMenuItem();
            this.zoom100 = new System.Windows.Forms.ToolStripMenuItem();
            this.zoom200 = new System.Windows.Forms.ToolStripMenuItem();
            this.buttonRemoveActivity = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.buttonListPrint = new System.Windows.Forms.ToolStripDropDownButton();
            this.buttonPrint = new System.Windows.Forms.ToolStripMenuItem();
            this.buttonPrintPreview = new System.Windows.Forms.ToolStripMenuItem();
            this.buttonPageSetup = new System.Windows.Forms.ToolStripMenuItem();
            this.buttonVerify = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
            this.buttonDetails = new System.Windows.Forms.ToolStripButton();
            this.buttonHelp = new System.Windows.Forms.ToolStripButton();
            this.tsNameDescription = new System.Windows.Forms.ToolStrip();
            this.lblName = new System.Windows.Forms.ToolStripLabel();
            this.tbName = new System.Windows.Forms.ToolStripTextBox();
            this.toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
            this.lblDescription = new System.Windows.Forms.ToolStripLabel();
            this.tbDescription = new System.Windows.Forms.ToolStripTextBox();
            this.panelWorkflowValidation = new System.Windows.Forms.Panel();
            this.lblWorkflowSummary = new System.Windows.Forms.Label();
            this.workflowDesignerControl = new WorkflowDesignerControl.WorkflowDesignerControl();
            this.toolStrip.SuspendLayout();
            this.tsWorkflowActions.SuspendLayout();
            this.tsNameDescription.SuspendLayout();
            this.panelWorkflowValidation.SuspendLayout();
            this.SuspendLayout();
            // 
            // toolStrip
            // 
            this.toolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.toolStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.btnOpen,
            this.btnSave,
            this.btnCompile,
            this.btnRun,
            this.toolStripSeparator1,
            this.zoomDropDown,
            this.toolStripSeparator2,
            this.btnDelete});
            this.toolStrip.Location = new System.Drawing.Point(0, 0);
            this.toolStrip.Name = "toolStrip";
            this.toolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.toolStrip.Size = new System.Drawing.Size(704, 25);
            this.toolStrip.TabIndex = 0;
            this.toolStrip.Text = "toolStrip1";
            this.toolStrip.Visible = false;
            // 
            // btnOpen
            // 
            this.btnOpen.Image = ((System.Drawing.Image)(resources.GetObject("btnOpen.Image")));
            this.btnOpen.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.btnOpen.Name = "btnOpen";
            this.btnOpen.Size = new System.Drawing.Size(53, 22);
            this.btnOpen.Text = "Open";
            this.btnOpen.Click += new System.EventHandler(this.btnOpen_Click);
            // 
            // btnSave
            // 
            this.btnSave.Image = ((System.Drawing.Image)(resources.GetObject("btnSave.Image")));
            this.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(51, 22);
            this.btnSave.Text = "Save";
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // btnCompile
            // 
            this.btnCompile.Image = ((System.Drawing.Image)(resources.GetObject("btnCompile.Image")));
            this.btnCompile.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.btnCompile.Name = "btnCompile";
            this.btnCompile.Size = new System.Drawing.Size(64, 22);
            this.btnCompile.Text = "Compile";
            this.btnCompile.Click += new System.EventHandler(this.btnCompile_Click);
            // 
            // btnRun
            // 
            this.btnRun.Image = ((System.Drawing.Image)(resources.GetObject("btnRun.Image")));
            this.btnRun.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.btnRun.Name = "btnRun";
            this.btnRun.Size = new System.Drawing.Size(46, 22);
            this.btnRun.Text = "Run";
            this.btnRun.Click += new System.EventHandler(this.btnRun_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // zoomDropDown
            // 
            this.zoomDropDown.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mni25PrecentZoom,
            this.mni50PrecentZoom,
            this.mni100PrecentZoom,
            this.mni200PrecentZoom});
            this.zoomDropDown.Image = ((System.Drawing.Image)(resources.GetObject("zoomDropDown.Image")));
            this.zoomDropDown.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.zoomDropDown.Name = "zoomDropDown";
            this.zoomDropDown.Size = new System.Drawing.Size(62, 22);
            this.zoomDropDown.Text = "Zoom";
            // 
            // mni25PrecentZoom
            // 
            this.mni25PrecentZoom.Name = "mni25PrecentZoom";
            this.mni25PrecentZoom.Size = new System.Drawing.Size(103, 22);
            this.mni25PrecentZoom.Tag = "25";
            this.mni25PrecentZoom.Text = "25%";
            this.mni25PrecentZoom.Click += new System.EventHandler(this.zoomDropDownMenuItem_Click);
            // 
            // mni50PrecentZoom
            // 
            this.mni50PrecentZoom.Name = "mni50PrecentZoom";
            this.mni50PrecentZoom.Size = new System.Drawing.Size(103, 22);
            this.mni50PrecentZoom.Tag = "50";
            this.mni50PrecentZoom.Text = "50%";
            this.mni50PrecentZoom.Click += new System.EventHandler(this.zoomDropDownMenuItem_Click);
            // 
            // mni100PrecentZoom
            // 
            this.mni100PrecentZoom.Name = "mni100PrecentZoom";
            this.mni100PrecentZoom.Size = new System.Drawing.Size(103, 22);
            this.mni100PrecentZoom.Tag = "100";
            this.mni100PrecentZoom.Text = "100%";
            this.mni100PrecentZoom.Click += new System.EventHandler(this.zoomDropDownMenuItem_Click);
            // 
            // mni200PrecentZoom
            // 
            this.mni200PrecentZoom.Name = "mni200PrecentZoom";
            this.mni200PrecentZoom.Size = new System.Drawing.Size(103, 22);
            this.mni200PrecentZoom.Tag = "200";
            this.mni200PrecentZoom.Text = "200%";
            this.mni200PrecentZoom.Click += new System.EventHandler(this.zoomDropDownMenuItem_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(6, 25);
            // 
            // btnDelete
            // 
            this.btnDelete.Image = ((System.Drawing.Image)(resources.GetObject("btnDelete.Image")));
            this.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(104, 22);
            this.btnDelete.Text = "Remove activity";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // tsWorkflowActions
            // 
            this.tsWorkflowActions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.tsWorkflowActions.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.buttonJustSave,
            this.buttonSave,
            this.buttonDiscard,
            this.toolStripSeparator3,
            this.dropDownButtonZoom,
            this.buttonRemoveActivity,
            this.toolStripSeparator4,
            this.buttonListPrint,
            this.buttonVerify,
            this.toolStripSeparator5,
            this.buttonDetails,
            this.buttonHelp});
            this.tsWorkflowActions.Location = new System.Drawing.Point(0, 0);
            this.tsWorkflowActions.Name = "tsWorkflowActions";
            this.tsWorkflowActions.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional;
            this.tsWorkflowActions.Size = new System.Drawing.Size(689, 27);
            this.tsWorkflowActions.TabIndex = 0;
            this.tsWorkflowActions.Text = "toolStrip1";
            // 
            // buttonJustSave
            // 
            this.buttonJustSave.Image = ((System.Drawing.Image)(resources.GetObject("buttonJustSave.Image")));
            this.buttonJustSave.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.buttonJustSave.Name = "buttonJustSave";
            this.buttonJustSave.Size = new System.Drawing.Size(51, 24);
            this.buttonJustSave.Text = "Save";
            this.buttonJustSave.Click += new System.EventHandler(this.buttonJustSave_Click);
            // 
            // buttonSave
            // 
            this.buttonSave.Image = ((System.Drawing.Image)(resources.GetObject("buttonSave.Image")));
            this.buttonSave.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.buttonSave.Name = "buttonSave";
            this.buttonSave.Size = new System.Drawing.Size(99, 24);
            this.buttonSave.Text = "&Save and close";
            this.buttonSave.Click += new System.EventHandler(this.buttonSave_Click);
            // 
            // buttonDiscard
            // 
            this.buttonDiscard.Image = ((System.Drawing.Image)(resources.GetObject("buttonDiscard.Image")));
            this.buttonDiscard.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.buttonDiscard.Name = "buttonDiscard";
            this.buttonDiscard.Size = new System.Drawing.Size(110, 24);
            this.buttonDiscard.Text = "Discard and &close";
            this.buttonDiscard.Click += new System.EventHandler(this.buttonDiscard_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 27);
            // 
            // dropDownButtonZoom
            // 
            this.dropDownButtonZoom.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.zoon25,
            this.zoon50,
            this.zoom100,
            this.zoom200});
            this.dropDownButtonZoom.Image = ((System.Drawing.Image)(resources.GetObject("dropDownButtonZoom.Image")));
            this.dropDownButtonZoom.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.dropDownButtonZoom.Name = "dropDownButtonZoom";
            this.dropDownButtonZoom.Size = new System.Drawing.Size(62, 24);
            this.dropDownButtonZoom.Text = "&Zoom";
            // 
            // zoon25
            // 
            this.zoon25.Name = "zoon25";
            this.zoon25.Size = new System.Drawing.Size(103, 22);
            this.zoon25.Tag = "25";
            this.zoon25.Text = "25%";
            this.zoon25.Click += new System.EventHandler(this.zoomDropDownMenuItem_Click);
            // 
            // zoon50
            // 
            this.zoon50.Name = "zoon50";
            this.zoon50.Size = new System.Drawing.Size(103, 22);
            this.zoon50.Tag = "50";
            this.zoon50.Text = "50%";
            this.zoon50.Click += new System.EventHandler(this.zoomDropDownMenuItem_Click);
            // 
            // zoom100
            // 
            this.zoom100.Name = "zoom100";
            this.zoom100.Size = new System.Drawing.Size(103, 22);
            this.zoom100.Tag = "100";
            this.zoom100.Text = "100%";
            this.zoom100.Click += new System.EventHandler(this.zoomDropDownMenuItem_Click);
            // 
            // zoom200
            // 
            this.zoom200.Name = "zoom200";
            this.zoom200.Size = new System.Drawing.Size(103, 22);
            this.zoom200.Tag = "200";
            this.zoom200.Text = "200%";
            this.zoom200.Click += new System.EventHandler(this.zoomDropDownMenuItem_Click);
            // 
            // buttonRemoveActivity
            // 
            this.buttonRemoveActivity.Image = ((System.Drawing.Image)(resources.GetObject("buttonRemoveActivity.Image")));
            this.buttonRemoveActivity.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.buttonRemoveActivity.Name = "buttonRemoveActivity";
            this.buttonRemoveActivity.Size = new System.Drawing.Size(104, 24);
            this.buttonRemoveActivity.Text = "&Remove activity";
            this.buttonRemoveActivity.Click += new System.EventHandler(this.buttonRemoveActivity_Click);
            // 
            // toolStripSeparator4
            // 
            this.toolStripSeparator4.Name = "toolStripSeparator4";
            this.toolStripSeparator4.Size = new System.Drawing.Size(6, 27);
            // 
            // buttonListPrint
            // 
            this.buttonListPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.buttonListPrint.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.buttonPrint,
            this.buttonPrintPreview,
            this.buttonPageSetup});
            this.buttonListPrint.Image = ((System.Drawing.Image)(resources.GetObject("buttonListPrint.Image")));
            this.buttonListPrint.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.buttonListPrint.Name = "buttonListPrint";
            this.buttonListPrint.Size = new System.Drawing.Size(70, 24);
            this.buttonListPrint.Text = "Print...";
            // 
            // buttonPrint
            // 
            this.buttonPrint.Image = ((System.Drawing.Image)(resources.GetObject("buttonPrint.Image")));
            this.buttonPrint.Name = "buttonPrint";
            this.buttonPrint.Size = new System.Drawing.Size(137, 22);
            this.buttonPrint.Text = "Print";
            this.buttonPrint.Click += new System.EventHandler(this.buttonPrint_Click);
            // 
            // buttonPrintPreview
            // 
            this.buttonPrintPreview.Image = ((System.Drawing.Image)(resources.GetObject("buttonPrintPreview.Image")));
            this.buttonPrintPreview.Name = "buttonPrintPreview";
            this.buttonPrintPreview.Size = new System.Drawing.Size(137, 22);
            this.buttonPrintPreview.Text = "Print Preview";
            this.buttonPrintPreview.Click += new System.EventHandler(this.buttonPrintPreview_Click);
            // 
            // buttonPageSetup
            // 
            this.buttonPageSetup.Image = ((System.Drawing.Image)(resources.GetObject("buttonPageSetup.Image")));
            this.buttonPageSetup.Name = "buttonPageSetup";
            this.buttonPageSetup.Size = new System.Drawing.Size(137, 22);
            this.buttonPageSetup.Text = "Page Setup";
            this.buttonPageSetup.Click += new System.EventHandler(this.buttonPageSetup_Click);
            // 
            // buttonVerify
            // 
            this.buttonVerify.Image = ((System.Drawing.Image)(resources.GetObject("buttonVerify.Image")));
            this.buttonVerify.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.buttonVerify.Name = "buttonVerify";
            this.buttonVerify.Size = new System.Drawing.Size(101, 24);
            this.buttonVerify.Text = "Verify workflow";
            this.buttonVerify.Click += new System.EventHandler(this.buttonVerify_Click);
            // 
            // toolStripSeparator5
            // 
            this.toolStripSeparator5.Name = "toolStripSeparator5";
            this.toolStripSeparator5.Size = new System.Drawing.Size(6, 27);
            // 
            // buttonDetails
            // 
            this.buttonDetails.Image = ((System.Drawing.Image)(resources.GetObject("buttonDetails.Image")));
            this.buttonDetails.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.buttonDetails.Name = "buttonDetails";
            this.buttonDetails.Size = new System.Drawing.Size(59, 20);
            this.buttonDetails.Text = "Details";
            this.buttonDetails.Click += new System.EventHandler(this.buttonDetails_Click);
            // 
            // buttonHelp
            // 
            this.buttonHelp.AutoSize = false;
            this.buttonHelp.Image = ((System.Drawing.Image)(resources.GetObject("buttonHelp.Image")));
            this.buttonHelp.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.buttonHelp.Name = "buttonHelp";
            this.buttonHelp.Size = new System.Drawing.Size(52, 24);
            this.buttonHelp.Text = "Help";
            this.buttonHelp.Click += new System.EventHandler(this.buttonHelp_Click);
            // 
            // tsNameDescription
            // 
            this.tsNameDescription.BackColor = System.Drawing.SystemColors.MenuBar;
            this.tsNameDescription.GripMargin = new System.Windows.Forms.Padding(0);
            this.tsNameDescription.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.tsNameDescription.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.lblName,
            this.tbName,
            this.toolStripSeparator6,
            this.lblDescription,
            this.tbDescription});
            this.tsNameDescription.Location = new System.Drawing.Point(0, 27);
            this.tsNameDescription.Name = "tsNameDescription";
            this.tsNameDescription.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.tsNameDescription.Size = new System.Drawing.Size(689, 25);
            this.tsNameDescription.TabIndex = 3;
            this.tsNameDescription.Text = "toolStrip1";
            // 
            // lblName
            // 
            this.lblName.Name = "lblName";
            this.lblName.Size = new System.Drawing.Size(38, 22);
            this.lblName.Text = "Name:";
            // 
            // tbName
            // 
            this.tbName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.tbName.Name = "tbName";
            this.tbName.Size = new System.Drawing.Size(150, 25);
            // 
            // toolStripSeparator6
            // 
            this.toolStripSeparator6.Name = "toolStripSeparator6";
            this.toolStripSeparator6.Size = new System.Drawing.Size(6, 25);
            // 
            // lblDescription
            // 
            this.lblDescription.Name = "lblDescription";
            this.lblDescription.Size = new System.Drawing.Size(64, 22);
            this.lblDescription.Text = "Description:";
            // 
            // tbDescription
            // 
            this.tbDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.tbDescription.Name = "tbDescription";
            this.tbDescription.Size = new System.Drawing.Size(350, 25);
            // 
            // panelWorkflowValidation
            // 
            this.panelWorkflowValidation.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(216)))), ((int)(((byte)(228)))), ((int)(((byte)(248)))));
            this.panelWorkflowValidation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panelWorkflowValidation.Controls.Add(this.lblWorkflowSummary);
            this.panelWorkflowValidation.ForeColor = System.Drawing.SystemColors.WindowText;
            this.panelWorkflowValidation.Location = new System.Drawing.Point(220, 24);
            this.panelWorkflowValidation.Name = "panelWorkflowValidation";
            this.panelWorkflowValidation.Size = new System.Drawing.Size(550, 0);
            this.panelWorkflowValidation.TabIndex = 4;
            this.panelWorkflowValidation.Visible = false;
            // 
            // lblWorkflowSummary
            // 
            this.lblWorkflowSummary.AutoSize = true;
            this.lblWorkflowSummary.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(177)));
            this.lblWorkflowSummary.Location = new System.Drawing.Point(10, 10);
            this.lblWorkflowSummary.Name = "lblWorkflowSummary";
            this.lblWorkflowSummary.Size = new System.Drawing.Size(137, 13);
            this.lblWorkflowSummary.TabIndex = 0;
            this.lblWorkflowSummary.Text = "Workflow summary: OK";
            // 
            // workflowDesignerControl
            // 
            this.workflowDesignerControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.workflowDesignerControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.workflowDesignerControl.Location = new System.Drawing.Point(0, 0);
            this.workflowDesignerControl.Name = "workflowDesignerControl";
            this.workflowDesignerControl.Padding = new System.Windows.Forms.Padding(0, 53, 0, 0);
            this.workflowDesignerControl.Size = new System.Drawing.Size(689, 476);
            this.workflowDesignerControl.TabIndex = 1;
            this.workflowDesignerControl.Xoml = resources.GetString("workflowDesignerControl.Xoml");
            this.workflowDesignerControl.XomlFile = "";
            // 
            // DesignerShell
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(689, 476);
            this.Controls.Add(this.panelWorkflowValidation);
            this.Controls.Add(this.tsNameDescription);
            this.Controls.Add(this.tsWorkflowActions);
            this.Controls.Add(this.workflowDesignerControl);
            this.Controls.Add(this.toolStrip);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MinimizeBox = false;
            this.Name = "DesignerShell";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Workflow Designer";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.DesignerShell_FormClosing);
            this.Load += new System.EventHandler(this.DesignerShell_Load);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.DesignerShell_HelpRequested);
            this.toolStrip.ResumeLayout(false);
            this.toolStrip.PerformLayout();
            this.tsWorkflowActions.ResumeLayout(false);
            this.tsWorkflowActions.PerformLayout();
            this.tsNameDescription.ResumeLayout(false);
            this.tsNameDescription.PerformLayout();
            this.panelWorkflowValidation.ResumeLayout(false);
            this.panelWorkflowValidation.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #region Properties

        /// <summary>
        /// Sets the applicaiton connection string
        /// </summary>
        public static string ConnectionString
        {
            // Write-only. It sets the two DAL classes named here, but not ActivityLibrary.DAL or
            // _connectionString, which only the constructors assign.
            set {
                ActivityLibraryUserControls.DAL.ConnectionString = value;
                WorkflowDesignerControl.DAL.ConnectionString = value;
            }
        }

        /// <summary>
        /// Was any change done - use when passing to the control the XOML of the workflow as a string
        /// </summary>
        public static bool Changes { get { return _changes; } }

        /// <summary>
        /// Name of the workflow. For new workflow is empty
        /// </summary>
        public string FlowName
        {
            // After a successful save this returns tbName's text, not the name the shell was
            // opened with.
            get { return _flowName; }
        }

        /// <summary>
        /// ID of the User
        /// </summary>
        public int UserId { get; set; }

        /// <summary>
        /// String color to be used when constructing the Workflow tooltip with details
        /// </summary>
        public string Color { get; set; }

        /// <summary>
        /// Access to all the activitie in the Workflow (current surface)
        /// </summary>
        IQueryable<BaseActivity> AllActivities
        {
            // Built from the live design surface's component container rather than from
            // _flowAsXML, so it reflects the designer as it is now. OfType drops any component
            // that is not a BaseActivity.
            get { return workflowDesignerControl.designSurface.ComponentContainer.Components.OfType<BaseActivity>().AsQueryable(); }
        }

        #endregion


        #region constructors
        /// <summary>
        /// One of the constructors - depreciated
        /// </summary>
        public DesignerShell()
        {
            // InitializeComponent must run before anything touches the toolbar or designer fields,
            // because it is what creates them.
            this.InitializeComponent();

            _connectionString = @"data source = 127.0.0.1; User ID = sa; Password = <password>; initial catalog = BrilaVik;";
            // The same connection string goes to all three DAL classes. The flow name given to
            // ActivityLibrary.DAL is cleared, as in the new-workflow constructor.
            ActivityLibrary.DAL.ConnectionString = _connectionString;
            ActivityLibraryUserControls.DAL.ConnectionString = _connectionString;
            ActivityLibrary.DAL.FlowName = string.Empty;
            WorkflowDesignerControl.DAL.ConnectionString = _connectionString;

            // UserId defaults to 1 here and in the int-type constructor; the other constructors
            // leave it at 0 unless the caller sets the property.
            UserId = 1;

            _flowAsXML = "";
            // With _isUpdate false and _exitAfterSave false, the first save inserts a new record
            // and closing asks for confirmation.
            _changes = true;
            _isUpdate = false;
            _exitAfterSave = false;
        }

        /// <summary>
        /// Prefered Constructor supplying a template Workflow file path and the name for a new workflow
        /// </summary>
        /// <param name="connectionString"></param>
        /// <param name="xmlToolBox"></param>
        /// <param name="wfType"></param>
        /// <param name="categoryId"></param>
        public DesignerShell(string connectionString, string xmlToolBox,WorkflowType wfType, int categoryId)
        {
            // InitializeComponent runs first so that workflowDesignerControl exists when
            // InitControl is called at the end of this constructor.
            this.InitializeComponent();

            // An empty _flowAsXML makes Load skip opening anything; the template overload replaces
            // it after this body has run.
            _flowAsXML = "";
            _changes = true;
            _isUpdate = false;

            // Overwrites the static connection string shared with any other open shell.
            _connectionString = connectionString;
            _wfType = wfType;
            _categoryId = categoryId;

            ActivityLibrary.DAL.ConnectionString = _connectionString;
            ActivityLibraryUserControls.DAL.ConnectionString = _connectionString;
            WorkflowDesignerControl.DAL.ConnectionString = _connectionString;
            // A new workflow has no name yet, so the flow name in ActivityLibrary.DAL is cleared.
            ActivityLibrary.DAL.FlowName = string.Empty;

            // The DAL connection strings are set before InitControl receives the toolbox XML.
            workflowDesignerControl.InitControl(xmlToolBox);
        }

        /// <summary>
        /// Constructor for using a template Workflow as string
        /// </summary>
        /// <param name="connectionString"></param>
        /// <param name="templateXoml"></param>
        /// <param name="xmlToolBox"></param>
        /// <param name="wfType"></param>
        /// <param name="categoryId"></param>
        public DesignerShell(string connectionString, string templateXoml, string xmlToolBox, WorkflowType wfType, int categoryId)
            : this(connectionString, xmlToolBox, wfType, categoryId)
        {
            // The chained constructor runs first and sets _flowAsXML to empty; this body then
            // replaces it with the template, which Load opens. _isUpdate stays false, so the first
            // save inserts a new record.
            _flowAsXML = templateXoml;
        }

        /// <summary>
        /// Prefered Constructor - Loads an existing Workflow as a string.
        /// </summary>
        /// <param name="name"></param>
        /// <param name="description"></param>
        /// <param name="xomlStr"></param>
        /// <param name="xmlToolBox"></param>
        public DesignerShell(string name,string description, string xomlStr, string connectionString, string xmlToolBox, WorkflowType wfType)
        {
            this.InitializeComponent();

            // The opened name becomes _flowName, which DoSaving looks up as the existing record
            // and DesignerShell_Load uses to fetch the stored details.
            _flowName = name;
            _flowDescription = description;
            _flowAsXML = xomlStr;
            _changes = true;
            _isUpdate = true; // update-load existing

            _connectionString = connectionString;
            _wfType = wfType;

            ActivityLibrary.DAL.ConnectionString = _connectionString;
            ActivityLibraryUserControls.DAL.ConnectionString = _connectionString;
            WorkflowDesignerControl.DAL.ConnectionString = _connectionString;
            
            // The workflow's own name is given to ActivityLibrary.DAL here, whereas the
            // new-workflow constructors clear it.
            ActivityLibrary.DAL.FlowName = _flowName;
            
            workflowDesignerControl.InitControl(xmlToolBox);
            // The text boxes start with the stored name and description. DoSaving treats any
            // change to tbName as a rename of the record found under _flowName.
            tbName.Text = _flowName;
            tbDescription.Text = _flowDescription;
        }

       
        /// <summary>
        /// Depreciated constructor - getting workflow as XML from local table DB
        /// </summary>
        /// <param name="name"></param>
        /// <param name="type"></param>
        /// <param name="xmlToolBox"></param>
        public DesignerShell(string name, int type, string xmlToolBox)
        {
            this.InitializeComponent();

            string connectionString = @"data source = 192.168.1.88; User ID = sa; Password = <password>; initial catalog = BrilaVik;";
            _connectionString = connectionString;

            _flowName = name;
            // Marked as an update, so the first save looks for the record stored under this name.
            _isUpdate = true; // update-load existing

            ActivityLibrary.DAL.ConnectionString = _connectionString;
            ActivityLibraryUserControls.DAL.ConnectionString = _connectionString;

            DAL dadMain = new DAL(_connectionString);
            WorkflowDesignerControl.DAL.ConnectionString = _connectionString;

            workflowDesignerControl.InitControl(xmlToolBox);
            UserId = 1;
            Color = "200,150,0";
            // The XOML is fetched by name when the form is built and opened in Load, like the
            // other constructors' text; _wfType keeps its default value in this constructor.
            _flowAsXML = dadMain.GetXoml(name);
        }
        #endregion
        #region events
        /// <summary>
        /// Checking for change in the Zoom option
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void zoomDropDownMenuItem_Click(object sender, EventArgs e)
        {
            // Both zoom menus share this handler, and the percentage comes from the item's Tag.
            // For example, Tag "50" parses to 50 and ProcessZoom(50) is called; a Tag that is not
            // an integer leaves the zoom unchanged.
            if (sender is ToolStripItem)
            {
                ToolStripItem tsi = sender as ToolStripItem;
                int zoomValue = 0;

                bool res = int.TryParse(tsi.Tag.ToString(), out zoomValue);
                if (res == true)
                {
                    workflowDesignerControl.ProcessZoom(zoomValue);
                }
            }
        }

        /// <summary>
        /// Deleting currect selected activity
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            // Same action as buttonRemoveActivity_Click; this handler belongs to the hidden
            // toolbar.
            workflowDesignerControl.DeleteSelected();
        }
        /// <summary>
        /// Save Workflow (only) and verify
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSave_Click(object sender, EventArgs e)
        {
            // Calls the designer's Save directly, without the name checks, verification and
            // database write that DoSaving performs.
            workflowDesignerControl.Save();
        }

        /// <summary>
        /// Compile
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnCompile_Click(object sender, EventArgs e)
        {
            workflowDesignerControl.Compile();
        }

        /// <summary>
        /// Run Workflow checking
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRun_Click(object sender, EventArgs e)
        {
            workflowDesignerControl.Run();
        }

        /// <summary>
        /// Load an existing Workflow from a file
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnOpen_Click(object sender, EventArgs e)
        {
            // Opening goes through the designer control and does not change _flowName, _isUpdate
            // or the name and description boxes.
            workflowDesignerControl.LoadExistingWorkflow();
        }
        
        /// <summary>
        /// Open and existing workflow contained in a string variable
        /// </summary>
        /// <param name="xoml"></param>
        private void openXoml(string xoml)
        {
            // Used only by DesignerShell_Load, to open the XOML kept by a constructor.
            workflowDesignerControl.LoadExistingWorkflowFromString(xoml);
        }
        private void buttonRemoveActivity_Click(object sender, EventArgs e)
        {
            workflowDesignerControl.DeleteSelected();            
        }

        /// <summary>
        /// Do not allow exit if change dis not saved.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonDiscard_Click(object sender, EventArgs e)
        {
            // With the flag false, DesignerShell_FormClosing asks for confirmation; answering No
            // keeps the form open.
            _exitAfterSave = false;
            Close();
        }
       
        /// <summary>
        /// Show Workflow details as tooltip
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonDetails_Click(object sender, EventArgs e)
        {
            // Shows the values that DesignerShell_Load put into GlobalDataSingleton. For a
            // workflow not found in the database, the details are the empty string set by Load,
            // and the dates and user names are whatever the singleton already held. Show is
            // modeless, so several detail windows can be open at once.
            FormDetails fd = new FormDetails();
            fd.Details = GlobalDataSingleton.Instance.workflowDetails;
            fd.CreationDate = GlobalDataSingleton.Instance.createdDate;
            fd.ModifiedDate = GlobalDataSingleton.Instance.modifiedDate;
            fd.CreatedUserName = GlobalDataSingleton.Instance.createdUserName;
            fd.ModifiedUserName = GlobalDataSingleton.Instance.modifiedUserName;
            fd.Color = this.Color;
            fd.Show();
        }

        /// <summary>
        /// Show the loaded workflow and get workflow details if existed.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DesignerShell_Load(object sender, EventArgs e)
        {
            // The wait cursor covers only opening the XOML; the database lookups below run with
            // the default cursor.
            this.Cursor = Cursors.WaitCursor;
            
            // The parameterless and new-workflow constructors leave _flowAsXML empty, so nothing
            // is opened for them here.
            if (_flowAsXML != "")
            {
                openXoml(_flowAsXML);
            }
            this.Cursor = Cursors.Default;

            // The shared singleton is reset on every load: code-list entries and details are
            // cleared, and workflowId -1 means no stored record. The created and modified dates
            // and user names are not reset here.
            GlobalDataSingleton.Instance.codeListDataCollection.Clear();
            GlobalDataSingleton.Instance.workflowDetails = string.Empty;
            GlobalDataSingleton.Instance.workflowId = -1; 


            using (DAL dad = new DAL(_connectionString))
            {
                // A new workflow has no name, so the lookup is skipped and workflowId stays -1,
                // which also skips the detail query below.
                if (!String.IsNullOrEmpty(_flowName))
                {
                    GlobalDataSingleton.Instance.workflowId = dad.DoesWorkflowExists(_flowName ,_wfType);
                }
                if (GlobalDataSingleton.Instance.workflowId != -1)
                {
                    DataTable wfTable = null;
                    wfTable = dad.GetWorkflowDetailsById(GlobalDataSingleton.Instance.workflowId);
                    // Only the first row is read, and both dates are stored as text in yyyy-MM-dd
                    // HH:mm:ss form.
                    if (wfTable != null && wfTable.Rows.Count > 0)
                    {
                        GlobalDataSingleton.Instance.workflowDetails = wfTable.Rows[0]["Details"].ToString();
                        GlobalDataSingleton.Instance.createdDate = ((DateTime)wfTable.Rows[0]["DateCreated"]).ToString("yyyy-MM-dd HH:mm:ss");
                        GlobalDataSingleton.Instance.modifiedDate = ((DateTime)wfTable.Rows[0]["DateModified"]).ToString("yyyy-MM-dd HH:mm:ss"); 
                        int userId = -1;
                        bool res;
                        // A column holding DBNull is not null, but its ToString() is empty, so
                        // TryParse fails and the user name keeps its earlier value.
                        if (wfTable.Rows[0]["DateCreatedUser"] != null)
                        {
                            res = int.TryParse(wfTable.Rows[0]["DateCreatedUser"].ToString(), out userId);
                            if (res)
                            {
                                GlobalDataSingleton.Instance.createdUserName = dad.GetUserFullName(userId);
                            }
                        }
                        if (wfTable.Rows[0]["DateModifiedUser"] != null)
                        {
                            // userId is reused here; TryParse overwrites it, with 0 on failure, so
                            // the created user's id never reaches the modified-user lookup.
                            res = int.TryParse(wfTable.Rows[0]["DateModifiedUser"].ToString(), out userId);
                            if (res)
                            {
                                GlobalDataSingleton.Instance.modifiedUserName = dad.GetUserFullName(userId);
                            }
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Print the Workflow
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonPrint_Click(object sender, EventArgs e)
        {
            // Printing, preview and page setup all act on the designer's WorkflowView and do
            // nothing when there is none.
            WorkflowView wfView = workflowDesignerControl.WorkflowView;
            if (wfView != null)
            {
                PrintDialog printDlg = new PrintDialog();
                printDlg.AllowPrintToFile = false;
                // The dialog edits the view's own PrintDocument, so the printer chosen here is the
                // one Print() uses.
                printDlg.Document = wfView.PrintDocument;

                try
                {
                    DialogResult result = printDlg.ShowDialog();
                    if (result == DialogResult.OK)
                    {
                        printDlg.Document.Print();
                    }
                }
                catch
                {
                    // Any exception from showing the dialog or from printing ends here with one
                    // generic message, and nothing is rethrown.
                    string error = "Error selecting new printer";

                    MessageBox.Show(this, error, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// View the printer preview
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonPrintPreview_Click(object sender, EventArgs e)
        {
            WorkflowView wfView = workflowDesignerControl.WorkflowView;
            if (wfView != null)
            {
                //Force a recomputation of layout when switching between edit mode and preview
                //mode to avoid having to hide/show the extra controls on the designer
                workflowDesignerControl.SuspendLayout();

                // The same menu item both enters and leaves preview, and its Checked state mirrors
                // the view.
                wfView.PrintPreviewMode = !wfView.PrintPreviewMode;
                buttonPrintPreview.Checked = wfView.PrintPreviewMode;
                // Invalidate the WorkflowView control size so that scroll offsets and zoom ratio will be refreshed properly
                wfView.ClientSize = workflowDesignerControl.ClientSize;
                
                workflowDesignerControl.ResumeLayout(true);
            }

            // Runs even when there is no view; Checked is then unchanged and the current text is
            // simply applied again.
            if (buttonPrintPreview.Checked)
            {
                buttonPrintPreview.Text = "Resume designer...";
            }
            else
            {
                buttonPrintPreview.Text = "Print Preview";
            }


        }

        /// <summary>
        /// Set the page's margin
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonPageSetup_Click(object sender, EventArgs e)
        {
            WorkflowView wfView = workflowDesignerControl.WorkflowView;
            if (wfView != null)
            {
                // The dialog receives the designer's view, so page settings apply to that view.
                WorkflowPageSetupDialog pageSetupDialog = new WorkflowPageSetupDialog(workflowDesignerControl.WorkflowView);

                if (DialogResult.OK == pageSetupDialog.ShowDialog())
                {
                    // PerformLayout after OK lays the view out again so that the new page settings
                    // show.
                    wfView.PerformLayout();
                }
            }
        }

        /// <summary>
        /// Save Workflow and exit
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonSave_Click(object sender, EventArgs e)
        {
            
            // DoSaving(true) already hides the form on success. _exitAfterSave must be true before
            // Close(), or the closing handler would ask whether to discard.
            bool saveRes = DoSaving(true);

            if (saveRes == true)
            {
                _changes = true;
                _exitAfterSave = true;
                // Later reads of FlowName return the name just saved.
                _flowName = tbName.Text;
                Close();
            }
            
        }
        /// <summary>
        /// Save the workflow and continue working
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonJustSave_Click(object sender, EventArgs e)
        {
            // After the first successful save of a new workflow, _isUpdate becomes true and
            // _flowName takes the typed name. The next save then updates that record instead of
            // being refused with "already exists" by the insert path.
            bool saveRes = DoSaving(false);
            if (saveRes == true)
            {
                _isUpdate = true;
                _flowName = tbName.Text;
                _changes = true;
            }
        }
     
        /// <summary>
        /// Commom saving procedure
        /// </summary>
        /// <returns></returns>
        private bool DoSaving(bool closeWindowAfterSaving)
        {
            // Returns true only when a record was written; every refusal shows a message box and
            // returns false. The name check comes before any DAL is opened.
            if (!String.IsNullOrEmpty(tbName.Text))
            {
                using (DAL dadMain = new DAL(_connectionString))
                {

                    int id = -1;
                    int id2 = -1;
                    if (_isUpdate)
                    {
                        // perform save existing workflow
                        id = dadMain.DoesWorkflowExists( _flowName,_wfType);
                        // id is the record stored under the name the shell was opened or last
                        // saved with; id2 is the record, if any, that already uses the typed name.
                        id2 = dadMain.DoesWorkflowExists( tbName.Text,_wfType);

                        // Saving is allowed when the old record exists and the typed name is
                        // either free or belongs to that same record. For example, a workflow
                        // opened as id 5 and renamed to a free name gives id2 -1, and record 5 is
                        // updated; renaming it onto a name held by id 7 is refused.
                        if (id != -1 && (id2 == -1 || id2 == id))
                        {
                            // Save, GetFlowAsXML and RemoveXomlFile run in this order here, in the
                            // insert path and in buttonVerify_Click.
                            workflowDesignerControl.Save();
                            _flowAsXML = workflowDesignerControl.GetFlowAsXML();
                            // Every single quote is doubled, and this doubled text is what gets
                            // verified, checked for emptiness and stored.
                            _flowAsXML = _flowAsXML.Replace("'", "''");

                            workflowDesignerControl.RemoveXomlFile();

                            // valid is false only when some message carries code '2', so a
                            // workflow with warnings alone still saves as valid.
                            bool valid = VerifyWorkflow(VerifyWorkflowStructure());

                            //verify that the workflow is not empty
                            if (VerfiyWorkflowIsNotEmpty(_flowAsXML) == "2:Workflow is empty")
                            {
                                // An empty workflow is refused outright, even though the user
                                // could otherwise choose to save an invalid one. This return comes
                                // before the validation panel is shown.
                                MessageBox.Show("An empty Workflow cannot be saved", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                return false; 
                            }
                            
                            // Defaults to Yes, so a valid workflow is saved without a prompt.
                            DialogResult res = DialogResult.Yes;
                            if (valid == false)
                            {
                                // ShowHideValidationPanel toggles according to visibility and
                                // ignores its size argument when hiding. An open panel is
                                // therefore closed first, and ShowWorkflowVerification then
                                // reopens it sized for the fresh messages.
                                if (panelWorkflowValidation.Visible)
                                {
                                    ShowHideValidationPanel(0);
                                    ShowWorkflowVerification();
                                }
                                else
                                {
                                    ShowWorkflowVerification();
                                }
                                res = MessageBox.Show("Workflow structure incorrect.\nYou will not be able to run this workflow until you solve the errors.\n\nDo you want to save anyway?",
 "Workflow structure error", MessageBoxButtons.YesNo, MessageBoxIcon.Warning);

                            }
                            else
                            {
                                // A valid save closes any open panel, so its earlier messages are
                                // no longer shown.
                                if (panelWorkflowValidation.Visible)
                                {
                                    ShowHideValidationPanel(0);
                                }
                            }

                            if (res == DialogResult.Yes)
                            {
                                if (valid == true)
                                {
                                    // The fifth argument records validity: 0 for a valid workflow,
                                    // 1 when the user chose to save an invalid one. The timestamp
                                    // is UTC text.
                                    dadMain.SaveExistingWorkflow(tbName.Text,tbDescription.Text,_flowAsXML, id, 0, GlobalDataSingleton.Instance.workflowDetails, UserId, DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss"));
                                }
                                else
                                {
                                    dadMain.SaveExistingWorkflow(tbName.Text,tbDescription.Text, _flowAsXML, id, 1,GlobalDataSingleton.Instance.workflowDetails, UserId, DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss"));
                                }
                                
                                // Code-list entries gathered in the singleton are written against
                                // the existing record's id.
                                SaveCompiledAssemblies(id);
                                if (closeWindowAfterSaving == true)
                                {
                                    // Only hidden here; closing is left to the caller, and the
                                    // plain Save button passes false, so its form stays visible.
                                    this.Hide();
                                }
                                return true;

                            }
                            else
                            {
                                return false;
                            }

                        }
                        else
                        {
                            // Reaching here means id is -1 or id2 belongs to another record. When
                            // both are -1, the opened name no longer exists; otherwise the typed
                            // name is already taken.
                            if (id2 == -1)
                            {
                                MessageBox.Show("Workflow does not exist", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            }
                            else
                            {
                                MessageBox.Show("Workflow already exists", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            }
                            return false;
                        }

                    }
                    else
                    {
                        // A new workflow may only use a name that no record of this type already
                        // has; otherwise "already exists" is shown below.
                        if (dadMain.DoesWorkflowExists( tbName.Text,_wfType) == -1)
                        {
                            workflowDesignerControl.Save();
                            _flowAsXML = workflowDesignerControl.GetFlowAsXML();
                            _flowAsXML = _flowAsXML.Replace("'", "''");

                            workflowDesignerControl.RemoveXomlFile();

                            bool valid = VerifyWorkflow(VerifyWorkflowStructure());

                            //verify that the workflow is not empty
                            if (VerfiyWorkflowIsNotEmpty(_flowAsXML) == "2:Workflow is empty")
                            {
                                MessageBox.Show("An empty Workflow cannot be saved", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                return false;
                            }
                            DialogResult res = DialogResult.Yes;
                            if (valid == false)
                            {
                                if (panelWorkflowValidation.Visible)
                                {
                                    ShowHideValidationPanel(0);
                                    ShowWorkflowVerification();
                                }
                                else
                                {
                                    ShowWorkflowVerification();
                                }
                                res = MessageBox.Show("Workflow structure incorrect.\nYou will not be able to run this workflow until you solve the errors.\n\nDo you want to save anyway?",
"Workflow structure error", MessageBoxButtons.YesNo, MessageBoxIcon.Warning);

                            }
                            else
                            {
                                if (panelWorkflowValidation.Visible)
                                {
                                    ShowHideValidationPanel(0);
                                }
                            }
                            if (res == DialogResult.Yes)
                            {
                                // id is replaced by the id that SaveNewWorkflow returns, so the
                                // code-list rows below attach to the new record.
                                id = -1;
                                if (valid == true)
                                {
                                    id = dadMain.SaveNewWorkflow( tbName.Text,tbDescription.Text, _flowAsXML, 0, GlobalDataSingleton.Instance.workflowDetails, UserId, DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss"),_wfType,_categoryId);
                                }
                                else
                                {
                                    id = dadMain.SaveNewWorkflow( tbName.Text,tbDescription.Text, _flowAsXML, 1, GlobalDataSingleton.Instance.workflowDetails, UserId, DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss"),_wfType,_categoryId);
                                }
                                SaveCompiledAssemblies(id);
                                if (closeWindowAfterSaving == true)
                                {
                                    this.Hide();
                                }
                                return true;
                            }
                            // Reached when the user answered No to saving an invalid workflow.
                            return false;
                        }
                        MessageBox.Show("Workflow already exists", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return false;
                    }
                }
                
                
            }
            else
            {
                MessageBox.Show("Missing workflow name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
        }
     
        /// <summary>
        /// Save Activity data code in the current workflow, used in case of Codelist
        /// </summary>
        /// <param name="workflowId"></param>
        private void SaveCompiledAssemblies(int workflowId)
        {
            // Writes one row per entry in the shared code-list collection, in collection order,
            // using the given workflow id. An empty collection writes nothing.
            using (DAL dadMain = new DAL(_connectionString))
            {
                for (int i = 0; i < GlobalDataSingleton.Instance.codeListDataCollection.Count; i++)
                {
                    dadMain.SaveCodeActivityListTable(workflowId, GlobalDataSingleton.Instance.codeListDataCollection[i].ActivityName, GlobalDataSingleton.Instance.codeListDataCollection[i].CompiledCodeId, GlobalDataSingleton.Instance.codeListDataCollection[i].State);
                }
            }
        }
     
        /// <summary>
        /// Verify the worlfour is not empty
        /// </summary>
        /// <param name="flowAsXml"></param>
        /// <returns></returns>
        private string VerfiyWorkflowIsNotEmpty(string flowAsXml)
        {
            // Returns "2:Workflow is empty" or an empty string. Descendants excludes the root, and
            // elements carrying an Enabled attribute are skipped. The workflow counts as non-empty
            // at the first remaining element that is neither a SequenceActivity nor a
            // SequentialWorkflowActivity. For example, one SequenceActivity plus a ns0:Code with
            // an Enabled attribute is empty, while a ns0:Code without one is not.
            string ret = string.Empty;
            bool isEmpty = true;
            XDocument myXdoc = XDocument.Parse(flowAsXml);
            IEnumerable<XElement> lstActivities =
                from el in myXdoc.Descendants()
                where el.Attribute("Enabled") == null
                select el;

            foreach (XElement an in lstActivities)
            {
                if (!an.Name.LocalName.Equals("SequenceActivity") && !an.Name.LocalName.Equals("SequentialWorkflowActivity"))
                {
                    isEmpty = false;
                    break;
                }
            }
            if (isEmpty)
            {
                ret = "2:Workflow is empty";
            }
            return ret;
        }
    
        #endregion

        /// <summary>
        /// Verify that all input data fields were supplied in all actictites
        /// </summary>
        /// <param name="flowAsXml"></param>
        /// <returns></returns>
        private List<string> VerifyActivityInputData(string flowAsXml)
        {
            // Every ':' in the text becomes '_' before parsing, which removes the namespace
            // prefixes, so x:Name is read as the plain attribute x_Name. Each element with no
            // Enabled attribute and IsValid equal to "False" produces one '2' error naming it.
            List<string> ret = new List<string>();

            XDocument myXdoc = XDocument.Parse(flowAsXml.Replace(":", "_"));
            IEnumerable<XElement> lstActivities =
                from el in myXdoc.Descendants()
                where el.Attribute("Enabled") == null && el.Attribute("IsValid") != null && el.Attribute("IsValid").Value == "False"
                select el;
            foreach (XElement an in lstActivities)
            {
                ret.Add(string.Format("2:The input data in activity {0} is invalid", an.Attribute("x_Name").Value));
            }
            return ret;
        }

        #region workflow verification
        /// <summary>
        /// verify that each if(then-else) contians a first activity of Return Value
        /// </summary>
        /// <param name="flowXmlDoc"></param>
        /// <returns></returns>
        private List<string> VerifyReturnValueInEachIfBranch(XmlDocument flowXmlDoc)
        {
            // Every IfElseBranchActivity must start with a ns0:ReturnValue element. An empty
            // branch, or one with no ReturnValue anywhere inside, is reported as missing; one
            // whose ReturnValue is not the first child is reported as misplaced.
            List<string> ret = new List<string>();

            XmlNodeList ifBranchList = flowXmlDoc.GetElementsByTagName("IfElseBranchActivity");

            for (int i = 0; i < ifBranchList.Count; i++)
            {
                if (!ifBranchList[i].HasChildNodes)
                {
                    ret.Add(string.Format("2:ReturnValue activity is missing in the following ({0}) activity", ifBranchList[i].Attributes["x:Name"].Value));
                }
                else
                {
                    XmlDocument ifBranchDoc = new XmlDocument();
                    // The branch is copied into its own document so that GetElementsByTagName
                    // searches only that branch, at any depth.
                    ifBranchDoc.LoadXml(ifBranchList[i].OuterXml);
                    XmlNodeList nodeReturnValue = ifBranchDoc.GetElementsByTagName("ns0:ReturnValue");
                    if (nodeReturnValue.Count == 0)
                    {
                        ret.Add(string.Format("2:ReturnValue activity is missing in the following ({0}) activity", ifBranchList[i].Attributes["x:Name"].Value));
                    }
                    else
                    {
                        // The first child of the original branch node is tested, so a ReturnValue
                        // that exists deeper in the branch but not first still fails.
                        if (ifBranchList[i].ChildNodes[0].Name != "ns0:ReturnValue")
                        {
                            ret.Add(string.Format("2:ReturnValue activity ({0}) must be the first activity in the IfElse branch ({1})", nodeReturnValue[0].Name, ifBranchList[i].Name));
                        }
                    }
                }
            }
            return ret;
        }
        
        /// <summary>
        /// Verify that Compiled Code and Visual basic activities are compiled before saving
        /// </summary>
        /// <param name="flowXmlDoc"></param>
        /// <param name="activityTagName"></param>
        /// <returns></returns>
        private List<string> VerifyCompiledCodeActivities(XmlDocument flowXmlDoc, string activityTagName)
        {
            // Matches elements by their prefixed tag name, so activityTagName must include "ns0:",
            // as both callers pass it. An IsCompiled value of exactly "False" (bool.FalseString)
            // adds an error; any other value passes.
            List<string> ret = new List<string>();
            XmlNodeList codeNodeList = flowXmlDoc.GetElementsByTagName(activityTagName);
            for (int i = 0; i < codeNodeList.Count; i++)
            {
                if (codeNodeList[i].Attributes["IsCompiled"].Value == bool.FalseString)
                {
                    StringBuilder sb = new StringBuilder();
                    sb.AppendFormat("2:Code activity ({0}) must be compiled before saving the workflow.",  codeNodeList[i].Attributes["x:Name"].Value);
                    ret.Add(sb.ToString());
                }
            }
            return ret;
        }

        /// <summary>
        /// verify that no while contains a parallel activity
        /// </summary>
        /// <param name="flowXmlDoc"></param>
        /// <returns></returns>
        private List<string> VerifyWhileWithNoParallelActivity(XmlDocument flowXmlDoc)
        {
            // The substring test on InnerXml is a quick filter: only Whiles whose content mentions
            // ParallelActivity are parsed again. Each Parallel found at any depth inside adds one
            // error naming it and the While. A Parallel inside two nested Whiles is reported once
            // for each While.
            List<string> ret = new List<string>();

            XmlNodeList whileNodeList = flowXmlDoc.GetElementsByTagName("WhileActivity");
            for (int i = 0; i < whileNodeList.Count; i++)
            {
                if (whileNodeList[i].InnerXml.IndexOf("ParallelActivity") != -1)
                {
                    XmlDocument whileDoc = new XmlDocument();
                    whileDoc.LoadXml(whileNodeList[i].InnerXml);
                    XmlNodeList parallelNodeList = whileDoc.GetElementsByTagName("ParallelActivity");
                    for(int j = 0; j<parallelNodeList.Count; j++)
                    {
                        ret.Add(string.Format("2:Parallel activity ({0}) can not be contained in a While activity ({1})", parallelNodeList[j].Attributes["x:Name"].Value, whileNodeList[i].Attributes["x:Name"].Value));
                    }
                }
            }
            return ret;
        }

        /// <summary>
        /// Verify IF activity follows specific activities
        /// </summary>
        /// <param name="flowXmlDoc"></param>
        /// <returns></returns>
        private List<string> VerifyIfAfterSpecificActivities(XmlDocument flowXmlDoc)
        {
            List<string> ret = new List<string>();

            XmlNodeList ifNodeList = flowXmlDoc.GetElementsByTagName("IfElseActivity");
            for (int i = 0; i < ifNodeList.Count; i++)
            {
                XmlNode ifPreviousSibling = ifNodeList[i].PreviousSibling;
                if(ifPreviousSibling == null ||
                    (ifPreviousSibling.Name != "ns0:Communicate" &&
                    ifPreviousSibling.Name != "ns0:Code" &&
                    ifPreviousSibling.Name != "ns0:Condition" &&
                    ifPreviousSibling.Name != "ns0:CPU" &&
                    ifPreviousSibling.Name != "ns0:CSharpCode" &&
                    ifPreviousSibling.Name != "ns0:DiskSpace" &&
                    ifPreviousSibling.Name != "ns0:Executor" &&
                    ifPreviousSibling.Name != "ns0:GetFile" &&
                    ifPreviousSibling.Name != "ns0:GetWindowEventLogs" &&
                    ifPreviousSibling.Name != "ns0:IISReset" &&
                    ifPreviousSibling.Name != "ns0:IncidentNumberOfInstances" &&
                    ifPreviousSibling.Name != "ns0:IncidentStatus" &&
                    ifPreviousSibling.Name != "ns0:IsAlertHtml" &&
                    ifPreviousSibling.Name != "ns0:LastResponse" &&
                    ifPreviousSibling.Name != "ns0:Memory" &&
                    ifPreviousSibling.Name != "ns0:Ping" &&
                    ifPreviousSibling.Name != "ns0:ProcessCounter" &&
                    ifPreviousSibling.Name != "ns0:ProcessCpuUsage" &&
                    ifPreviousSibling.Name != "ns0:ProcessMemoryUsage" &&
                    ifPreviousSibling.Name != "ns0:RequestSolution" &&
                    ifPreviousSibling.Name != "ns0:RunSQL" &&
                    ifPreviousSibling.Name != "ns0:RunWorkflow" &&
                    ifPreviousSibling.Name != "ns0:SendEmail" &&
                    ifPreviousSibling.Name != "ns0:SendBrilaVikIM" &&
                    ifPreviousSibling.Name != "ns0:SendPhone" &&
                    ifPreviousSibling.Name != "ns0:SendSkype" &&
                    ifPreviousSibling.Name != "ns0:SendSMS" &&
                    ifPreviousSibling.Name != "ns0:ServiceStatus" &&
                    ifPreviousSibling.Name != "ns0:Telnet" &&
                    ifPreviousSibling.Name != "ns0:UrlCheck" &&
                    ifPreviousSibling.Name != "ns0:VBNetCode" &&
                    ifPreviousSibling.Name != "ns0:WaitForInput" && 
                    ifPreviousSibling.Name != "ns0:WMI"))
                {
                    ret.Add(string.Format("2:IfElse activity ({0}) must appear after Communicate, RunWorkflow, Exector different types or Send activity.", ifNodeList[i].Attributes["x:Name"].Value));
                }
            }
            return ret;
        }

        /// <summary>
        /// Verify that parallel activity's branch is not empty
        /// </summary>
        /// <param name="flowXmlDoc"></param>
        /// <returns></returns>
        private List<string> VerifiyParallelBranchIsNotEmoty(XmlDocument flowXmlDoc)
        {
            // Reports only empty SequenceActivity elements whose direct parent is a
            // ParallelActivity; an empty sequence anywhere else passes this check.
            List<string> ret = new List<string>();

            XmlNodeList seqNodeList = flowXmlDoc.GetElementsByTagName("SequenceActivity");

            for (int i = 0; i < seqNodeList.Count; i++)
            {
                if (!seqNodeList[i].HasChildNodes && seqNodeList[i].ParentNode.Name.Equals("ParallelActivity"))
                {
                    XmlNode parnode = seqNodeList[i].ParentNode;
                    ret.Add(string.Format("2:Parallel activity ({0}) cannot have an empty branch ({1}).", parnode.Attributes["x:Name"].Value, seqNodeList[i].Attributes["x:Name"].Value));
                }
            }

            return ret;
        }

        /// <summary>
        /// Verifiy valid Goto activities
        /// </summary>
        /// <param name="flowXmlDoc"></param>
        /// <returns></returns>
        private List<string> VerifyGotoWithExistedActivity(XmlDocument flowXmlDoc)
        {
            // Reads the activities from the design surface rather than from the XML document. Each
            // GoTo passes when its ActivityName equals, case-sensitively, the QualifiedName of
            // some non-GoTo activity; otherwise it adds one error that does not name the GoTo.
            List<string> ret = new List<string>();


            XmlNodeList nodeGoTo = flowXmlDoc.GetElementsByTagName("ns0:GoTo");

            IQueryable<BaseActivity> allActivities = AllActivities;
            // GetType().Equals compares exact runtime types, so only activities whose type is
            // exactly GoTo are checked, and every other activity can be a target.
            IQueryable<BaseActivity> allGotos = allActivities.Where(act => act.GetType().Equals(typeof(GoTo)));
            IQueryable<BaseActivity> allNoNGotos = allActivities.Where(act => !act.GetType().Equals(typeof(GoTo)));

            foreach (var gt in allGotos)
            {
                GoTo gtp = (GoTo)gt;

                bool existed = false;
                foreach (var a in allNoNGotos)
                {
                    if (a.QualifiedName == gtp.ActivityName)
                    {
                        existed = true;
                    }
                }
                if (!existed)
                {
                    ret.Add(string.Format("2:GoTo points to an activity which doesn't exist in the current workflow"));
                }
            }
            return ret;
        }

        /// <summary>
        /// Verify Goto action and point activities
        /// </summary>
        /// <param name="flowXmlDoc"></param>
        /// <returns></returns>
        private List<string> VerifyGotoWithActionAndPoint(XmlDocument flowXmlDoc, string parallelActivityName)
        {
            List<string> ret = new List<string>();

            XmlNodeList nodeGoTo = flowXmlDoc.GetElementsByTagName("ns0:GoTo");

            NameValueCollection gotoActions = new NameValueCollection();
            string gotoValue = string.Empty;
            string gotoType = string.Empty;

            for (int i = 0; i < nodeGoTo.Count; i++)
            {
                if (nodeGoTo[i].Attributes.Count > 0)
                {
                    gotoType = nodeGoTo[i].Attributes["Type"].Value;
                    switch (gotoType)
                    {
                        case "Action":
                        case "Point":
                            string actName = nodeGoTo[i].Attributes["ActivityName"].Value.Trim().ToLower();
                            if (string.IsNullOrEmpty(actName))
                            {
                                StringBuilder sb = new StringBuilder();
                                sb.AppendFormat("2:GoTo{0} activity ({1}) must have ActivityName to goto.", gotoType,  nodeGoTo[i].Attributes["x:Name"].Value);
                                ret.Add(sb.ToString());
                                continue;
                            }
                            if (gotoActions.Get(actName) != null)
                            {
                                gotoActions.Remove(nodeGoTo[i].Attributes["ActivityName"].Value);
                                continue;
                            }
                            gotoValue = string.Format("{0}|{1}", nodeGoTo[i].Attributes["x:Name"].Value, nodeGoTo[i].Attributes["Type"].Value.ToLower());
                            gotoActions.Add(nodeGoTo[i].Attributes["ActivityName"].Value.Trim().ToLower(), gotoValue);
                            break;
                        case "None":
                            StringBuilder sb1 = new StringBuilder();
                            sb1.AppendFormat("2:GoTo activity ({0}) must have type",  nodeGoTo[i].Attributes["x:Name"].Value);
                            ret.Add(sb1.ToString());
                            break;
                        default:
                            break;
                    }
                }
            }
            if (gotoActions.Count > 0)
            {
                for (int i = 0; i < gotoActions.Count; i++)
                {
                    StringBuilder sb = new StringBuilder();
                    gotoValue = gotoActions.Get(i);
                    if (!string.IsNullOrEmpty(gotoValue))
                    {
                        string[] s = gotoValue.Split('|');
                        if (s.Length > 1)
                        {
                            if (s[1].Equals("action"))
                            {
                                sb.AppendFormat("2:GoToAction activity ({0}) must have appropriate GoToPoint activity", s[0]);
                            }
                            else
                            {
                                sb.AppendFormat("2:GoToPoint activity ({0}) must have appropriate GoToAction activity", s[0]);
                            }
                            if (!string.IsNullOrEmpty(parallelActivityName))
                            {
                                sb.AppendFormat(" in parallel branch ({0}).", parallelActivityName);
                            }
                            ret.Add(sb.ToString());
                        }
                    }
                }
            }
            
            return ret;
        }

        /// <summary>
        /// Verify Goto action and point activities
        /// </summary>
        /// <param name="flowXmlDoc"></param>
        /// <returns></returns>
        private List<string> VerifyGotoValidityInParallel(XmlDocument flowXmlDoc)
        {
            List<string> ret = new List<string>();
            XmlNodeList parallelList = flowXmlDoc.GetElementsByTagName("ParallelActivity");
            for(int i=0; i<parallelList.Count; i++)
            {
                XmlDocument parallelDoc = new XmlDocument();
                parallelDoc.LoadXml(parallelList[i].OuterXml);

                ret.AddRange(VerifyGotoWithActionAndPoint(parallelDoc, parallelList[i].Attributes["x:Name"].Value));
            }

            return ret;
        }

        /// <summary>
        /// Check if a workflow is fine
        /// </summary>
        /// <param name="wfVerification"></param>
        /// <returns></returns>
        private bool VerifyWorkflow(List<string> wfVerification)
        {
            // Only the first character of each message is examined: any '2' makes the result
            // false, while an empty list or messages coded '0' or '1' give true. For example,
            // ["1:Infinite loop ..."] returns true, and ["1:...", "2:Empty While ..."] returns
            // false.
            if (wfVerification.Count == 0)
            {
                return true;
            }
            for (int i = 0; i < wfVerification.Count; i++)
            {
                if (wfVerification[i][0].Equals('2'))
                {
                    return false;
                }
            }
            return true;
        }
        #endregion
        /// <summary>
        /// Parses _flowAsXML, so callers must first refresh that field from the designer, as
        /// DoSaving and buttonVerify_Click do. The checks append to one list in a fixed order, each
        /// message prefixed "1:" for a warning or "2:" for an error. Any exception stops the
        /// remaining checks and adds a single "2:General error" message after those already
        /// collected, so the workflow is then treated as invalid.
        /// </summary>
        private List<string> VerifyWorkflowStructure()
        {
            List<string> ret = null;
            List<string> sumRet = new List<string>();
            try
            {
                XmlDocument flowXmlDoc = new XmlDocument();
                flowXmlDoc.LoadXml(_flowAsXML);
                // Empty parallel branches are reported first.
                ret = VerifiyParallelBranchIsNotEmoty(flowXmlDoc);
                if(ret != null && ret.Count > 0)
                {
                    sumRet.AddRange(ret);
                }
                #region while
                // For each While, its first child decides the result. No child is an error.
                // Anything other than a SequenceActivity or an ExitWhile is only a
                // possible-endless-loop warning. A SequenceActivity passes only when
                // GetNumOfExitsInWhile finds at least one ExitWhile inside it, and an ExitWhile as
                // first child passes directly.
                XmlNodeList whileList = flowXmlDoc.GetElementsByTagName("WhileActivity");
                foreach (XmlNode whileNode in whileList)
                {
                    XmlNode firstActInTrueBranch = whileNode.FirstChild;

                    if (firstActInTrueBranch == null)//while with no activities inside
                    {
                        string msgWhile1 = "2:Empty While activity (" + whileNode.Attributes["x:Name"].Value + ").";
                        sumRet.Add(msgWhile1);
                    }
                    else if (firstActInTrueBranch.Name != "SequenceActivity" && firstActInTrueBranch.Name != "ns0:ExitWhile")//while doesn't start with seq
                    {
                        string msgWhile2 = "1:Infinite loop in while (" + whileNode.Attributes["x:Name"].Value + ").";
                        sumRet.Add(msgWhile2);
                    }
                    else if (firstActInTrueBranch.Name == "SequenceActivity")//do inside while the exit while exists
                    {
                        XmlNodeList whileTrueChildren = firstActInTrueBranch.ChildNodes;
                        // For example, While > Sequence > IfElse > Branch > ExitWhile counts 1 and
                        // passes. An ExitWhile inside a nested While is not counted, because the
                        // search does not enter a WhileActivity.
                        int num = GetNumOfExitsInWhile(whileTrueChildren);
                        if (num == 0)
                        {
                            string msgWhile3 = "1:Infinite loop in while (" + whileNode.Attributes["x:Name"].Value + ").";
                            sumRet.Add(msgWhile3);
                        }
                    }


                }

                //check that exit while is within a while
                XmlNodeList exitWhileList = flowXmlDoc.GetElementsByTagName("ns0:ExitWhile");
                // Climbs past Sequence, IfElseBranch, IfElse and Parallel ancestors, and the first
                // other ancestor must be a While. For example, While > Sequence > IfElse > Branch
                // > ExitWhile passes, while an ExitWhile placed directly in the workflow root
                // stops at the root and is an error.
                foreach (XmlNode exitWhileNode in exitWhileList)
                {
                    XmlNode parentNode = exitWhileNode.ParentNode;
                    while (parentNode.Name == "SequenceActivity" ||
                        parentNode.Name == "IfElseBranchActivity" ||
                        parentNode.Name == "IfElseActivity" ||
                        parentNode.Name == "ParallelActivity")
                    {
                        parentNode = parentNode.ParentNode;
                    }
                    if (parentNode.Name != "WhileActivity")
                    {
                        string msgWhile4 = "2:ExitWhile activity (" + exitWhileNode.Attributes["x:Name"].Value + ") is not in a While activity.";
                        sumRet.Add(msgWhile4);
                    }
                }

                //continue
                XmlNodeList nodeListContinue = flowXmlDoc.GetElementsByTagName("ns0:Continue");
                // Only a Continue that is the sole child of its parent is checked. The do-while
                // always moves to the parent first, then keeps climbing through Sequence and
                // Parallel ancestors, and the Continue passes only when that climb ends at an
                // IfElseBranchActivity. For example, Branch > Sequence > Continue passes, while
                // While > Sequence > Continue is an error.
                foreach (XmlNode cont in nodeListContinue)
                {
                    if (cont.PreviousSibling == null && cont.NextSibling == null)//continue alone in scope
                    {
                        XmlNode partPar = cont;
                        do
                        {
                            partPar = partPar.ParentNode;
                        }
                        while (partPar.Name == "SequenceActivity" || partPar.Name == "ParallelActivity");

                        if (partPar.Name != "IfElseBranchActivity")
                        {
                            string msgCont = "2:Continue (" + cont.Attributes["x:Name"].Value + ") cannot ba alone in a sequence activity (" + cont.ParentNode.Attributes["x:Name"].Value + ").";
                            sumRet.Add(msgCont);
                        }
                    }
                }


                #endregion
                // With more than two branches, every branch must contain a ReturnValue as a direct
                // child, first or not. A branch that does not start with one is searched, and it
                // is reported only when none is found.
                XmlNodeList ifList = flowXmlDoc.GetElementsByTagName("IfElseActivity");
                foreach (XmlNode ifNode in ifList)
                {
                    if (ifNode.ChildNodes.Count > 2)//more than two branches
                    {
                        for (int ind = 0; ind < ifNode.ChildNodes.Count; ind++)
                        {
                            if (!ifNode.ChildNodes[ind].HasChildNodes || ifNode.ChildNodes[ind].ChildNodes[0].Name != "ns0:ReturnValue")
                            {
                                bool found = false;
                                for (int inf = 0; inf < ifNode.ChildNodes[ind].ChildNodes.Count; inf++)
                                {
                                    if (ifNode.ChildNodes[ind].ChildNodes[inf].Name == "ns0:ReturnValue")
                                    {
                                        found = true;
                                        break;
                                    }
                                }
                                if (found == false)
                                {
                                    string ifr = "2:ReturnValue activity must appear in each branch. In " + ifNode.ChildNodes[ind].Attributes["x:Name"].Value + " it is missing";
                                    sumRet.Add(ifr);
                                }
                            }
                        }
                    }
                    else if (ifNode.ChildNodes.Count == 2)
                    {
                        // With exactly two branches, ifEmptyId marks the branch that starts with a
                        // ReturnValue and ifNotEmptyId the one that does not. Both are set only
                        // when exactly one branch starts with a ReturnValue, and the other branch
                        // must then hold one among its direct children. For example, if branch 0
                        // starts with ReturnValue and branch 1 does not, ifEmptyId is 0,
                        // ifNotEmptyId is 1, and branch 1's children are searched. When both or
                        // neither start with one, nothing is reported here.
                        int ifEmptyId = -1;
                        int ifNotEmptyId = -1;
                        if (ifNode.ChildNodes[0].HasChildNodes && ifNode.ChildNodes[0].ChildNodes[0].Name == "ns0:ReturnValue")
                        {
                            ifEmptyId = 0;
                        }
                        else
                        {
                            ifNotEmptyId = 0;
                        }
                        if (ifNode.ChildNodes[1].HasChildNodes && ifNode.ChildNodes[1].ChildNodes[0].Name == "ns0:ReturnValue")
                        {
                            ifEmptyId = 1;
                        }
                        else
                        {
                            ifNotEmptyId = 1;
                        }
                        if (ifEmptyId != -1 && ifNotEmptyId != -1)
                        {
                            string msg = string.Empty;
                            //only one branch starts with a return value, so the other one must contain one
                            bool found = false;
                            for (int inf = 0; inf < ifNode.ChildNodes[ifNotEmptyId].ChildNodes.Count; inf++)
                            {
                                if (ifNode.ChildNodes[ifNotEmptyId].ChildNodes[inf].Name == "ns0:ReturnValue")
                                {
                                    found = true;
                                    break;
                                }
                            }
                            if (!found)
                            {
                                msg = "2:If a ReturnValue appears in one branch, it must appear in the other. In " + ifNode.ChildNodes[ifNotEmptyId].Attributes["x:Name"].Value + " it is missing";
                            }
                            if (msg != String.Empty)
                            {
                                sumRet.Add(msg);
                            }
                        }
                    }

                }

                // The per-branch rule also runs, so a branch without a leading ReturnValue can be
                // reported by both this check and the one above.
                sumRet.AddRange(VerifyReturnValueInEachIfBranch(flowXmlDoc));

                #region "if with return value has a use branch when timeout"
                // For each IfElse, its branches are picked out of the document-wide branch list by
                // direct parent. Among the branches that start with a ReturnValue, exactly one
                // must have UseBranchWhenTimeout set to "True". Two or more is an error, and none
                // is an error when at least one such branch exists. For example, three ReturnValue
                // branches flagged True, False, True give countTimeoutUsed 2 and an error.
                XmlNodeList ifList2 = flowXmlDoc.GetElementsByTagName("IfElseActivity");
                foreach (XmlNode ifNode in ifList2)
                {
                    XmlNodeList ifBranchList = flowXmlDoc.GetElementsByTagName("IfElseBranchActivity");
                    int countTimeoutUsed = 0;
                    int countRetonBranch = 0;

                    foreach (XmlNode bran in ifBranchList)//go over all the branchs in ifNode
                    {
                        if (bran.ParentNode == ifNode && bran.ChildNodes.Count > 0 && bran.ChildNodes[0].Name == "ns0:ReturnValue")
                        {
                            countRetonBranch++;
                        }
                        if (bran.ParentNode == ifNode && bran.ChildNodes.Count > 0 && bran.ChildNodes[0].Name == "ns0:ReturnValue" && bran.ChildNodes[0].Attributes["UseBranchWhenTimeout"].Value == bool.TrueString)
                        {
                            countTimeoutUsed++;
                        }
                    }
                    if (countTimeoutUsed > 1)
                    {
                        string msgTimeout1 = "2:More than 1 ReturnValue was defined as Use branch when timeout in " + ifNode.Attributes["x:Name"].Value;
                        sumRet.Add(msgTimeout1);
                    }
                    else if (countRetonBranch > 0 && countTimeoutUsed == 0)
                    {
                        string msgTimeout2 = "2:No ReturnValue was defined as Use branch when timeout in " + ifNode.Attributes["x:Name"].Value;
                        sumRet.Add(msgTimeout2);
                    }
                }
                #endregion

                sumRet.AddRange(VerifyWhileWithNoParallelActivity(flowXmlDoc));

                sumRet.AddRange(VerifyGotoWithExistedActivity(flowXmlDoc));

                // C# and VB.NET code activities follow the same IsCompiled rule; the tag names
                // carry the ns0 prefix.
                sumRet.AddRange(VerifyCompiledCodeActivities(flowXmlDoc, "ns0:CSharpCode"));
                sumRet.AddRange(VerifyCompiledCodeActivities(flowXmlDoc, "ns0:VBNetCode"));

                // The input-data check runs only for General workflows and parses _flowAsXML
                // again, with its colons replaced.
                if ((int)_wfType == (int)WorkflowType.General)
                {
                    sumRet.AddRange(VerifyActivityInputData(_flowAsXML));
                }

                // The empty-workflow message is added here as well, so an empty workflow also
                // fails VerifyWorkflow. DoSaving tests the same condition separately to refuse the
                // save outright.
                string wfNotEmpty = VerfiyWorkflowIsNotEmpty(_flowAsXML);
                if(!string.IsNullOrEmpty(wfNotEmpty))
                {
                    sumRet.Add(wfNotEmpty);
                }
            }
            catch (Exception ex)
            {
                // ex.ToString() includes the exception type and stack trace; in the panel it is
                // shown as a single 500-pixel-wide label row.
                string msgGen = "2:General error - " + ex.ToString();
                sumRet.Add(msgGen);
            }
            return sumRet;
        }

        /// <summary>
        /// Verify the worklfow scenario in IVR activitites. They must point to a valid Call Session
        /// </summary>
        /// <param name="componentCollection"></param>
        /// <returns></returns>
        private List<string> GetIVRActivitiesMessages(ComponentCollection componentCollection)
        {
            IEnumerable<IMakeCallDependentActivity> ivrActivites = componentCollection.OfType<IMakeCallDependentActivity>();

            IEnumerable<string> makeCallActs = componentCollection.OfType<MakeCall>().Where(act => ((Activity)act).Enabled && act.IsValid).Select(mc => ((Activity)mc).Name);

            IEnumerable<string> invalidIvrActs = ivrActivites.Where(ivrAct => ((Activity)((IMakeCallDependentActivity)ivrAct)).Enabled && ((BaseActivity)ivrAct).IsValid && !makeCallActs.Contains(ivrAct.SelectedCallSessionName)).Select(ivrAct => ((Activity)((IMakeCallDependentActivity)ivrAct)).Name);

            List<string> ret = new List<string>();
            foreach (var ivrName in invalidIvrActs)
            {
                ret.Add(string.Format("2:IVR Activity {0} has no valid Call Session attached" , ivrName));
            }

            return ret;
        }

        #region GUI verificaiton
        /// <summary>
        /// Display the verification messages
        /// </summary>
        private void ShowWorkflowVerification()
        {
            //clean the controls of all except the summary label
            while (panelWorkflowValidation.Controls.Count > 1)
            {
                // Removing index 1 until only index 0 remains also drops the close icon that
                // ShowHideValidationPanel added the last time the panel opened.
                panelWorkflowValidation.Controls.RemoveAt(1);
            }

            // Verification runs again here, so the panel always reflects the current _flowAsXML.
            List<string> wfVerification = VerifyWorkflowStructure();
            
            int numWarnings = 0;
            int numErrors = 0;
            // Rows start 40 pixels down, below the summary label, and advance 17 pixels each, with
            // the icon at x 10 and a 500-pixel label at x 30. For example, three messages sit at
            // tops 40, 57 and 74.
            int pi = 40;
            int pleft = 30;
            int picleft = 10;

            for (int i = 0; i < wfVerification.Count; i++)
            {
                string msg = wfVerification[i];
                // The first character is the severity code, and the first two characters (such as
                // "2:") are removed before display. Codes other than 0, 1 and 2 get a
                // question-mark icon and are not counted.
                char msgType = msg[0];
                msg = msg.Remove(0, 2);

                Bitmap bitmap;
                switch (msgType)
                {
                    case '0':
                        bitmap = new Bitmap(images.verify);
                        break;
                    case '1':
                        numWarnings++;
                        bitmap = new Bitmap(images.warning);
                        break;
                    case '2':
                        numErrors++;
                        bitmap = new Bitmap(images.error);
                        break;
                    default:
                        bitmap = new Bitmap(images.qmark);
                        break;
                }
                PictureBox pb = new PictureBox();
                // The row index is appended to each name so that every row's icon and label have
                // distinct names.
                pb.Name = "icon990090090" + i.ToString();
                pb.Image = bitmap;
                pb.Height = 16;
                pb.Width = 16;
                pb.Visible = true;

                Label lb = new Label();
                lb.Name = "message990090090" + i.ToString();
                lb.Text = msg;
                lb.Visible = true;
                lb.Height = 16;
                lb.Width = 500;
                lb.Top = pi;
                lb.Left = pleft;

                pb.Top = pi;
                pb.Left = picleft;

                pi += 17;

                panelWorkflowValidation.Controls.Add(pb);
                panelWorkflowValidation.Controls.Add(lb);
            }
            // The summary counts errors ('2') and warnings ('1'); messages coded '0' leave the
            // status reading OK.
            if (numErrors + numWarnings > 0)
            {
                lblWorkflowSummary.Text = "Workflow status: " + numErrors + " error(s), " + numWarnings + " warning(s).";
            }
            else
            {
                lblWorkflowSummary.Text = "Workflow status: OK";
            }
            // The target height is 45 plus 17 per message; three messages give 96, which covers
            // rows ending at 74 + 16 = 90. The panel is closed whenever this method runs from its
            // callers, so this call opens it.
            ShowHideValidationPanel(45 + wfVerification.Count * 17);


        }
        /// <summary>
        /// Show the verification on session
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonVerify_Click(object sender, EventArgs e)
        {
            // Acts as a toggle driven by the panel's visibility. The close icon inside the panel
            // is wired to this handler too, so clicking it hides the panel and unchecks the
            // button.
            if (panelWorkflowValidation.Visible == true)
            {
                buttonVerify.Checked = false;
                ShowHideValidationPanel(0);
            }
            else
            {
                buttonVerify.Checked = true;
                workflowDesignerControl.Save();
                // Unlike DoSaving, this path does not double the quotes; _flowAsXML keeps this
                // text until the next save or verify.
                _flowAsXML = workflowDesignerControl.GetFlowAsXML();
                workflowDesignerControl.RemoveXomlFile();

                ShowWorkflowVerification();
            }
        }

        /// <summary>
        /// Get the number of exit while activities in the given nodes,
        /// searching inside sequences, branches and parallels.
        /// </summary>
        /// <param name="list"></param>
        /// <returns></returns>
        private int GetNumOfExitsInWhile(XmlNodeList list)
        {
            // Counts ExitWhile elements among the given nodes and, recursively, inside Sequence,
            // IfElseBranch, IfElse and Parallel containers. Any other element, including a nested
            // While, is neither counted nor entered, and an empty list returns 0.
            int ret = 0;
            foreach (XmlNode nd in list)
            {
                if (nd.Name == "ns0:ExitWhile")
                {
                    ret++;
                }
                else if (nd.Name == "SequenceActivity" ||
                        nd.Name == "IfElseBranchActivity" ||
                        nd.Name == "IfElseActivity" ||
                        nd.Name == "ParallelActivity")
                {
                    XmlNodeList childrenList = nd.ChildNodes;
                    ret += GetNumOfExitsInWhile(childrenList);
                }
            }
            return ret;
        }
        private int GetNumberOfWhilesInWhile(XmlNodeList list)
        {
            int ret = 0;
            foreach (XmlNode nd in list)
            {
                if (nd.Name == "WhileActivity")
                {
                    ret++;
                }
                else if (nd.Name == "SequenceActivity" ||
                        nd.Name == "IfElseBranchActivity" ||
                        nd.Name == "IfElseActivity" ||
                        nd.Name == "ParallelActivity")
                {
                    XmlNodeList childrenList = nd.ChildNodes;
                    ret += GetNumberOfWhilesInWhile(childrenList);
                }
            }
            return ret;
        }
        #endregion 
        /// <summary>
        /// Toggles the panel with a stepwise animation. If the panel is visible it shrinks to 0 and
        /// destinationSize is ignored; otherwise it grows until its height reaches destinationSize.
        /// Each pass of the growth adds a step that rises by one, from 2 up to totalStep + 1. For
        /// example, destinationSize 96 gives totalStep 10 and heights 2, 5, 9, 14, 20, 27, 35, 44,
        /// 54, 65, 76, 87 and 98, stopping just past the target.
        /// </summary>
        private void ShowHideValidationPanel(int destinationSize)
        {
            int step = 1;
            // Allows a maximum step of at least 11, with larger panels allowing more; for example,
            // destinationSize 300 gives totalStep 30.
            int totalStep = Math.Max(10, destinationSize / 10);
            PanelDirection direction = PanelDirection.Show;

            if (panelWorkflowValidation.Visible == true)
            {
                direction = PanelDirection.Hide;
                destinationSize = 0;
            }
            else
            {
                direction = PanelDirection.Show;
            }

            while (((direction == PanelDirection.Show) && panelWorkflowValidation.Height < destinationSize) ||
                (direction == PanelDirection.Hide && panelWorkflowValidation.Height > 0))
            {
                if (step <= totalStep) step++;

                if (direction == PanelDirection.Show)
                {
                    panelWorkflowValidation.Visible = true;
                    panelWorkflowValidation.Height += step;
                }
                else if (direction == PanelDirection.Hide)
                {
                    // Hiding subtracts twice the step and sets Visible to false on the first pass,
                    // so the rest of the shrink happens on a hidden panel.
                    panelWorkflowValidation.Height -= (2 * step);
                    panelWorkflowValidation.Visible = false;
                }
                // Each pass pauses 5 ms on the calling thread, which paces the animation.
                System.Threading.Thread.Sleep(5);

            }
            // After showing, a new close icon is added at the panel's top-right (width minus 20, y
            // 2). It calls buttonVerify_Click, which hides the panel because the panel is then
            // visible.
            if (direction == PanelDirection.Show) //visible
            {
                PictureBox pbHidePanel = new PictureBox();
                pbHidePanel.Click += new EventHandler(buttonVerify_Click);
                pbHidePanel.Image = images.close;
                pbHidePanel.Height = 16;
                pbHidePanel.Width = 16;
                pbHidePanel.Cursor = Cursors.Hand;
                panelWorkflowValidation.Controls.Add(pbHidePanel);
                pbHidePanel.Location = new System.Drawing.Point(panelWorkflowValidation.Width - 20, 2);
            }
        }

        private void DesignerShell_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Every close that does not follow a successful save-and-close asks for confirmation,
            // including Discard and the window's close box; answering No cancels the close and
            // keeps the form.
            if (_exitAfterSave == false)
            {
                DialogResult exitResult = MessageBox.Show("The workflow (or updates) will be lost.\nAre you sure you want to discard and exit?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning);
                if (exitResult == DialogResult.No)
                {
                    e.Cancel = true;
                }
            }
        }

        private void buttonHelp_Click(object sender, EventArgs e)
        {
            // Opens a compiled help file by relative path, with no parent control.
            Help.ShowHelp(null, "brilaVik_Workflow.chm");
        }
        private void DesignerShell_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            // HelpRequested raised while a mouse button is held does nothing; raised from the
            // keyboard (F1), it opens the same help as the toolbar button.
            if (Control.MouseButtons == 0)
            {
                buttonHelp_Click(sender, EventArgs.Empty);
            }
        }

    }

}
