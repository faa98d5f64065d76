// Stand-in for System.Workflow.ComponentModel.Design (Windows Workflow Foundation 3): activity designers,
// their paint and layout arguments, the view that lays them out and prints them, and the page setup dialog.
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace System.Workflow.ComponentModel.Design
{
    public partial class ActivityDesignerPaintEventArgs : EventArgs
    {
        public ActivityDesignerPaintEventArgs(Graphics graphics, Rectangle clipRectangle)
        {
            Graphics = graphics;
            ClipRectangle = clipRectangle;
        }

        public Graphics Graphics { get; private set; }

        public Rectangle ClipRectangle { get; private set; }
    }

    public partial class ActivityDesignerLayoutEventArgs : EventArgs
    {
        public ActivityDesignerLayoutEventArgs(Graphics graphics)
        {
            Graphics = graphics;
        }

        public Graphics Graphics { get; private set; }
    }

    /// <summary>
    /// Draws one activity in a WorkflowView and answers its mouse; an activity names its designer with
    /// [Designer(typeof(...), typeof(IDesigner))].
    /// </summary>
    public partial class ActivityDesigner : IDesigner
    {
        public static readonly Size DefaultSize = new Size(130, 41);

        public ActivityDesigner()
        {
            Size = DefaultSize;
        }

        public Activity Activity { get; private set; }

        public Point Location { get; set; }

        public Size Size { get; set; }

        public Rectangle Bounds
        {
            get { return new Rectangle(Location, Size); }
        }

        internal WorkflowView View { get; set; }

        IComponent IDesigner.Component
        {
            get { return Activity; }
        }

        DesignerVerbCollection IDesigner.Verbs
        {
            get { return new DesignerVerbCollection(); }
        }

        void IDesigner.Initialize(IComponent component)
        {
            Activity = (Activity)component;
            Initialize(Activity);
        }

        void IDesigner.DoDefaultAction()
        {
        }

        protected virtual void Initialize(Activity activity)
        {
            Activity = activity;
        }

        protected virtual void OnPaint(ActivityDesignerPaintEventArgs e)
        {
            e.Graphics.DrawRectangle(Pens.Gray, Bounds);
            e.Graphics.DrawString(Activity.Name, SystemFonts.DefaultFont, Brushes.Black, Location.X + 4, Location.Y + 4);
        }

        protected virtual Size OnLayoutSize(ActivityDesignerLayoutEventArgs e)
        {
            return Size;
        }

        protected virtual void OnMouseDoubleClick(MouseEventArgs e)
        {
        }

        /// <summary>Repaints the view that shows this designer.</summary>
        public void Invalidate()
        {
            if (View != null)
                View.Invalidate();
        }

        internal void Paint(Graphics graphics, Rectangle clip)
        {
            OnPaint(new ActivityDesignerPaintEventArgs(graphics, clip));
        }

        internal void Layout(Graphics graphics)
        {
            Size = OnLayoutSize(new ActivityDesignerLayoutEventArgs(graphics));
        }

        internal void DoubleClick(MouseEventArgs e)
        {
            OnMouseDoubleClick(e);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Shows a workflow: each activity's designer, one under another, a composite's children indented
    /// under it; double-clicking an activity passes the click to its designer. Prints what it shows.
    /// </summary>
    public partial class WorkflowView : UserControl
    {
        private const int Gap = 12, Indent = 24;
        private readonly List<ActivityDesigner> designers = new List<ActivityDesigner>();
        private Activity rootActivity;
        private bool printPreviewMode;

        public WorkflowView()
        {
            AutoScroll = true;
            BackColor = Color.White;
            DoubleBuffered = true;
            PrintDocument = new PrintDocument();
            PrintDocument.PrintPage += (s, e) => PaintDesigners(e.Graphics, e.MarginBounds);
        }

        public PrintDocument PrintDocument { get; private set; }

        public bool PrintPreviewMode
        {
            get { return printPreviewMode; }
            set { printPreviewMode = value; BackColor = value ? Color.WhiteSmoke : Color.White; Invalidate(); }
        }

        public Activity RootActivity
        {
            get { return rootActivity; }
            set { rootActivity = value; PerformLayout(); Invalidate(); }
        }

        public IList<ActivityDesigner> Designers
        {
            get { return designers.AsReadOnly(); }
        }

        public ActivityDesigner GetDesigner(Activity activity)
        {
            return designers.Find(d => d.Activity == activity);
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            foreach (ActivityDesigner d in designers)
                d.Dispose();
            designers.Clear();
            if (rootActivity == null)
                return;
            using (Graphics g = CreateGraphics())
            {
                int bottom = Place(rootActivity, g, Gap, Gap);
                AutoScrollMinSize = new Size(0, bottom);
            }
        }

        private int Place(Activity activity, Graphics g, int x, int y)
        {
            ActivityDesigner designer = TypeDescriptor.CreateDesigner(activity, typeof(IDesigner)) as ActivityDesigner ?? new ActivityDesigner();
            if (((IDesigner)designer).Component == null)
                ((IDesigner)designer).Initialize(activity);
            designer.View = this;
            designer.Location = new Point(x, y);
            designer.Layout(g);
            designers.Add(designer);
            y += designer.Size.Height + Gap;
            CompositeActivity composite = activity as CompositeActivity;
            if (composite != null)
                foreach (Activity child in composite.Activities)
                    y = Place(child, g, x + Indent, y);
            return y;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y);
            PaintDesigners(e.Graphics, e.ClipRectangle);
        }

        private void PaintDesigners(Graphics graphics, Rectangle clip)
        {
            foreach (ActivityDesigner d in designers)
                d.Paint(graphics, clip);
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            Point p = new Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y);
            ActivityDesigner hit = designers.FindLast(d => d.Bounds.Contains(p));
            if (hit != null)
                hit.DoubleClick(new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta));
        }
    }

    /// <summary>Page setup of a WorkflowView's print document.</summary>
    public partial class WorkflowPageSetupDialog : Component
    {
        private readonly WorkflowView view;

        public WorkflowPageSetupDialog(WorkflowView view)
        {
            this.view = view;
        }

        public DialogResult ShowDialog()
        {
            using (PageSetupDialog dialog = new PageSetupDialog())
            {
                dialog.Document = view.PrintDocument;
                return dialog.ShowDialog();
            }
        }
    }
}
