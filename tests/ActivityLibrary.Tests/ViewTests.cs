using System;
using System.Drawing;
using System.Linq;
using System.Workflow.Activities;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary;
using Xunit;

public class ViewTests
{
    [Fact]
    public void EveryActivityIsLaidOutAndPaintedByItsDesigner()
    {
        var workflow = new SequentialWorkflowActivity { Name = "Workflow1" };
        var types = typeof(BaseActivity).Assembly.GetTypes().Where(t => typeof(Activity).IsAssignableFrom(t) && !t.IsAbstract && t.GetConstructor(Type.EmptyTypes) != null
            && t != typeof(Code)).ToList(); // Code is only the base of the C# and VB code steps; its designer is abstract.
        foreach (Type type in types)
        {
            var activity = (Activity)Activator.CreateInstance(type);
            activity.Name = type.Name + "1";
            workflow.Activities.Add(activity);
        }
        using (var view = new WorkflowView { Size = new Size(400, 400) })
        {
            view.CreateControl();
            view.RootActivity = workflow;
            Assert.Equal(types.Count + 1, view.Designers.Count);
            Assert.IsType<PingDesigner>(view.GetDesigner(workflow.Activities.First(a => a is Ping)));
            using (var bitmap = new Bitmap(view.Width, view.Height))
                view.DrawToBitmap(bitmap, new Rectangle(Point.Empty, view.Size));
        }
    }
}
