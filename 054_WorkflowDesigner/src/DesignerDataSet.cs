using System.Data;

namespace WorkflowDesigner
{
    /// <summary>The designer's typed data set, which the console imports.</summary>
    public class DesignerDataSet : DataSet
    {
    }
}
