using System.Drawing;
using System.Web.UI;
using Syncfusion.Web.UI.WebControls.Shared;
using System.ComponentModel;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>
    /// Represents the derived class of ImageButtonControl
    /// </summary>
    [ToolboxItem(false)]
    internal class RowButtonControl : ImgButtonControl
    {
        /// <summary>
        /// Method to handle before outer table is rendered.
        /// </summary>
        /// <param name="writer">Html text writer instance.</param>
        protected override void OnBeforeRenderOuterTable(HtmlTextWriter writer)
        {
            // The outer table always fills the full height of its container, so the button
            // stretches to the row it sits in.
            writer.AddAttribute(HtmlTextWriterAttribute.Height, "100%");
            // A percentage width is replaced by 100%, so the button fills its cell. A fixed width
            // such as 80px is written as is.
            writer.AddAttribute(HtmlTextWriterAttribute.Width, Width.Type != System.Web.UI.WebControls.UnitType.Percentage ? Width.ToString() : "100%");
        }

        /// <summary>
        /// Method to Handle Before outer Table Data is Rendered
        /// </summary>
        /// <param name="writer">Html Text Writer Instance</param>
        protected override void OnBeforeRenderOuterTableData(HtmlTextWriter writer)
        {
            // An empty BorderColor writes no border-color style, so the border colour is left to
            // the stylesheet.
            if (!BorderColor.IsEmpty)
            {
                writer.AddStyleAttribute("border-color", ColorTranslator.ToHtml(BorderColor));
            }
        }
    }
}
