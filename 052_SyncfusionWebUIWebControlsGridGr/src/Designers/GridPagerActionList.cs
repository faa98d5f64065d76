/*
 * Supplies the designer actions for the grid pager. Its four editable properties read straight
 * from the pager and write through TypeDescriptor property descriptors, so the designer treats
 * each change like an edit in the property grid. GetSortedActionItems lists them under two headers
 * and may fill in PagingControlID from the first entry of Controls.
 */
using System;
using System.ComponentModel.Design;
using System.Web;
using System.Web.UI;
using System.Xml.Serialization;
using System.Web.UI.WebControls;
using System.ComponentModel;
using System.Web.UI.Design;
using System.Web.UI.Design.WebControls;

using Syncfusion.Design;
using Syncfusion.Web.UI;
using Syncfusion.Web.UI.WebControls.Shared;

using Syncfusion.Web.UI.WebControls.Grid.Grouping;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Designers
{
		public class GridPagerActionList : DesignerActionList
		{
	#region Constructors

			GridPager gridPager;
			DesignerActionUIService designerActionUISvc;
			/// <summary>
			/// A fixed array of 100 slots; slots that are never set stay null.
			/// </summary>
			public string[] ctrlArray=new string[100];
			public GridPagerActionList(GridPager component)
				: base(component)
			{
				
				gridPager = component;
				designerActionUISvc =  GetService(typeof(DesignerActionUIService)) as DesignerActionUIService;
			}
			#endregion
			#region Methods

			/// <summary>
			/// Throws ArgumentException naming the property when the object exposes no property of
			/// that name.
			/// </summary>
			private PropertyDescriptor GetPropertyByName(object obj, String propName)
			{
				PropertyDescriptor prop1 = TypeDescriptor.GetProperties(obj)[propName];
				if (null == prop1)
				{
					throw new ArgumentException("Matching GridGroupingControl property not found!",
						propName);
				}
				return prop1;
			}

			#endregion
			#region Action Methods

			// Wrappers            
		public string[] Controls
		{
			get
			{
				int j=0;
				
				// Only the page's top-level controls are scanned; pagers are skipped, each other
				// ID is passed to PagerUtils.FindControl, and any exception for one control is
				// ignored so the scan goes on.
				foreach( Control pageControl in gridPager.Page.Controls)
				{
					if((pageControl as GridPager) == null)
					{
						try
						{
							IPagingContainer pagingContainer = PagerUtils.FindControl<IPagingContainer>(pageControl.ID, gridPager);
							if (pagingContainer != null)
							{
								ctrlArray.SetValue(pageControl.ID,j);
							}
						}
						catch{}
						
					}
				}
				
				
				return ctrlArray;
			}
		}
        
		public Int32 PageSize
		{
						get
						{
							return gridPager.PageSize;
						}
						
						set
						{
							// Setting through the descriptor rather than the pager property lets
							// the designer see the change.
							PropertyDescriptor prop1 = GetPropertyByName(gridPager, "PageSize");                   
							prop1.SetValue(gridPager, value);

						}
		}

		public String PagingControlID
		{
						get
						{
							return gridPager.PagingControlID;
						}
						
						set
						{
							PropertyDescriptor prop1 = GetPropertyByName(gridPager, "PagingControlID");                   
							prop1.SetValue(gridPager, value);
							
						}
		}

		public String Skin
		{
						get
						{
							return gridPager.Skin;
						}
						
						set
						{
							PropertyDescriptor prop1 = GetPropertyByName(gridPager, "Skin");                   
							prop1.SetValue(gridPager, value);

						}
		}

		public GridPagerItemCollection PagerItems
		{
						get
						{
							return gridPager.PagerItems;
						}
						
						set
						{
							PropertyDescriptor prop1 = GetPropertyByName(gridPager, "PagerItems");                   
							prop1.SetValue(gridPager, value);

						}
		}
        
			#endregion

			#region DesignerActionList

			public override DesignerActionItemCollection GetSortedActionItems()
			{
				DesignerActionItemCollection items = new DesignerActionItemCollection();
                
				items.Add(new DesignerActionHeaderItem("GridPagerItem"));
				items.Add(new DesignerActionHeaderItem("CollectionEditor"));

					// The third argument places the item under the header with the same name.
					items.Add(new DesignerActionPropertyItem("PageSize","Page Size","GridPagerItem","Size of the Page."));
					// Reading the action items as a side effect sets PagingControlID to the
					// container that was found, when no PagingControlID is set yet.
					if (Controls[0]!=null && String.IsNullOrEmpty(PagingControlID))
			 	PagingControlID=Controls[0];
					items.Add(new DesignerActionPropertyItem("PagingControlID", "PagingControl ID", "GridPagerItem", "ID of the PagingControl."));
					items.Add(new DesignerActionPropertyItem("Skin", "Skin", "GridPagerItem", "AutoFormat Skin."));
					// The collection property is listed under the second header, apart from the
					// simple settings.
					items.Add(new DesignerActionPropertyItem("PagerItems", "Pager Items", "CollectionEditor", "Pager Items."));
				return items;
			}
			#endregion
	}
}
