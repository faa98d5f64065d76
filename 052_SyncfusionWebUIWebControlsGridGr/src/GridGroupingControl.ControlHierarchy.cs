/*
 * Builds the grid's server-side control tree and the client script hooks that go with it, and
 * leaves rendering itself to the rest of the control. CreateControlHierarchy drives the work: it
 * saves the sort order, resets per-build state, then creates the button bar tables. Next it builds
 * either a paged HTML table from the grouping engine's display elements or a single form-edit
 * cell. It then wires up the scroller, restores the sort order and raises BeforeRender. Each HTML
 * table gets a "tdid" path of relation names, which also keys htTablesByTdid. headerSamples keeps
 * one header cell per table and column, and RenderDraggingHeader later copies that cell into a
 * draggable div.
 */
#region Using directives

using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Web;
using System.Web.Caching;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using Syncfusion.Grouping;
using Syncfusion.Styles;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Shared;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.ComponentModel.Design.Serialization;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.Design;
using System.Resources;
using Syncfusion.Diagnostics;
using Syncfusion.Web.UI.WebControls.Grid.Grouping;
using Syncfusion.Web.UI.WebControls.Shared.Common.Design;
using Syncfusion.Collections;
using TableCell=System.Web.UI.WebControls.TableCell;
using TableRow=System.Web.UI.WebControls.TableRow;
using ScrollBars=System.Windows.Forms.ScrollBars;
#endregion

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	#region GridGroupingControl
	/// <summary>
	/// GridGroupingControl
	/// </summary>
	public partial class GridGroupingControl
	{
		#region Helper functions
		/// <summary>
		/// Writes a div that copies the sample header cell stored for this column, for use as the
		/// dragging header. Nothing is written when the table has no sample cells; when only this
		/// column has none, the id and script hooks are still registered but no div is written.
		/// </summary>
		private void RenderDraggingHeader( System.Web.UI.HtmlTextWriter writer, GridTable table, GridColumnDescriptor gcd, 
			TableItemStyle draggingHeaderStyle )
		{
			Hashtable htSampleCols = headerSamples[ table ] as Hashtable;
			if ( htSampleCols == null )
				return;
			
			
			// The element id joins RenderID and the column's drag key with "+", so each table and
			// column pair gets its own client element.
			writer.AddAttribute ("id",RenderID + "+" + Utils.GetDragHeaderKey (table, gcd) );
			string jsElementName = RenderID + "+" + Utils.GetDragHeaderKey (table, gcd);
			Scripter.AddElementID(jsElementName );

			// Mouse handlers are attached only when the control is enabled; a disabled grid still
			// gets the hidden-element attributes and the copied markup.
			if ( Enabled )
			{
				// Stops text selection while the header is dragged: onselectstart for one browser
				// family, -moz-user-select for Mozilla.
				Scripter.AddElementEvent( jsElementName, "onselectstart","return false;",true );
				Scripter.AddStyleAttribute( jsElementName, "-moz-user-select","none" );

				// Mouse Interacrion Event startS
				Scripter.AddElementEvent( jsElementName, "onmouseout","OnDragHeaderMouseOut(event)",false );
				Scripter.AddElementEvent( jsElementName, "onmouseup","OnDragHeaderMouseUp(event)",false );

				// Mouse Hot Tracking handlings if enabled and in Flat style
                if (HotTrack && FlatStyle && Enabled)
				{
					// In flat style with hot tracking, the drag header reuses the header
					// mouse-move handler and starts dragging on mouse down.
					Scripter.AddElementEvent( jsElementName, "onmousemove","OnHeaderMouseMove(event, false, false, \"\", \"\")",false );
					Scripter.AddElementEvent( jsElementName, "onmousedown","OnDHMDown(event)",false );
				} // Mouse Interacrion Event ends
			}

			RenderUtils.AddHiddenElementAttributes( jsElementName, Scripter);
			TableCell cell = htSampleCols[ gcd.Name ] as TableCell;
			
			if ( cell != null )
			{
				// The dragging style is emitted on the wrapping div; the cell's own attributes are
				// not, only its child controls.
				draggingHeaderStyle.AddAttributesToRender( writer );
				writer.RenderBeginTag( HtmlTextWriterTag.Div );
				
				// copy the column header cell structure to div
				for ( int i = 0; i < cell.Controls.Count; i++ )
				{
					string curBackColor=null;
					string curBorderColor=null;
                    	
					// Child controls that are not WebControls are rendered without the color swap.
					WebControl wc = cell.Controls[i] as WebControl;
					if ( wc != null ) 
					{
						// The current inline background color is saved so it can be registered
						// again once this child has been rendered.
						curBackColor= wc.Style[HtmlTextWriterStyle.BackgroundColor];
						Scripter.AddElementID( wc.ClientID );
						Scripter.AddStyleAttribute( wc.ClientID, "background-color", ColorTranslator.ToHtml(DraggingHeaderBackColor));
						// The border color is swapped only when a dragging border color is set and
						// the grid is in flat style; the restore step below checks the same
						// condition.
						if ( ! DraggingHeaderBorderColor.IsEmpty && FlatStyle )
						{
							curBorderColor= wc.Style[HtmlTextWriterStyle.BorderColor];
							Scripter.AddStyleAttribute( wc.ClientID, "border-color", ColorTranslator.ToHtml(DraggingHeaderBorderColor));
						}
					}

					// Only non-flat hot-tracked headers are HeaderControls whose CSS class must be
					// swapped; in other cases hc stays null and the class is left alone.
					HeaderControl hc = !FlatStyle && HotTrack ? cell.Controls[i] as HeaderControl : null;
					string hcCssClass="";
					if ( hc != null ) 
					{
						// The header's own CSS class is kept so it can be put back after
						// rendering, so the real header cell keeps its normal look.
						hcCssClass= hc.CssClass;
						// prepare css classes for dragging header...
						hc.CssClass = RenderID + "DH";
					}
					
					// Renders the child while the dragging class and colors are in effect, so the
					// div looks like a dragged header.
					cell.Controls[i].RenderControl( writer );	

					if ( hc != null ) 
					{
						// Puts the header's class back right after rendering; the control keeps
						// the copy's class if this line is skipped.
						hc.CssClass = hcCssClass;
					}

					if ( wc != null ) 
					{
						// Registers the color values read before rendering again for the same
						// client id.
						Scripter.AddStyleAttribute( wc.ClientID, "background-color", curBackColor);
						if ( ! DraggingHeaderBorderColor.IsEmpty && FlatStyle )
						{
							Scripter.AddStyleAttribute( wc.ClientID,"border-color", 
								curBorderColor );

						}

					}				
				}				
				writer.RenderEndTag();	// End the Div Tag 
				writer.WriteLine("");
			}
		}
		/// <summary>
		/// Records the first header cell seen for each table and column; later calls for the same
		/// column name leave the stored cell unchanged.
		/// </summary>
		private void AddSampleColHeaderCell( GridTable table, GridColumnDescriptor gcd, TableCell cell )
		{
			if ( headerSamples[ table ] == null )
				headerSamples[ table ] = new Hashtable();
			Hashtable htSampleCols = headerSamples[ table ] as Hashtable;
			if ( htSampleCols[ gcd.Name ] == null )
				htSampleCols[ gcd.Name ] = cell;
		}

		/// <summary>
		/// True only with a current record, editing on, and a form edit mode other than Normal; the
		/// null check runs first because CurrentFormEditMode reads the current record.
		/// </summary>
		private bool IsInFormEditMode( )
		{
			return CurrentTable.CurrentRecord != null && IsEditing 
				&& CurrentFormEditMode() != TableEditMode.Normal;
		}

		/// <summary>
		/// Covers the two inline form modes. Like the helpers below, it needs
		/// CurrentTable.CurrentRecord to be non-null.
		/// </summary>
		private bool IsInlineFormEditMode( )
		{
			TableEditMode fem = CurrentFormEditMode();
			return (	 fem == TableEditMode.UseInlineForm 
				||   fem == TableEditMode.UseInlineTemplateForm );
		}

		/// <summary>
		/// The edit mode and templates come from the table descriptor of the current record's
		/// parent table, so nested records use their own table's settings.
		/// </summary>
		private TableEditMode CurrentFormEditMode( )
		{
			return 	((GridTableDescriptor)CurrentTable.CurrentRecord.ParentTableDescriptor).FormEditMode;
		}

		private System.Web.UI.ITemplate CurrentFormEditTemplate( )
		{
			return ((GridTableDescriptor)CurrentTable.CurrentRecord.ParentTableDescriptor).FormModeTemplate;
		}

		private System.Web.UI.ITemplate CurrentInlineFormEditTemplate( )
		{
			return ((GridTableDescriptor)CurrentTable.CurrentRecord.ParentTableDescriptor).InlineFormModeTemplate;
		}
		#endregion

		/// <summary>
		/// Ensures that all children are created.
		/// </summary>
		protected override void EnsureChildControls()
		{
			base.EnsureChildControls();
		}

		/// <summary>
		/// Controls must exist early when editing or when any template could hold controls that
		/// need postback state.
		/// </summary>
		private bool ShouldCreateChildrenOnLoad( )
		{
			return ( IsEditing || AreTemplatesAvailable() );
		}

		/// <summary>
		/// Checks the button template, the top-level table descriptor, every child-kind relation's
		/// descriptor, then each button bar; the first match returns true. Only one level of child
		/// relations is checked here.
		/// </summary>
		private bool AreTemplatesAvailable( )
		{
			if (ButtonTemplate != null)
				return true;
			if ( Table != null )
			{
				GridTableDescriptor td = Table.TableDescriptor;
				if ( td.AreTemplatesAvailable() )
					return true;
                foreach (RelationDescriptor rd in td.Relations)
				{
                    GridRelationDescriptor grd = (GridRelationDescriptor)rd;
					if ( grd.RelationKind == RelationKind.Child 
						&& grd.ChildTableDescriptor.AreTemplatesAvailable() )
						return true;
				}
			}

			// check if button bar has templates...
			foreach ( ButtonBar bar in ButtonBars )
			{
				if( bar.AreTemplatesAvailable())
					return true;
			}
			return false;
		}
		/// <summary>
		/// Rebuilds the tree without losing user input: values are saved before clearing and pushed
		/// back after creating. Both steps are skipped when the table is dirty, so the rebuilt
		/// controls show fresh data.
		/// </summary>
		private void RecreateControlHierarchy()
		{
			if ( ! CurrentTable.TableDirty )
				SaveControlValues();

			ClearControlHierarchy();
			CreateControlHierarchy();

			if ( ! CurrentTable.TableDirty )
				UpdateControlValues();
		}

		/// <summary>
		/// Creates the arguments used to page and sort the data source.
		/// </summary>
		/// <returns>The select arguments.</returns>
		protected override System.Web.UI.DataSourceSelectArguments CreateDataSourceSelectArguments()
		{
			// A new argument object is built on each call. With no paging support it keeps its
			// defaults.
			System.Web.UI.DataSourceSelectArguments dsa = new System.Web.UI.DataSourceSelectArguments();

			System.Web.UI.DataSourceView data = GetData();
			// Paging starts at a 0-based row: PageSize 10 and CurrentPage 3 give StartRowIndex 20.
			if ( data.CanPage )
			{
				// When the source can count rows, it is asked for the total and for one page, and
				// the grid's sort columns are passed along.
				if ( data.CanRetrieveTotalRowCount )
				{
					dsa.RetrieveTotalRowCount = true;
					dsa.MaximumRows = this.PageSize;
					
			        // Sorted columns A ascending and B descending build "A,B DESC,", which becomes
			        // "A,B DESC" after the trailing comma is trimmed.
			        if (TableDescriptor.SortedColumns.Count > 0)
			        {
				        string str = string.Empty;
				        foreach (Syncfusion.Grouping.SortColumnDescriptor sc in this.TableDescriptor.SortedColumns)
				        {
					        str = str + sc.Name;
					        if (sc.SortDirection == System.ComponentModel.ListSortDirection.Descending)
					        {
						        str = str + " DESC";
					        }
					        str = str + ",";
				        }
				        dsa.SortExpression = str.TrimEnd(new char [] {','});
			        }
				}
				else
				{
					// -1 marks that no row limit is passed when the total count can't be
					// retrieved.
					dsa.MaximumRows = -1;
				}

				// startrowindex is 0-based
				dsa.StartRowIndex = PageSize * (CurrentPage-1);
			}

			return dsa;
		}
		/// <summary>
		/// Create the control hierarchy
		/// </summary>
		public virtual void  CreateControlHierarchy()
		{
			// Sorted columns are saved before the early return, and RestoreSortedColumn at the end
			// reloads them.
			StoreSortedColumns();
			// m_bControlsCreated makes the build run once; it is set to true below before any
			// child is added.
			if ( m_bControlsCreated )
				return;
  
			// With auto format, design time copies the whole format appearance, while run time
			// only fills properties that are not already set.
			if ( UseAutoFormat )
			{
				GridAutoFormatSettingBase afStyle = OwnAutoFormatImpl.GetCurrentAutoFormat();
				if ( DesignTime )
				{
					Appearance.InitializeFrom(afStyle.Appearance);
				}
				else
				{
					Appearance.ModifyAppearance( afStyle.Appearance, StyleModifyType.TakeUnsetProperties );
				}
			}
			else if(DesignTime)
			{
					GridTableOptionsStyleInfo.Reset();
					GridTableOptionsStyleInfo go = GridTableOptionsStyleInfo.Default;
					Appearance.Reset();
			}

			// Resources, the engine and the current element must be ready before tables are built
			// from the grouping engine.
			this.ResolveResourceFiles();

			this.EnsureEngineInit();

			EnsureCurrentElement();

			// Clears state left by a previous build: the sample header cells, table map, page info
			// and form cell all belong to this build.
			_currentRow = null;
			this.visibleSelectedRows.Clear();
			this.headerSamples.Clear();
			this.pic = null;
			this.htTablesByTdid.Clear();
			this.curFormEditCell = null;
			this.topLevelTable = null;
			this.nestedTableRendered = false;
			this.m_bControlsCreated = true;

			//Render header buttonbar based on position
			for ( int i = 0; i < ButtonBars.Count; i++)
			{
				// Only the first visible bar placed above the grid creates the upper table; the
				// loop then stops. The bars are added to it in the footer loop below.
				if( ((ButtonBar)ButtonBars[i]).Visible )
					if ( ((ButtonBar)ButtonBars[ i ]).RelativePosition == RelativePosition.AboveGrid )
					{
						if (this.tableButtonBarUp == null)
						{
							this.tableButtonBarUp = new Table();
							this.Controls.Add(this.tableButtonBarUp);
							break;
						}
					}
			}
			// The normal table is built unless a non-inline form edit is active; inline forms are
			// rendered inside the normal table.
			if ( ! this.IsInFormEditMode() || this.IsInlineFormEditMode() )
			{
				// normal grid behaviour
				bool render = true;
				// CreateWebTable sets render to false when it wraps the table in a TableScroller,
				// which then owns the table's placement.
				this.topLevelTable = this.CreateWebTable(
					Table.TopLevelGroup,
					false,
					out render,
					this.ClientID + "~OT~");
				// The server ID gets the same "~OT~" suffix that the client id passed above uses.
				this.topLevelTable.ID = this.ID + "~OT~";
				if ( render )
					// top-level table is written out normally
					this.Controls.Add( this.topLevelTable );
				else
				{
					// top-level table is added within a scrollable table
					this.tableScroller.Controls.Add( this.topLevelTable );
				}
				// The group drop area is set up before the rows are filled in.
				if ( ShowGroupDropArea )
				{
					InitializeGroupDropArea( topLevelTable, Table );
				}

				// The current element is scrolled into view before page info is computed from it.
				this.EnsureCurrentElementVisible();
				this.InitHtmlTableFromGridTable( 
					this.topLevelTable,
					Table,
					Table.TopLevelGroup,
					CurrentPage,
					PageSize
					);

				// release scroller
				if ( ! render )
					tableScroller.Controls.Remove( this.topLevelTable );
			} 
			else
			{
				// Full-form edit: the grid shows only one form cell for the current record, with
				// its display index used as the row index.
				Record r = CurrentTable.CurrentRecord;
				CurrentRow = new GridRow( r, r.ParentTable as GridTable, this, r.ParentChildTable.DisplayElements.IndexOf( r ) );
				GridFormEditCell curTd = new GridFormEditCell(r );
				this.curFormEditCell = curTd;
				this.topLevelTable = new Table();
				this.topLevelTable.Rows.Add(new TableRow());
				this.topLevelTable.Rows[0].Cells.Add(curTd);

				this.Controls.Add( this.topLevelTable );

				System.Web.UI.ITemplate curTemp = CurrentFormEditTemplate();
				// The template form is used only when that mode is set and a template exists;
				// other cases use the default generated form.
				if ( this.CurrentFormEditMode() == TableEditMode.UseTemplateForm
					&& curTemp != null )
				{
					curTemp.InstantiateIn( curTd );
					curTd.DataBind();
				}
				else
				{
					InitDefaultEditModeForm( );
				}
			}
			// Render footer buttonbar based on position
			for ( int i = 0; i < ButtonBars.Count; i++)
			{
				// The lower table is created once any visible bar exists, and each visible bar
				// then goes to the lower or upper table by its position.
				if( ((ButtonBar)ButtonBars[i]).Visible)
				{
					if (this.tableButtonBarDown == null)
					{
						this.tableButtonBarDown = new Table();
						this.Controls.Add(this.tableButtonBarDown);
					}
					AddButtonBarRow( 
						((ButtonBar)ButtonBars[ i ]).RelativePosition == RelativePosition.BelowGrid ? this.tableButtonBarDown : this.tableButtonBarUp,
						(ButtonBar)ButtonBars[ i ] );
				}
			}

			// Paging containers are set after the button bars have been added.
			SetPagingContainers();

			// tableScroller is assigned only when a top-level table had a Width or Height at run
			// time.
			if ( tableScroller != null )
			{
				// if frozen cols/rows is on...
				if(Page.Request.Browser.Browser=="Firefox")
				{
					// Firefox sizes the inner table to 100% in each set dimension; other browsers
					// get auto width and height.
					if ( Width != Unit.Empty )
						topLevelTable.Width = Unit.Percentage(100d);

					if ( Height != Unit.Empty )
						topLevelTable.Height = Unit.Percentage(100d);
				}
				else
				{
					topLevelTable.Style.Add( HtmlTextWriterStyle.Width,"auto");
					topLevelTable.Style.Add( HtmlTextWriterStyle.Height,"auto");
				}
				// Frozen rows and columns are turned off when a nested table was rendered.
				if ( nestedTableRendered )
				{
					tableScroller.FrozenCols = 0;
					tableScroller.FrozenRows = 0;
				}
				// Scroller children are built after the table holds its rows, then the scroll
				// position restore flag is passed on.
				tableScroller.EnsureChildControls();	
				tableScroller.ShouldRestoreScrollPosition = m_bShouldRestoreScrollPosition;	
				if ( EnsureCurrentRowVisibility )
				{
					ScrollToCurrentRecord( );
				}
			}
			RestoreSortedColumn();
			

			// Edit-element events are created only at run time and not during the load-phase
			// build.
			if(!DesignTime&&!isOnLoad)
			{
				//call the EventHandler to create all event in the edit elements in grid//
				createEEHidden(CellTypesCollection);
			}
            

			// BeforeRender fires last, once the whole tree exists, so handlers can change any
			// created control.
			OnBeforeRender( EventArgs.Empty );
		}

		/// <summary>
		/// Emits only the id attribute set to ClientID; the base implementation is not called here.
		/// </summary>
		protected override void AddAttributesToRender(HtmlTextWriter writer)
		{
			writer.AddAttribute ("id",ClientID);
		}
		/// <summary>
		/// Reloads the sort order saved by StoreSortedColumns, so sort changes made while building
		/// do not persist.
		/// </summary>
		private void RestoreSortedColumn()
		{
            TableDescriptor.SortedColumns.InitializeFrom(m_scdcStoredSortedColumns, false);
		}
		private void StoreSortedColumns()
		{
                m_scdcStoredSortedColumns = TableDescriptor.SortedColumns.Clone();
		}
		/// <summary>
		/// Sets the sorted columns to an empty collection.
		/// </summary>
		private void ClearSortedColumns()
		{
			TableDescriptor.SortedColumns.InitializeFrom(SortColumnDescriptorCollection.Empty, false);
		}

		#region	event BeforeRender
		/// <summary>
		///		Occurs after control hierarchy is created before rendering.
		/// </summary>
		[ Category( "Look and Feel" ),
		Description( "Occurs after Control hierarchy is created, but before rendering." ) ]
		public event BeforeRenderEventHandler BeforeRender
		{
			// Add and remove are synchronized so handler changes to br don't race.
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				br += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				br -= value;
			}
		}
    
		/// <summary>
		///		Raises BeforeRender event.
		///		Occurs after Control Hierarchy is created before rendering.
		/// </summary>
		/// <param name="e">
		///		EventArgs. 
		/// </param>
        protected virtual void OnBeforeRender( System.EventArgs e )
		{
			if ( br != null )
			{
                br(this,e);
			}
		}
		#endregion

		/// <summary>
		/// Move the scroll position to make the current
		/// record visible on postbacks and callbacks.
		/// </summary>
		private void ScrollToCurrentRecord( )
		{
			// Scrolling happens only on postback or callback and only when a current row exists; a
			// first page load keeps its default scroll position.
			if (CurrentRow != null)
			{
				if ( Page.IsPostBack || Page.IsCallback )
				{
					// The row id is built the same way the row elements are named, from the row's
					// level and key.
					String rowID = CreateElementId ("TR", CurrentRow.Level, CurrentRow.GetKey());
					tableScroller.ScrollToRow( rowID );
				}
			}
		}

		/// <summary>
		/// Create a Web Table based on the grid table
		/// </summary>
		private Table CreateWebTable( ChildTable ctable, bool bIsChildTable, 
			out bool addTableToControlHierarchy, string tableID )
		{

			// ctable is moved up the parent chain below, so the original table is kept for the
			// tdid map.
			ChildTable gTable = ctable;
			// to take care of col-width applied (for column scroll).
			System.Web.UI.WebControls.Table webTable = new TableWithColGroups(this);
			// True by default; only a top-level run-time table with a size is handed to a scroller
			// instead.
			addTableToControlHierarchy = true;

			if ( ! DesignTime && ! bIsChildTable )
			{
                // A width or height moves the table into a TableScroller. The inner table then
                // fills each set dimension with 100% and takes the frozen row and column counts.
                if (Width != Unit.Empty || Height != Unit.Empty)
                {
                    tableScroller = new TableScroller(webTable, DesignTime);

                    if (!Height.IsEmpty)
                    {
                        tableScroller.Height = Height;
                        Scripter.AddStyleAttribute(tableID, "height", "100%");
                    }
                    if (!Width.IsEmpty)
                    {
                        tableScroller.Width = Width;
                        Scripter.AddStyleAttribute(tableID, "width", "100%");
                    }
                    tableScroller.FrozenCols = FrozenColumns;
                    tableScroller.FrozenRows = FrozenRows;
                    tableScroller.ID = this.ID + "XXtablescrollerXX";
                    Controls.Add(tableScroller);
                    addTableToControlHierarchy = false;
                }
			}

			// Builds the relation path from this table up to the top group. For a child table
			// reached through relation "Orders", the first pass gives "Orders", and the top group
			// then prefixes Utils.TopGroupTag plus "+".
			string tdid = string.Empty;
			while ( ctable != null )
			{
				if ( tdid == string.Empty )
					tdid = GetRelationName( ctable );
				else
					tdid = GetRelationName( ctable ) + "+" + tdid;

				// Climbs through the parent record of the nested table; the top-level group has no
				// parent nested table, so the loop ends there.
				if ( ctable.ParentNestedTable != null )
					ctable = ctable.ParentNestedTable.ParentRecord.ParentChildTable;
				else
					ctable = null;
			}

			Scripter.AddElementID( tableID );
			Scripter.AddElementAttribute( tableID, "tdid", tdid );

			// With drag-on-select, mouse down registers the table with the client selection
			// manager's drag callbacks.
			if ( this.AllowDragOnSelect )
			{
				Scripter.AddElementEvent( tableID, "onmousedown", "_sfSelectMgr.Register( this, 4, _sfGridSelectionManager.BeginDragging, _sfGridSelectionManager.DoDragging, _sfGridSelectionManager.StopDragging, null );",true);
			}

			// The first table built for a tdid is kept; later tables with the same path do not
			// replace it.
			if ( htTablesByTdid[ tdid ] == null )
				htTablesByTdid[ tdid ] = gTable;
			Scripter.AddStyleAttribute( tableID, "-moz-user-focus", "normal");
			Scripter.AddStyleAttribute( tableID, "-moz-outline-style", "none");

            //Added the code for border collapse to be honoured
            if (this.BorderCollapse == BorderCollapse.Separate)
            {
                Scripter.AddStyleAttribute(tableID, "border-collapse", "separate");
            }
		
			// A created control style is copied onto the table, with the auto-format base class
			// when auto format is on; otherwise the table gets grid lines and zero padding and
			// spacing.
			if ( ControlStyleCreated )
			{
				webTable.ApplyStyle( ControlStyle );
				if ( UseAutoFormat )
				{
					GridAutoFormatSettingBase afStyle = OwnAutoFormatImpl.GetCurrentAutoFormat();					
					webTable.CssClass = afStyle.BaseCssClass;
				}
			}
			else
			{
				webTable.GridLines = GridLines.Both;
				webTable.CellPadding = 0;
				webTable.CellSpacing = 0;
			}			

			// Child tables clear their height so only the outer table takes the grid's height.
			if ( bIsChildTable )
				webTable.Height = Unit.Empty;

			Scripter.AddElementAttribute( tableID, "tabindex", this.TabIndex.ToString());
			if ( EnableRTL )
				Scripter.AddStyleAttribute( tableID, "direction", "rtl");
			else
				Scripter.AddStyleAttribute( tableID, "direction", "ltr");
            // Keyboard and focus handlers are attached only when enabled, at run time, and when
            // not printing.
            if (Enabled && !DesignTime && !m_bIsPrinting)
			{
				Scripter.AddElementAttribute( tableID, "hidefocus", "true");
				Scripter.AddElementEvent( tableID, "onkeydown", "OnGKeyDown(event);",false);
				Scripter.AddElementEvent( tableID, "onfocusin", "EG_OnFocusIn(event);",false);
				Scripter.AddElementEvent( tableID, "onfocusout", "EG_OnFocusOut(event);",false);
				Scripter.AddElementEvent( tableID, "onfocus", "EG_OnFocus(event);",false);
				Scripter.AddElementEvent( tableID, "onblur", "EG_OnBlur(event);",false);
			}
			
			return webTable;
		}

		/// <summary>
		/// Returns the top group tag for the top-level group; otherwise it returns the relation
		/// name matched by position.
		/// </summary>
		private string GetRelationName( ChildTable ctable )
		{
			if ( ctable == Table.TopLevelGroup )
				return Utils.TopGroupTag;

			// A nested table's index among its parent record's nested tables is used as the index
			// into the parent descriptor's Relations, so both lists must share the same order.
			int relationIndex = ctable.ParentNestedTable.ParentRecord.NestedTables.IndexOf( ctable.ParentNestedTable );
			return ctable.ParentNestedTable.ParentRecord.ParentTable.TableDescriptor.Relations[ relationIndex ].Name;
		}

		/// <summary>
		/// Returns true when filtered records exist, or when pass-through grouping is in use and
		/// the table has children.
		/// </summary>
		private bool IsNoChildRecordsFound( GridTable gTable )
		{
			if ( gTable.GetFilteredRecordCount( ) > 0 )
				return true;

			if ( gTable.PassThroughGroupingResult != null
				&& gTable.GetChildCount( ) > 0 )
			// pass-through grouping...
				return true;
			else
				return false;
		}
		/// <summary>
		/// Initialize the HTML table based on the GridTable
		/// </summary>
		private void InitHtmlTableFromGridTable( Table table, GridTable gTable,
			ChildTable cTable, int curPage, int pageSize)
		{
			// Column widths are set before any rows are added.
			AddColGroups( table, gTable );

			System.Web.UI.DataSourceSelectArguments dsa = this.SelectArguments;
			// A total row count other than -1 means the data source paged the rows. The caption
			// then shows the range and all returned rows are rendered.
			if ( dsa.TotalRowCount != -1 )
			{
				// PagingOnDemand
				TopLevelGroupOptions.BeginUpdate();
				string template = "{0} Items ( Showing {1} to {2} )";
				// Total 45, start 40, page size 10: endCount 50 is capped to 45, giving "45 Items
				// ( Showing 41 to 45 )". A page size of 0 shows up to the total.
				int endCount = dsa.StartRowIndex + pageSize;
				if ( endCount > dsa.TotalRowCount || pageSize == 0 )
					endCount = dsa.TotalRowCount;
				string val = String.Format( template, dsa.TotalRowCount.ToString(), ( dsa.StartRowIndex + 1 ).ToString(), endCount.ToString() );
				TopLevelGroupOptions.CaptionText = val;
				TopLevelGroupOptions.EndUpdate();

				RenderAll( table, gTable, cTable );
				return;
			}

			// When IsPagingOn is false, every display element is rendered.
			bool render = IsPagingOn(curPage, pageSize);

			if ( ! render )
			{
				RenderAll( table, gTable, cTable );
				return;
			}

			// only render a page of records
			if ( gTable.TableDescriptor.GetColCount() > 0
				&& ! IsNoChildRecordsFound( gTable ) )
			{
				// Reached when there are columns and IsNoChildRecordsFound returns false; the
				// empty-records text is added after the rows.
				RenderAll( table, gTable, cTable );
				FillEmptyRecordsText( table, gTable );
				return;
			}

			// Find the starting element in the displayelements collection
			int i = -1;
			// Finds the first display element that is neither a group header nor a caption row;
			// paging starts from there.
			int startingElementIndex = -1;
			foreach (Syncfusion.Grouping.Element e in cTable.DisplayElements)
			{
				i++;
				if ( e.Kind != DisplayElementKind.GroupHeader 
					&& e.Kind != DisplayElementKind.CaptionRow )
				{
					startingElementIndex = i;
					break;
				}
			}

			// When only headers and captions exist, the table keeps just its column groups.
			if ( startingElementIndex <= -1 )
				// no data available - render empty table.
				return;

			i = startingElementIndex;
			int visibleGroupCells =  gTable.TableDescriptor.GroupedColumns.Count;

			// Get Maximum rows that can be visible at the top and bottom in the table...
			GroupVisibleElementsInfo gVisElemInfo = new GroupVisibleElementsInfo();
			// The total child count uses filtered records, so hidden records don't count toward
			// pages.
			gVisElemInfo.TotalChildCount = gTable.FilteredRecords.Count;

			GridPageInfo gPageInfo = new GridPageInfo( 
				pageSize, 
				curPage, 
				ensureCurrentRecordVisible,
				this.ArePageIndicesRendered );

			// pic lives on the control so later code in this build can read page information from
			// it.
			this.pic = new PageInfoCollection( gPageInfo );

			// Walks the groups from the start index and fills the page collection; EndParsing then
			// finishes the page layout.
			ParseGroupsAndCreatePages( cTable, cTable, ref i, pic );

			pic.EndParsing( this );

			// The page chosen by parsing replaces CurrentPage, except with paging on demand, where
			// the data source sets the page.
			if ( pic.SuggestedVisiblePage != this.CurrentPage
				&& ! ((IPagingContainer)this).IsPagingOnDemand )
				this.CurrentPage = pic.SuggestedVisiblePage;
		
			// Nothing is rendered when the visible page has no valid top or bottom row. The last
			// argument tells the renderer whether the current record is on this page.
			if ( pic.VisiblePage.TopRow > -1
				&& pic.VisiblePage.BottomRow > -1 )
			{
				RenderVisiblePage( table, gTable, cTable, pic.VisiblePage, gPageInfo,
					pic.CurrentRecordPage == CurrentPage );
			}

		}

		/// <summary>
		/// The row header counts only when it is switched on and has a positive width.
		/// </summary>
		private bool IsRowHeaderVisible( GridTable gTable )
		{
			if ( gTable.TableOptions.ShowRowHeader 
				&& gTable.DefaultRowHeaderWidth > 0 )
				return true;

			return false;
		}

		private int GetIndentColsCount( GridTable gTable )
		{
			int indentCols = gTable.TableDescriptor.GetColumnIndentCount();
			// The indent count includes the row header column, so one is taken off when the row
			// header is hidden.
			if ( ! IsRowHeaderVisible ( gTable ) )
				indentCols--;

			return indentCols;
		}

		private int GetVisibleColsCount( GridTable gTable )
		{
			return GetIndentColsCount( gTable)
				+ gTable.TableDescriptor.VisibleColumns.Count;
		}

		/// <summary>
		/// Builds one col per visible column, indent and row header. Widths are set only in fixed
		/// layout; other layouts give each col -1.
		/// </summary>
		private void AddColGroups( Table table, GridTable gTable )
		{
			int numCols = GetVisibleColsCount( gTable );

			TableColGroup colgroup;
			if ( TableLayoutMode != TableLayoutMode.Fixed )
			{
				colgroup = new TableColGroup();
				for ( int i = 1; i <= numCols; i++ )
				{
					colgroup.Cols.Add(new TableColGroupCol( -1 ));
				}
				((TableWithColGroups)table).ColGroup = colgroup;
				return;
			}

			int indentCols = GetIndentColsCount( gTable );
			bool rowHeaderVisible = IsRowHeaderVisible( gTable );
			// The first data column gives up one indent width when there is an indent column
			// besides the row header.
			bool showIndentPlus = ( ! rowHeaderVisible && indentCols > 0 )
				|| ( indentCols > 1 );

			colgroup = new TableColGroup();
			bool indentWidthAdded = false;

			// Example: row header shown, two indent columns and three visible columns give five
			// cols. These are the row header width, the indent width, the first column width minus
			// the indent width, and then the last two widths unchanged.
			for ( int i = 1; i <= numCols; i++ )
			{
				TableColGroupCol colToAdd = null;
				if ( i == 1 && rowHeaderVisible )
				{
					colToAdd = new TableColGroupCol(
						gTable.DefaultRowHeaderWidth );
				}
				else
				{
					if ( i <= indentCols )
					{
						colToAdd = new TableColGroupCol(
							gTable.DefaultIndentWidth );
					}
					else
					{
						// Data columns start after the indent columns: with two indent columns,
						// col 3 maps to visible column 0.
						int curIndex = i - indentCols - 1;
						// do not ever change an existing width
						GridColumnDescriptor gcdCur = gTable.TableDescriptor.Columns[ 
							gTable.TableDescriptor.VisibleColumns[ curIndex ].Name ];

						int curWidth = gcdCur.Width;
						// indentWidthAdded makes the indent width come off only the first data
						// column.
						if ( ! indentWidthAdded )
						{
							if ( showIndentPlus )
							{
								indentWidthAdded = true;
								curWidth -= gTable.DefaultIndentWidth;
							}
						}
							
						colToAdd = new TableColGroupCol(
							curWidth );
					}					
				}
				colgroup.Cols.Add( colToAdd );
			}
            ((TableWithColGroups) table).ColGroup = colgroup;
		}

		/// <summary>
		/// True when any button bar has a page-index item, or the top group caption contains
		/// "{PageCount}".
		/// </summary>
		private bool ArePageIndicesRendered
		{
			get
			{
				foreach (Bar bar in this.ButtonBars)
				{
					foreach (BarItem barItem in bar.BarItems )
					{
						if (barItem is ButtonBarItem)
						{
							ButtonBarItem btnItem = barItem as ButtonBarItem;
							if ( btnItem.ButtonBarItemType == ButtonBarItemType.PageIndexes )
								return true;
						}
					}
				}

				if ( TopLevelGroupOptions.CaptionText.IndexOf( "{PageCount}" ) != -1 )
					return true;

				return false;
			}
		}

		/// <summary>
		/// Rows are added, data-bound and announced through RowDataBound one display element at a
		/// time.
		/// </summary>
		private void RenderAll( Table table, GridTable gTable, ChildTable cTable )
		{
			for ( int i = 0; i < cTable.DisplayElements.Count; i++ )
			{
				Syncfusion.Grouping.Element e = cTable.DisplayElements[ i ];
				TableRow row = CreateRowFromDisplayElement( e, i, gTable, table);
				table.Rows.Add( row );
				row.DataBind();	
				RowDataBoundEventArgs rowArgs = new RowDataBoundEventArgs( row, e );
				OnRowDataBound( rowArgs );

				// An inline edit form is inserted after each non-nested-table row whose parent
				// record is the current record.
				if ( IsEditing && IsInlineFormEditMode()
					&& e.Kind != DisplayElementKind.NestedTable
					&& e.ParentRecord == CurrentTable.CurrentRecord )
				{
					RenderInlineForm( table, row );
				}
			}
		}
		private void RenderInlineForm( Table table, TableRow row )
		{
			TableRow curRow = new TableRow();
			GridFormEditCell curTd = new GridFormEditCell(
				CurrentRow.Record );
			// The form cell spans all cells of the row it follows, so it covers the full row
			// width.
			curTd.ColumnSpan = row.Cells.Count;
			if(!UseAutoFormat)
			{
				curTd.CssClass = Appearance.AnyRecordFieldCell.CssClass;
				curRow.CssClass = Appearance.AnyRecordFieldCell.CssClass;
			}
			curRow.Cells.Add( curTd );
			// The current form cell is set before the form content is built.
			this.curFormEditCell = curTd;
			
			// Uses the inline template only when the inline-template mode is set and a template
			// exists; otherwise it builds the default form.
			System.Web.UI.ITemplate curTemp = CurrentInlineFormEditTemplate();
			if ( CurrentFormEditMode() == TableEditMode.UseInlineTemplateForm
				&& curTemp != null )
			{
				curTemp.InstantiateIn( curTd );
				curTd.DataBind();
			}
			else
			{
				InitDefaultEditModeForm( );
			}

			table.Rows.Add( curRow );
		}

		#region Properties
		/// <summary>
		/// True when any top-level relation is of Child or Corresponding kind.
		/// </summary>
		private bool IsNestedTablesAvailable(  ) 
		{
			foreach ( GridRelationDescriptor rd in Table.TableDescriptor.Relations )
				if ( rd.RelationKind == RelationKind.Child
					|| rd.RelationKind == RelationKind.Corresponding )
					return true;
			return false;
		}
		#endregion
	}
	#endregion
}
