/*
 * Holds the grid pager's designer, which adds GridPagerActionList to the pager's designer actions,
 * and a property descriptor that presents one TableDescriptor as a property of
 * GridGroupingControl. The descriptor ignores the component passed to it and works on the table
 * descriptor it was built with. Reset and serialization are offered only while that table
 * descriptor reports modifications.
 */
using System;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

using System.Xml.Serialization;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.Design;
using System.Web.UI.Design.WebControls;
using System.Resources;

using Syncfusion.Design;
using Syncfusion.Grouping;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Web.UI;
using Syncfusion.Web.UI.WebControls;
using Syncfusion.Web.UI.WebControls.Shared;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Designers;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Design
{
	public class GridPagerDesigner : ControlDesigner	
	{
	#region Constructors
		public GridPagerDesigner()
            : base()
		{
		}

	#endregion

    #region Fields

        private DesignerActionListCollection m_ActionLists;
        internal GridPager gridPager;

    #endregion

        public override DesignerActionListCollection ActionLists
        {
            get
            {
            // Built on first read from the base list plus a pager action list; the cast throws if
            // the component is not a GridPager.
            if (m_ActionLists == null)
            {
                m_ActionLists = base.ActionLists;
                m_ActionLists.Add(new GridPagerActionList((GridPager)Component));
            }

            return m_ActionLists;
            }
        }


	}
	internal class GridTableDescriptorPropertyDescriptor : PropertyDescriptor
	{
		TableDescriptor sip;
		string name;

		public GridTableDescriptorPropertyDescriptor(string name, TableDescriptor sip, Attribute[] attributes): base(name,attributes)
		{
			this.sip=sip;
			this.name=name;
		}

		#region PropertyDescriptor members overrides

		/// <summary>
		/// Reset is offered only while the table descriptor reports modifications;
		/// ShouldSerializeValue uses the same test, so an unmodified descriptor is not written out.
		/// </summary>
		public override bool CanResetValue(object comp)
		{
			return sip.GetModified();
		}

		public override object GetValue(object comp)
		{
			// Returns the stored descriptor whatever comp is passed.
			return sip;
		}

		public override void ResetValue(object comp)
		{
			sip.ResetTableDescriptor();
		}

		public override void SetValue(object comp, object value)
		{
			
		}

		public override bool ShouldSerializeValue(object comp)
		{
			return sip.GetModified();
		}

		public override Type ComponentType
		{
			get
			{
				return typeof(GridGroupingControl);
			}
		}

		public override string DisplayName
		{
			get
			{
				return name;
			}
		}

		public override bool IsReadOnly
		{
			get
			{
				return false;
			}
		}

		public override Type PropertyType
		{
			get
			{
				// Uses the runtime type, so a subclass of TableDescriptor reports its own type.
				return sip.GetType();
			}
		}

	#endregion
	}
}
