using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Workflow.Activities;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Workflow.ComponentModel.Serialization;
using System.Xml;
using System.Xml.Linq;

namespace WorkflowDesignerControl
{
    /// <summary>
    /// The workflow designer host: a toolbox of the activities that the engine's toolbox XML names
    /// (every element with a Type attribute, the activity's full type name, and an optional Name),
    /// and the design surface showing the workflow. Double-clicking a toolbox item adds that activity
    /// into the selected composite, after the selected activity, or at the end of the workflow; a
    /// click on the surface selects an activity, a double click opens its property dialog.
    /// </summary>
    public class WorkflowDesignerControl : UserControl
    {
        /// <summary>The dashboard's install path.</summary>
        public static string DashboardPath { get; set; }

        /// <summary>The surface: its container holds every activity of the workflow shown.</summary>
        public WorkflowDesignSurface designSurface = new WorkflowDesignSurface();

        private readonly ListBox toolbox = new ListBox { Dock = DockStyle.Left, Width = 180, IntegralHeight = false };
        private readonly ZoomingWorkflowView view = new ZoomingWorkflowView { Dock = DockStyle.Fill };

        public WorkflowDesignerControl()
        {
            Controls.Add(view);
            Controls.Add(toolbox);
            toolbox.DoubleClick += (s, e) => AddFromToolbox();
            view.MouseClick += (s, e) => view.Select(e.Location);
        }

        public WorkflowView WorkflowView
        {
            get { return view; }
        }

        /// <summary>The path the workflow was last saved to.</summary>
        public string XomlFile { get; set; }

        /// <summary>The workflow shown, as XOML.</summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string Xoml
        {
            get
            {
                if (view.RootActivity == null)
                    return string.Empty;
                StringBuilder xoml = new StringBuilder();
                using (XmlWriter writer = XmlWriter.Create(xoml, new XmlWriterSettings { Indent = true, OmitXmlDeclaration = true }))
                    new WorkflowMarkupSerializer().Serialize(writer, view.RootActivity);
                return xoml.ToString();
            }
            set
            {
                if (!string.IsNullOrEmpty(value))
                    LoadExistingWorkflowFromString(value);
            }
        }

        public void InitControl(string toolboxXml)
        {
            toolbox.Items.Clear();
            foreach (XElement item in XDocument.Parse(toolboxXml).Descendants().Where(el => el.Attribute("Type") != null))
            {
                string typeName = item.Attribute("Type").Value;
                Type type = AppDomain.CurrentDomain.GetAssemblies().Select(a => a.GetType(typeName, false)).FirstOrDefault(t => t != null);
                if (type != null)
                    toolbox.Items.Add(new ToolboxItem(type, (string)item.Attribute("Name") ?? type.Name));
            }
        }

        public void LoadExistingWorkflowFromString(string xoml)
        {
            using (XmlReader reader = XmlReader.Create(new StringReader(xoml)))
                Show((Activity)new WorkflowMarkupSerializer().Deserialize(reader));
        }

        /// <summary>Opens a workflow from a .xoml file.</summary>
        public void LoadExistingWorkflow()
        {
            using (OpenFileDialog dialog = new OpenFileDialog { Filter = "Workflow markup (*.xoml)|*.xoml|All files (*.*)|*.*" })
            {
                if (dialog.ShowDialog(this) == DialogResult.OK)
                    LoadExistingWorkflowFromString(File.ReadAllText(dialog.FileName));
            }
        }

        /// <summary>Writes the workflow to XomlFile (a new temporary file when none is set).</summary>
        public void Save()
        {
            if (string.IsNullOrEmpty(XomlFile))
                XomlFile = Path.Combine(Path.GetTempPath(), "workflow" + Guid.NewGuid().ToString("N") + ".xoml");
            File.WriteAllText(XomlFile, Xoml);
        }

        /// <summary>The workflow as last saved.</summary>
        public string GetFlowAsXML()
        {
            return File.ReadAllText(XomlFile);
        }

        public void RemoveXomlFile()
        {
            if (!string.IsNullOrEmpty(XomlFile) && File.Exists(XomlFile))
                File.Delete(XomlFile);
            XomlFile = string.Empty;
        }

        /// <summary>Checks that the workflow's markup reads back, and says so.</summary>
        public void Compile()
        {
            string message = "The workflow markup is valid.";
            try
            {
                using (XmlReader reader = XmlReader.Create(new StringReader(Xoml)))
                    new WorkflowMarkupSerializer().Deserialize(reader);
            }
            catch (Exception ex)
            {
                message = ex.Message;
            }
            MessageBox.Show(this, message, "Compile");
        }

        /// <summary>Workflows run on the engine server once saved; here the markup is checked.</summary>
        public void Run()
        {
            Compile();
        }

        public void ProcessZoom(int zoom)
        {
            view.Zoom = zoom;
        }

        /// <summary>Removes the selected activity, unless it is the workflow itself.</summary>
        public void DeleteSelected()
        {
            Activity selected = view.Selected;
            if (selected == null || selected.Parent == null)
                return;
            selected.Parent.Activities.Remove(selected);
            Show(view.RootActivity);
        }

        private void AddFromToolbox()
        {
            ToolboxItem item = toolbox.SelectedItem as ToolboxItem;
            if (item == null || view.RootActivity == null)
                return;
            Activity activity = NewActivity(item.Type);
            if (activity is IfElseActivity)
            {
                ((CompositeActivity)activity).Activities.Add(NewActivity(typeof(IfElseBranchActivity)));
                ((CompositeActivity)activity).Activities.Add(NewActivity(typeof(IfElseBranchActivity)));
            }
            else if (activity is ParallelActivity)
            {
                ((CompositeActivity)activity).Activities.Add(NewActivity(typeof(SequenceActivity)));
                ((CompositeActivity)activity).Activities.Add(NewActivity(typeof(SequenceActivity)));
            }
            Activity selected = view.Selected ?? view.RootActivity;
            if (selected is CompositeActivity && !(selected is IfElseActivity) && !(selected is ParallelActivity))
                ((CompositeActivity)selected).Activities.Add(activity);
            else if (selected.Parent != null)
                selected.Parent.Activities.Insert(selected.Parent.Activities.IndexOf(selected) + 1, activity);
            Show(view.RootActivity);
            view.Selected = activity;
        }

        /// <summary>A new activity named after its type with the first free number, as "ping1".</summary>
        private Activity NewActivity(Type type)
        {
            Activity activity = (Activity)Activator.CreateInstance(type);
            string stem = char.ToLowerInvariant(type.Name[0]) + type.Name.Substring(1);
            int number = 1;
            while (designSurface.ComponentContainer.Components.OfType<Activity>().Any(a => a.Name == stem + number))
                number++;
            activity.Name = stem + number;
            designSurface.ComponentContainer.Add(activity);
            return activity;
        }

        private void Show(Activity root)
        {
            foreach (IComponent component in designSurface.ComponentContainer.Components.Cast<IComponent>().ToList())
                designSurface.ComponentContainer.Remove(component);
            AddToSurface(root);
            view.Selected = null;
            view.RootActivity = root;
        }

        private void AddToSurface(Activity activity)
        {
            designSurface.ComponentContainer.Add(activity);
            CompositeActivity composite = activity as CompositeActivity;
            if (composite != null)
                foreach (Activity child in composite.Activities)
                    AddToSurface(child);
        }

        private class ToolboxItem
        {
            public ToolboxItem(Type type, string name)
            {
                Type = type;
                Name = name;
            }

            public Type Type { get; private set; }
            public string Name { get; private set; }

            public override string ToString()
            {
                return Name;
            }
        }

        /// <summary>The workflow view, zoomed, with the selected activity framed.</summary>
        private class ZoomingWorkflowView : WorkflowView
        {
            private int zoom = 100;
            private Activity selected;

            public int Zoom
            {
                get { return zoom; }
                set { zoom = value; PerformLayout(); Invalidate(); }
            }

            public Activity Selected
            {
                get { return selected; }
                set { selected = value; Invalidate(); }
            }

            private float Scale
            {
                get { return zoom / 100f; }
            }

            public void Select(Point location)
            {
                Point p = new Point((int)(location.X / Scale) - AutoScrollPosition.X, (int)(location.Y / Scale) - AutoScrollPosition.Y);
                ActivityDesigner hit = Designers.LastOrDefault(d => d.Bounds.Contains(p));
                Selected = hit == null ? null : hit.Activity;
            }

            protected override void OnLayout(LayoutEventArgs e)
            {
                base.OnLayout(e);
                AutoScrollMinSize = new Size(0, (int)(AutoScrollMinSize.Height * Scale));
            }

            protected override void OnPaint(PaintEventArgs e)
            {
                e.Graphics.ScaleTransform(Scale, Scale);
                base.OnPaint(e);
                ActivityDesigner designer = selected == null ? null : GetDesigner(selected);
                if (designer != null)
                {
                    Rectangle frame = designer.Bounds;
                    frame.Inflate(3, 3);
                    using (Pen pen = new Pen(Color.RoyalBlue, 2))
                        e.Graphics.DrawRectangle(pen, frame);
                }
            }

            protected override void OnMouseDoubleClick(MouseEventArgs e)
            {
                base.OnMouseDoubleClick(new MouseEventArgs(e.Button, e.Clicks, (int)(e.X / Scale), (int)(e.Y / Scale), e.Delta));
            }
        }
    }

    /// <summary>The design surface: its container holds every activity of the workflow shown.</summary>
    public class WorkflowDesignSurface
    {
        private readonly Container componentContainer = new Container();

        public Container ComponentContainer
        {
            get { return componentContainer; }
        }
    }

    /// <summary>The designer's database settings.</summary>
    public static class DAL
    {
        public static string ConnectionString { get; set; }
    }
}
