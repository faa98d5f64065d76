/*
 * Supplies the design-time behaviour of the grouping grid web control. Initialize binds the
 * designer to the control and turns on template editing. It then tries to register four assembly
 * types with the host's register-directive service through reflection, and subscribes to component
 * change events so that edits to collection-editor properties refresh the grid's type descriptor.
 * TemplateGroups rebuilds on every read the templates the editor offers, from the table
 * descriptor, its columns, the button bars and the summary rows. NotifyChanges raises a
 * changing/changed pair so the host treats the grid as modified, and GetPersistenceContent raises
 * a shared persistence flag while the base class writes markup.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

using System.Xml.Serialization;
using System.Reflection;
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

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Design
{
	/// <summary>
	/// Designer for GridGroupingControl; it keeps a typed reference to the control in grid, which
	/// WebGridDesignerUtils reads and changes through this designer.
	/// </summary>
	[Syncfusion.Documentation.DocumentationExcludeAttribute]
	public class GridGroupingWebControlDesigner: DataBoundControlDesigner
	{
		
		/// <summary>
		/// Built on the first read of ActionLists and returned unchanged on later reads.
		/// </summary>
		private DesignerActionListCollection actionList;
		private DesignerVerbCollection verbs;
		
		/// <summary>
		/// Obtained at the end of Initialize, where handlers are attached to its changing and
		/// changed events.
		/// </summary>
		IComponentChangeService componentChangeService;
		WebGridDesignerUtils designerUtils;
		/// <summary>
		/// Null until Initialize runs; internal so the verb handlers in WebGridDesignerUtils can
		/// act on the control.
		/// </summary>
		internal GridGroupingControl grid;
	    

		public GridGroupingWebControlDesigner():base()
		{
			// The helper keeps this designer so its handlers can reach grid, GetService and
			// NotifyChanges.
			designerUtils = new WebGridDesignerUtils(this);
		}

		/// <summary>
		/// The as cast yields null when Component is not a GridGroupingControl.
		/// </summary>
		public GridGroupingControl GridControl
		{
			get
			{
				return Component as GridGroupingControl;
			}
		}

		public override string GetDesignTimeHtml(DesignerRegionCollection regions)
		{
			

			// Rendering is refused when the grid sits directly in a TableScroller, because the
			// grid brings its own; only the immediate Parent is tested, and the exception reaches
			// the designer instead of HTML.
			if (GridControl.Parent is Syncfusion.Web.UI.WebControls.Shared.TableScroller)
			{
				throw new Exception("An unhandled exception has occurred - GridGroupingControl has built-in TableScroller and it cannot be placed in another Tablescroller control");
			}

			return base.GetDesignTimeHtml (regions);
       }

        /// <summary>
        /// Gets the list of <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.Designers.GridActionList"/> used for designing purpose for the container.
        /// </summary>
        /// <value> List of <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.Designers.GridActionList"/>.</value>
        /// <seealso cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.Designers.GridActionList"/>
		public override DesignerActionListCollection ActionLists
		{
			get
			{
				// The base list is taken once and the grid action list appended to it, so the grid
				// action list is added a single time however often the property is read.
				if (actionList == null)
				{
					actionList = base.ActionLists;
					actionList.Add(new Syncfusion.Web.UI.WebControls.Grid.Grouping.Designers.GridActionList(this.Component));
				}
				return actionList;
            }
        }

		public override string GetPersistenceContent()
		{
			// The previous value is saved and restored in finally, so the flag returns to its
			// earlier state even when the base call throws, and a nested call cannot clear an
			// outer true.
			bool savedState = DesignerPersistance.IsPersisting;
			try
			{
					DesignerPersistance.IsPersisting = true;
					return base.GetPersistenceContent();
			} 
			finally 
			{
				DesignerPersistance.IsPersisting = savedState;
			}
        }

		public override void InitializeNewComponent(IDictionary defaultValues)
		{
			//Obtain the version info correctly
			string version = this.grid.GetType().Assembly.GetName().Version.ToString();
			// The version of the assembly that defines the grid's type is inserted into all four
			// Register directives; this reads grid, so Initialize must already have run.
			string registerTagInfo = string.Format(@"
<%@ Register TagPrefix=""ssw"" Namespace=""Syncfusion.Web.UI.WebControls.Shared"" Assembly=""Syncfusion.Shared.Web, Version={0}, Culture=neutral, PublicKeyToken=3d67ed1f87d44c89"" %>
<%@ Register TagPrefix=""ssb"" Namespace=""Syncfusion.Styles"" Assembly=""Syncfusion.Shared.Base, Version={0}, Culture=neutral, PublicKeyToken=3d67ed1f87d44c89"" %>
<%@ Register TagPrefix=""sgw"" Namespace=""Syncfusion.Windows.Forms.Grid"" Assembly=""Syncfusion.Grid.Windows, Version={0}, Culture=neutral, PublicKeyToken=3d67ed1f87d44c89"" %>
<%@ Register TagPrefix=""sgb"" Namespace=""Syncfusion.Grouping"" Assembly=""Syncfusion.Grouping.Base, Version={0}, Culture=neutral, PublicKeyToken=3d67ed1f87d44c89""%>", version);

			// The box blocks until the user dismisses it; base initialization runs only
			// afterwards.
			MessageBox.Show(
				"Add the following Register directives to the top of the aspx file to enable the designer reference the types in the corresponding assemblies.\r\n" + registerTagInfo,
				"Grid.Grouping.Web Register tag information:");

			base.InitializeNewComponent (defaultValues);
		}

		public override void Initialize(IComponent component) 
		{
			base.Initialize(component);
			// The direct cast throws InvalidCastException if the designer is attached to any other
			// component type.
			grid = (GridGroupingControl) this.Component;

			grid.ControlDesigner = this;
            // Template editing must be on for the host to offer the groups built in
            // TemplateGroups.
            this.SetViewFlags(ViewFlags.TemplateEditing, true);

			// Try catch block to fix bug 17955
			try
			{
				//  Get the RegisterDirectiveService and all the methods required
				IDesignerHost host = component.Site.Container as IDesignerHost; 
				// Each step of this reflection chain can yield null or throw when the host lacks
				// the expected members; the empty catch absorbs that, so registration is
				// best-effort and initialization continues.
				System.ComponentModel.Design.IDesigner rootDesigner = host.GetDesigner(host.RootComponent); 
				
				// Get the type of rootDesigner class
				Type rootType = rootDesigner.GetType(); 

				//Get the RegisterDirectiveService property information
				PropertyInfo rValue = rootType.GetProperty("RegisterDirectiveService",BindingFlags.NonPublic|BindingFlags.Instance); 
				
				//Get the property value
				object rService = rValue.GetValue(rootDesigner, null); 

				//Get the services type
				Type t = rService.GetType(); 

				//Get the method information for EnsureCustomControlRegisterDirective
				MethodInfo m = t.GetMethod("Microsoft.VisualStudio.Web.WebForms.IRegisterDirectiveService.EnsureCustomControlRegisterDirective", BindingFlags.NonPublic|BindingFlags.Instance);
				
				//Add assembly reference from which the type of the design time object is created
				if (m != null)
				{
					// Each call asks the host to ensure a Register directive for the assembly that
					// contains the given type; this happens only when the method was found.
					m.Invoke(rService, new Object[] { typeof(Syncfusion.Web.UI.WebControls.Shared.SelectionMode) }); 
					m.Invoke(rService, new Object[] { typeof(Syncfusion.Styles.StyleInfoBase) }); 
					m.Invoke(rService, new Object[] { typeof(Syncfusion.Windows.Forms.Grid.GridStyleInfo) }); 
					m.Invoke(rService, new Object[] { typeof(Syncfusion.Grouping.Table) }); 
				}
			}
			catch(Exception)
			{
			}

			// The direct cast assumes the host offers this service; the handlers below subscribe
			// to it.
			componentChangeService = (IComponentChangeService) GetService(typeof(IComponentChangeService));
			componentChangeService.ComponentChanging += new ComponentChangingEventHandler (componentChangeService_ComponentChanging);
			componentChangeService.ComponentChanged += new ComponentChangedEventHandler (componentChangeService_ComponentChanged);
		}

		/// <summary>
		/// Runs before a change, so it reads the member's old value; the changed handler reads the
		/// new one, and both go to ForceRefill so either value can trigger a refresh.
		/// </summary>
		private void componentChangeService_ComponentChanging(object sender, ComponentChangingEventArgs e)
		{
			if (e.Member != null && e.Component != null)
			{
				// The member is looked up by name among the component's properties; when none
				// matches, pd is null and nothing happens.
				PropertyDescriptor pd = TypeDescriptor.GetProperties(e.Component)[e.Member.Name];

				if (pd != null)
				{
					object value = pd.GetValue(e.Component);
					ForceRefill(value);
				}	
			}
		}
		private void componentChangeService_ComponentChanged(object sender, ComponentChangedEventArgs e)
		{
			if (e.Member != null && e.Component != null)
			{
				PropertyDescriptor pd = TypeDescriptor.GetProperties(e.Component)[e.Member.Name];

				if (pd != null)
				{
					object value = pd.GetValue(e.Component);
					ForceRefill(value);
				}	
			}
		}

		/// <summary>
		/// Values of any other type become null through the as cast and fail the is test, so only
		/// values implementing IInsideCollectionEditorProperty with InsideCollectionEditor true
		/// cause a refresh.
		/// </summary>
		private void ForceRefill(object PropertyObj)
		{
			// Refill if the ref has changed ...
			IInsideCollectionEditorProperty ice = PropertyObj as IInsideCollectionEditorProperty;

			if (ice is IInsideCollectionEditorProperty && ice.InsideCollectionEditor)
			{
				// Refresh drops cached property information for the grid, so property browsers
				// read it again.
				TypeDescriptor.Refresh(GridControl);
			}
		}

		/// <summary>
		/// Lets other classes of the assembly, such as WebGridDesignerUtils, call the base
		/// GetService.
		/// </summary>
		internal object GetService(Type serviceType)
		{
			return base.GetService(serviceType);
		}

		#region AutoFormat
		public override DesignerAutoFormatCollection AutoFormats
		{
			get
			{
				// The auto-format list comes from the grid's own implementation each time it is
				// read.
				return this.GridControl.OwnAutoFormatImpl.GetDesignerAutoFormats();
			}
		}
		#endregion

		/// <summary>
		/// Built anew on each read, so columns, bars or summary rows added since the last read
		/// appear; groups follow a fixed order: item templates, control templates, one per column,
		/// all bars, one per bar, one per summary row.
		/// </summary>
		public override TemplateGroupCollection TemplateGroups
		{
			get
			{
				// base.TemplateGroups gives a copy of template group collection with the defaults
				TemplateGroupCollection collection = base.TemplateGroups;

				// templates for head, body and foot 
				TemplateGroup tgrpBHF = new TemplateGroup("&Item Templates");
				// Each definition ties a template name to the property of the same name on the
				// object passed, here the table descriptor.
				tgrpBHF.AddTemplateDefinition(new TemplateDefinition(this, "HeaderTemplate", GridControl.TableDescriptor, "HeaderTemplate"));
				tgrpBHF.AddTemplateDefinition(new TemplateDefinition(this, "ItemTemplate", GridControl.TableDescriptor, "ItemTemplate"));
				tgrpBHF.AddTemplateDefinition(new TemplateDefinition(this, "EditItemTemplate", GridControl.TableDescriptor, "EditItemTemplate"));
				tgrpBHF.AddTemplateDefinition(new TemplateDefinition(this, "GroupItemTemplate", GridControl.TableDescriptor, "GroupItemTemplate"));
				tgrpBHF.AddTemplateDefinition(new TemplateDefinition(this, "PreviewTemplate", GridControl.TableDescriptor, "PreviewTemplate"));
				tgrpBHF.AddTemplateDefinition(new TemplateDefinition(this, "FooterTemplate", GridControl.TableDescriptor, "FooterTemplate"));
				tgrpBHF.AddTemplateDefinition(new TemplateDefinition(this, "FormModeTemplate", GridControl.TableDescriptor, "FormModeTemplate"));

				collection.Add(tgrpBHF);

				// templates for controls.
				TemplateGroup tgrpControls = new TemplateGroup("&Control Templates");
				
				tgrpControls.AddTemplateDefinition(new TemplateDefinition(this, "RowBtnTemplate", GridControl.TableDescriptor, "RowBtnTemplate"));
				tgrpControls.AddTemplateDefinition(new TemplateDefinition(this, "ExpandBtnTemplate", GridControl.TableDescriptor, "ExpandBtnTemplate"));
				collection.Add(tgrpControls);

				// templates for columns
				GridColumnDescriptorCollection gcdc = GridControl.TableDescriptor.Columns;
				for(int i=0;i<gcdc.Count;i++)
				{
					// The index is zero-based, so the third column (i = 2) gives the group name
					// "Column &2 Templates".
					string colTemplatesName = string.Format("Column &{0} Templates", i);
					TemplateGroup tgrpColumn = new TemplateGroup(colTemplatesName);
					GridColumnDescriptor gcd = gcdc[i];
					tgrpColumn.AddTemplateDefinition(new TemplateDefinition(this, "HeaderTemplate", gcd, "HeaderTemplate"));
					tgrpColumn.AddTemplateDefinition(new TemplateDefinition(this, "ItemTemplate", gcd, "ItemTemplate"));
					tgrpColumn.AddTemplateDefinition(new TemplateDefinition(this, "EditItemTemplate", gcd, "EditItemTemplate"));
					tgrpColumn.AddTemplateDefinition(new TemplateDefinition(this, "FooterTemplate", gcd, "FooterTemplate"));
					collection.Add(tgrpColumn);
				}

				// templates for buttonbars and buttonbar buttons

				// Buttonbar template group
				TemplateGroup tgrpButtonbarDefault = new TemplateGroup("Button Template (All Bars)");
				// Bound to the grid itself rather than a single bar, so these templates serve
				// every bar.
				tgrpButtonbarDefault.AddTemplateDefinition(new TemplateDefinition(this, "ButtonTemplate", GridControl, "ButtonTemplate"));
				tgrpButtonbarDefault.AddTemplateDefinition(new TemplateDefinition(this, "GroupDropAreaTemplate", GridControl, "GroupDropAreaTemplate"));
				collection.Add(tgrpButtonbarDefault);

				// per buttonbar templates
				int buttonBarIndex=-1;

				// The counter starts at -1 and is raised before use, so the first bar is numbered
				// 0.
				foreach (ButtonBar buttonBar in GridControl.ButtonBars)
				{
					buttonBarIndex++;
					TemplateGroup tg = new TemplateGroup( string.Format("ButtonBar {0} Template", buttonBarIndex));
					tg.AddTemplateDefinition(new TemplateDefinition(this, "ButtonTemplate", buttonBar, "ButtonTemplate"));
					
					foreach (ButtonBarItem barItem in buttonBar.BarItems)
					{
						// One definition per bar item, named after its item type; two items of the
						// same type give two definitions with the same name.
						tg.AddTemplateDefinition(new TemplateDefinition(this, barItem.ButtonBarItemType.ToString(), buttonBar, barItem.ButtonBarItemType.ToString()));
					}
					collection.Add(tg);
				}

				// summary rows templates
				buttonBarIndex =-1;

				foreach(GridSummaryRowDescriptor gsrd in this.GridControl.TableDescriptor.SummaryRows)
				{
					buttonBarIndex++;
					TemplateGroup tg = new TemplateGroup( string.Format("SummaryRow {0} Template", buttonBarIndex));
					
					foreach(GridSummaryColumnDescriptor gscd in gsrd.SummaryColumns)
					{
						// Each summary column's name becomes both the template name and the
						// property name looked up on the summary row descriptor.
						tg.AddTemplateDefinition(new TemplateDefinition(this, gscd.Name, gsrd, gscd.Name));
					}
					collection.Add(tg);
				}

				return collection;

			}
		}

		public void NotifyChanges()
		{
			// A null member descriptor reports a change of the whole component rather than of one
			// property.
			this.NotifyChanges(null);
		}
		public void NotifyChanges(System.ComponentModel.MemberDescriptor memDescriptor)
		{
			// according to http://www.microsoft.com/technet/itsolutions/prodtech/VisualStudio/tips/nomoreplo.mspx
			// this is all that is required in vs.net 2003.

			IComponentChangeService s = GetService(typeof(IComponentChangeService)) as IComponentChangeService;
			if (s != null)
			{
				// Changing and changed are raised back to back with no old or new values, which is
				// enough for the host to treat the component as modified.
				s.OnComponentChanging(Component, memDescriptor);
				s.OnComponentChanged(Component, memDescriptor,null,null);
			}
		}
	}
}
