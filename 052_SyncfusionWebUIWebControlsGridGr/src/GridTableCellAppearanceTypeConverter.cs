/*
 * Builds the expandable property list that designers and property grids show for a
 * GridTableCellAppearance. When the appearance has a PropertyFilter, the list is narrowed to those
 * names and put in their order; otherwise all of the type's properties are returned.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping 
{
    using System;
    using System.Collections;
    using System.ComponentModel;
    using System.Drawing.Design;
    using System.Reflection;
    using System.Web;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    using System.Security.Permissions;

    /// <summary>
    /// The typeconverter for the GridTableCellAppearance
    /// </summary>

    public class GridTableCellAppearanceTypeConverter : ExpandableObjectConverter
    {
        public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
        {
            // Descriptors come from the value's runtime type, so value must not be null.
            PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(value.GetType(), attributes);
            GridTableCellAppearance appr = value as GridTableCellAppearance;

            if (appr != null && appr.PropertyFilter != null)
            {
                ArrayList sortedList = new ArrayList();

                // The result follows the filter's order, and a name listed twice appears twice.
                foreach (string name in appr.PropertyFilter)
                {
                    sortedList.Add(pdc[name]);
                }

                return new PropertyDescriptorCollection(sortedList.ToArray(typeof(PropertyDescriptor)) as PropertyDescriptor[]);
            }

            return pdc;
        }

        /// <summary>
        /// Returning true tells callers that GetProperties can be called, so the value shows as
        /// expandable.
        /// </summary>
        public override bool GetPropertiesSupported(ITypeDescriptorContext context)
        {
            return true;
        }
    }
}
