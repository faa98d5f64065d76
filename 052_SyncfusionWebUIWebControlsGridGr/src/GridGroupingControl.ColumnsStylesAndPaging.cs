using System;
using System.Collections;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Data;
using System.Linq;
using System.Security.Permissions;
using System.Text;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.Configuration;
using Syncfusion.Grouping;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Tools;
using Syncfusion.Web.UI.WebControls.Grid.Grouping;
using Hashtable = System.Collections.Hashtable;
using CommandEventArgs = System.Web.UI.WebControls.CommandEventArgs;
using IPostBackEventHandler = System.Web.UI.IPostBackEventHandler;
using System.Web.Script.Serialization;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	/// <summary>
	/// Provides a powerful, fully-programmable ASP.NET server control that enables data manipulation and 
	/// presentation in a grid.
	/// </summary>
	/// <remarks>
	/// <para>
	/// <b>Key Features</b>
	/// </para>
	/// 
	/// <para/>
	/// <para>
	/// <b>Data Presentation Functionalities</b>
	/// </para>
	/// <para>
	/// <list type="bullet">
	/// 
	/// <item>
	/// <description>
	/// Performs client-side and server-side data manipulation actions, such as sorting, filtering, grouping, 
	/// and paging.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Supports flat data, hierarchical data and multiple relationship within one single grid.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Supports ADO.NET and Data binding data sources (DataTable , DataSet ...), XML (for
	/// hierarchical data only).
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Displays column summary on top or bottom of table.
	/// </description>
	/// </item>
	/// 
	/// </list>
	/// </para>
	/// 
	/// <para/>
	/// <para>
	/// <b>Client Data Manipulations</b>
	/// </para>
	/// <para>
	/// <list type="bullet">
	/// <item>
	/// <description>
	/// You can perform most common grid actions immediately and without any server roundtrip.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Supports drag and drop columns and re-ordering of columns using drag and drop.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Sort, group and filter data per column.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Sort several columns in a custom order using ordering dialog.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Filter data using visual filtering bars with built-in or custom filter selections.
	/// </description>
	/// </item>
	/// 
	/// </list>
	/// </para>
	/// 
	/// <para/>
	/// <para>
	/// <b>Run-Time Functionalities</b>
	/// </para>
	/// <para>
	/// <list type="bullet">
	/// <item>
	/// <description>
	/// Enables you to add, edit, and delete data to a data source that supports these operations.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Provides complete support for disconnected editing.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Contains various templates and template columns for customizing the display and editing of 
	/// individual elements of each data field.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Supports row and cell formulae.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Uses Grid active styles to easily customize columns, cells, rows and different user actions.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// When editing multi row column , users can add multiple heights to template columns which spans across only 
	/// in particular column set column span.
	/// </description>
	/// </item>
	/// 
	/// </list>
	/// </para>
	/// 
	/// <para/>
	/// <para>
	/// <b>Customization</b>
	/// </para>
	/// <para>
	/// <list type="bullet">
	/// <item>
	/// <description>
	/// Uses <see cref="Syncfusion.Web.UI.WebControls.Tools.HierarchicalImageProperties">
	/// HierarchicalImageProperties</see> for a set of images with ImageUrlFormat to be reused within the
	/// grid user interface, and <see cref="Syncfusion.Web.UI.WebControls.Grid.Grouping.GridPropertiesCollection">
	/// GridPropertiesCollection</see> for defining the properties of the grid.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// For client-side actions and callbacks <see cref="Syncfusion.Web.UI.WebControls.Shared.Common.ClientTemplate">
	/// ClientTemplate</see> objects are used.
	/// </description>
	/// </item>
	/// 
	/// </list>
	/// </para>
	/// 
	/// <para/>
	/// <para>
	/// <b>Localization</b>
	/// </para>
	/// <para>
	/// <list type="bullet">
	/// <item>
	/// <description>
	/// Uses <see cref="GridStaticContent">GridStaticContent</see> to configure the text resources 
	/// for regular grid, which is based on a <see cref="GridStaticText">GridStaticText</see> object to define 
	/// the literal strings for a culture.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Internal initialization and permanent data processing is strictly based on invariant culture to provide 
	/// full compatibility in multinational deployment.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Exposes Right To Left (RTL) layout for Arabic, Hebrew projects.
	/// </description>
	/// </item>
	/// 
	/// </list>
	/// </para>
	/// 
	/// <para/>
	/// <para>
	/// <b>Shared Features</b>
	/// </para>
	/// <para>
	/// <list type="bullet">
	/// <item>
	/// <description>
	/// Supports many styling functionalities: <see cref="GridStyleInfoStore">GridStyleInfoStore</see>, 
	/// <see cref="GridStyleInfo">GridStyleInfo</see> , <see cref="Style">Style</see> and 
	/// <see cref="StyleCollection">StyleCollection</see> classes enable you to add new styles, remove 
	/// existing styles, set default styles, and reference a style by its unique name.
	/// </description>
	/// </item>
	/// <item>
	/// <description>
	/// Also compatible with <see cref="AutoFormats">AutoFormats</see>.
	/// </description>
	/// </item>
	/// </list>
	/// </para>
	/// </remarks>
	/// <example>
	/// <para>
	/// <b>Working with client actions:</b>
	/// The following sample is the minimal constructed grid for Orders table:
	/// </para>
	/// 
	/// <code>
	/// &lt;cc1:GridGroupingControl id="GridControl1" runat="server" Height="776px" Width="736px"&gt;
	/// </code>
	/// </example>
	public partial class GridGroupingControl : CallbackDataBoundControl, IAutoFormat, IPagingContainer,
		IPageableItemContainer, IImagePropertiesOwner, IPropertiesCollectionOwner,
		IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
	{
		#region Methods
		#region AddMultiRowInfo Method
		/// <summary>
		/// Adds the multi row info to the specified JS StringBuilder, using the GridTableDescriptor to determine how to add the info
		/// </summary>
		/// <param name="stb">The StringBuilder to add the information to. This method adds JavaScript.</param>
		/// <param name="td">The GridTableDescriptor that is the source of the multi-row information.</param>
		private void AddMultiRowInfo(StringBuilder stb, GridTableDescriptor td)
		{
			ismultiRowTableShown = true;
			// Dragging is turned off only on the first request; postbacks and callbacks leave the
			// option as it is. AddColumnInfoScript writes the drag flags from this option.
			if (!Page.IsPostBack && !Page.IsCallback)
			{
				td.TableOptions.AllowDragColumns = false;
			}
			stb.Append(string.Format("__gridTable.rowsPerRecord = {0};\n",
				td.RowsPerRecord));
			ArrayList rows = new ArrayList();
			int rowIndex;
			for (rowIndex = 0; rowIndex < td.RowsPerRecord; rowIndex++)
			{
				rows.Add(new ArrayList());
			}
			ArrayList row0 =  rows[0] as ArrayList;
			// Row header and indent columns go into the first record row only, and index 0 is kept
			// for the row header.
			if (td.TableOptions.ShowRowHeader && td.TableOptions.RowHeaderWidth > 0)
				row0.Add(new GridColumnInfo(0, "RowHdrCol"));

			int colIndex = 0;
			for (rowIndex = 0; rowIndex < td.GroupedColumns.Count; rowIndex++)
			{
				colIndex++;
				row0.Add(new GridColumnInfo(colIndex, 
					"IndentCol"));
			}
			//add relation column
			if (td.Relations.Count > 0)
			{
				// Here only master-details relations add the indent column. AddVisibleColumns also
				// counts foreign-key references.
				bool hasDetailIndent = false;
				foreach (RelationDescriptor iri in td.Relations)
				{
					GridRelationDescriptor ird = (GridRelationDescriptor)iri;
					if (ird.RelationKind == RelationKind.RelatedMasterDetails)
					{
						hasDetailIndent = true;
						break;
					}
				}
				if (hasDetailIndent)
				{
					colIndex++;
					row0.Add(new GridColumnInfo(colIndex,
						"IndentCol"));
				}
			}
			// One cell per record row and grid column; -1 marks a cell where no span starts.
			int[,] hcells = new int[td.RowsPerRecord, td.GetColCount()];
			Init2dArray(hcells, -1);
			// si indexes colNames in the order names are met, sets first and then plain columns.
			// That total must not exceed Columns.Count.
			string[] colNames = new string[td.Columns.Count];
			int ci = 0;
			int si = -1;
			foreach (GridColumnSetDescriptor colSet in td.ColumnSets)
			{
				int ciTotal = 0;
				foreach (GridColumnSpanDescriptor colSpan in colSet.ColumnSpans)
				{
					si++;
					colNames[si] = colSpan.Name;
					Syncfusion.Windows.Forms.Grid.GridRangeInfo ri = colSpan.Range;
					// Only the top-left cell of a span gets the span's name index. The other cells
					// it covers stay -1 and are skipped below.
					hcells[ri.Top, ci + ri.Left] = si;

					// Spans of one set can share columns across rows, so the set's width is the
					// largest Left + Width, not the sum of widths.
					if (ri.Left + ri.Width > ciTotal)
						ciTotal = ri.Left + ri.Width; //Ex. 2+2 (Left+Width), 4+4
				}
				ci += ciTotal; //Ex. ci += 2  0+2  || ci += 4 2+4
			}
			// add 'single col set' columns
			if (td.VisibleColumns.Count > ci)
			{
				// Visible columns from position ColumnSets.Count onward are taken as plain
				// columns. Each is one column wide and goes in the first record row after all
				// sets. This relies on the first ColumnSets.Count visible columns being the sets.
				for (int cii = td.ColumnSets.Count; cii < td.VisibleColumns.Count; cii++)
				{
					si++;
					colNames[si] = td.VisibleColumns[cii].Name;
					hcells[0, ci] = si;
					ci++;
				}
			}
			//save column name index
			Hashtable cni = new Hashtable();
			// Key -1 is marked as seen before the walk, so the empty cells set by Init2dArray
			// never produce a column; only cells holding a span index do.
			cni[-1] = 1;
			int ri2 = -1;
			// ti counts every cell walked, empty ones included, across all rows. This gives each
			// data column a distinct client index colIndex + ti even when it sits in a later row.
			// Example: with colIndex 1 and 3 columns per row, the first cell of the second row
			// gets index 1 + 4 = 5.
			int ti = 0;
			foreach (ArrayList rowcells in rows)
			{
				ri2++;
				for (int i = 0; i < hcells.GetLength(1); i++)
				{
					ti++;
					int ii = hcells[ri2, i];
					// A span index is emitted once, at its first cell in row-major order.
					if (!cni.Contains(ii))
					{
						cni[ii] = 1;
						rowcells.Add(new GridColumnInfo(colIndex + ti,
							"DataCol", colNames[ii]));
						GridColumnDescriptor cd = td.Columns.FindByMappingName(colNames[ii]);
						AddColumnInfoScript(stb, colIndex + ti, cd, td);
					}
				}
			}
			// The layout is written after all column infos. It lists the row header, indent and
			// data columns of each record row with the same indices.
			stb.Append("__gridTable.multiRowInfo = new GridMultiRowRecordInfo();\n");
			ri2 = -1;
			foreach (ArrayList row in rows)
			{
				ri2++;
				stb.Append(string.Format("__gridTable.multiRowInfo.rows.push(new Array);\n"));
				foreach (GridColumnInfo info in row)
				{
					stb.Append(string.Format(
						"__gridTable.multiRowInfo.rows[{0}].push(new GridColumn({1}, \"{2}\", \"{3}\"));\n",
						ri2, info.index, info.colType, info.Name));
				}
			}
		}
		#endregion
		#region AddVisibleColumns Method
		/// <summary>
		/// Adds the visible columns information to the StringBuilder stb, using GridTableDescriptor td to determine
		/// which columns are visible
		/// </summary>
		/// <param name="stb">The StringBuilder to add the information to. This method adds JavaScript.</param>
		/// <param name="td">The GridTableDescriptor to use to determine which columns are visible.</param>
		private void AddVisibleColumns(StringBuilder stb, GridTableDescriptor td)
		{
			#region Row Header Column
			if (td.TableOptions.ShowRowHeader && td.TableOptions.RowHeaderWidth > 0)
			{
				stb.Append("__gridTable.showRowHeader = true; \n");
				stb.Append("__gridTable.visibleColumns.push(new GridColumn(0,\"RowHdrCol\"));\n");
			}
			else
				stb.Append("__gridTable.showRowHeader = false; \n");
			#endregion
			int cols = 0;
			#region Grouped Columns
			for (int i = 0; i < td.GroupedColumns.Count; i++)
			{
				cols++;
				// add IndentCol for each grouped column
				stb.Append("__gridTable.visibleColumns.push(new GridColumn(" +
						cols + ",\"IndentCol\"));\n");
			}
			#endregion
			#region Relations, if any, add an indent column to the table
			// At most one indent column is added, however many relations qualify.
			if (td.Relations.Count > 0)
			{
				bool hasDetailIndent = false;
				foreach (RelationDescriptor sri in td.Relations)
				{
					GridRelationDescriptor rd = (GridRelationDescriptor)sri;
					if (rd.RelationKind == RelationKind.RelatedMasterDetails ||
						rd.RelationKind == RelationKind.ForeignKeyReference)
					{
						hasDetailIndent = true;
						break;
					}
				}
				if (hasDetailIndent)
				{
					cols++;
					// add IndentCol for table relation
					stb.Append("__gridTable.visibleColumns.push(new GridColumn(" +
						cols + ",\"IndentCol\"));\n");
				}
			}
			#endregion
			#region "Non-Multirow" Columns
			// Every visible column takes one index, and a column set expands to several
			// descriptors that all share it. When GetColumns returns nothing, the index is still
			// used up but no script is written.
			foreach (GridVisibleColumnDescriptor vcol in td.VisibleColumns)
			{
				ArrayList als = GetColumns(vcol, td);
				cols++;
				foreach (GridColumnDescriptor cd in als)
				{
					AddColumnInfoScript(stb, cols, cd, td);
				}
			}
			#endregion
			#region Add ColumnDescriptors for grouds without corresponding visiblecolumns
			// Grouped columns that are not visible get their info after all visible ones, so their
			// indices follow the last visible column. Find returns -1 when the name is absent.
			foreach (SortColumnDescriptor gd in td.GroupedColumns)
			{
				if (td.VisibleColumns.Find(gd.Name) == -1)
				{
					GridColumnDescriptor col = td.Columns.FindByMappingName(gd.Name);
					cols++;
					AddColumnInfoScript(stb, cols, col, td);
				}
			}
			#endregion
		}
		#endregion
		#region Init2dArray Method
		/// <summary>
		/// Initializes a 2 dimensional array to value instantiating value columns.
		/// This method is used when adding multi row information.
		/// </summary>
		/// <param name="array">The array to initialize</param>
		/// <param name="value">The value stored in each element</param>
		private void Init2dArray(int[,] array, int value)
		{
			// Both dimensions are walked in full, so no element keeps its default 0.
			for (int i = 0; i < array.GetLength(0); i++)
			{
				for (int j = 0; j < array.GetLength(1); j++)
				{
					array[i, j] = value;
				}
			}
		}
		#endregion
		#region AddColumnInfoScript Method
		/// <summary>
		/// Adds an instance of GridColumnInfo to be used on the client end.
		/// </summary>
		/// <param name="stb">The string to add to.</param>
		/// <param name="colIndex">The column index of the column to create the info for.</param>
		/// <param name="col">The GridColumnDescriptor instance to be used when creating the GridColumnInfo.</param>
		/// <param name="td">The GridTableDescriptor to use</param>
		private void AddColumnInfoScript(StringBuilder stb, int colIndex, GridColumnDescriptor col, GridTableDescriptor td)
		{
			// col must not be null; its Name and index are read directly.
			stb.Append("__gridTable.visibleColumns.push(new GridColumn(" +
						colIndex + ",\"DataCol\", \"" + col.Name + "\" ));\n");
			// The client GridColumnInfo takes these arguments by position, so keep their order.
			// Sorting needs both the table and the column to allow it, and the drag flag is
			// written at two positions.
			stb.Append("__gridTable.columnsInfo.push(new GridColumnInfo(" + col.index + "," + 25 + ",");
			stb.Append((td.TableOptions.AllowSortColumns && col.AllowSort ? "true" : "false") + ",");//set sort state
			stb.Append((td.TableOptions.AllowDragColumns ? "true" : "false") + ",");
			stb.Append((col.AllowGroupByColumn ? "true" : "false") + ",");
			stb.Append((td.TableOptions.AllowDragColumns ? "true" : "false") + ",");
			stb.Append((td.AllowColumnResize ? "true" : "false"));
			stb.Append("));\n");
		}
		#endregion
		#region RenderStyles Method
		/// <summary>
		/// Renders the ".css" style data in instances of this class.
		/// <see cref="System.Web.UI.WebControls.WebControl.RenderContents(HtmlTextWriter)"/>
		/// </summary>
		/// <param name="writer">The HtmlTextWriter used to write HTML output to browser clients or devices.</param>
		private void RenderStyles(HtmlTextWriter writer)
		{
			// With an auto format the CSS comes from the auto-format stylesheet registered in
			// RegisterResourceFiles, so no inline style block is written.
			if (!this.UseAutoFormat)
			{
				writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Type, "text/css");
				writer.RenderBeginTag(HtmlTextWriterTag.Style);
				writer.WriteLineNoTabs("");
				// Class names are built from the grid's UniqueID, so several grids on one page get
				// separate rules.
				writer.Write("." + GetColumnHeaderStyleName() +
					"{" + GetStyleHtml(GetColumnHeaderStyleAttributes()) + "}");
				// The dragging-header rule is only written for hot tracking without flat style.
				if (!FlatStyle && HotTrack)
				{
					writer.WriteLineNoTabs("");
					writer.Write("." + GetDraggingHeaderStyleName() +
						"{" + GetStyleHtml(GetDraggingHeaderStyleAttributes()) + "}");
				}
				writer.WriteLineNoTabs("");
				writer.Write("." + GetExpandButtonStyleName() +
					"{" + GetStyleHtml(GetExpandButtonStyleAttributes()) + "}");
				if (ShowHeaderGroupingIndicators)
				{
					writer.WriteLineNoTabs("");
					writer.Write("." + GetGroupingButtonStyleName() +
						"{" + GetStyleHtml(GetGroupingButtonStyleAttributes()) + "}");
				}
				if (ButtonBars.Count > 0)
				{
					writer.WriteLineNoTabs("");
					writer.Write("." + GetBarButtonStyleName() +
						"{" + GetStyleHtml(GetBarButtonStyleAttributes()) + "}");
				}
				writer.RenderEndTag();
				writer.WriteLineNoTabs("");
			}
		}
		#endregion
		#region GetBarButtonStyleAttributes Method
		internal Hashtable GetBarButtonStyleAttributes()
		{
			Hashtable attributes = new Hashtable();
			attributes.Add("cursor", "default");
			attributes.Add("overflow", "hidden");
			attributes.Add("text-align", "center");
			attributes.Add("vertical-align", "middle");
			AddBtnBordersAttributes(attributes, BarButtonBorderColor);
			return attributes;
		}
		#endregion
		#region GetColumnHeaderStyleAttributes Method
		internal Hashtable GetColumnHeaderStyleAttributes()
		{
			Hashtable attributes = new Hashtable();
			// With neither flat style nor hot tracking the header gets raised 3D borders.
			// Otherwise the header cell's left border style and colour are used, with only the top
			// and left edges 1px wide (CSS order is top, right, bottom, left).
			if (!FlatStyle && !HotTrack)
				AddBtnBordersAttributes(attributes, System.Drawing.Color.Empty);
			else
				if (Appearance.ColumnHeaderCell.HasBorders)
				{
					Syncfusion.Windows.Forms.Grid.GridBordersInfo borders = Appearance.ColumnHeaderCell.Borders;
					string BorderStyleStr = borders.Left.Style.ToString();
					attributes.Add("border-style", BorderStyleStr);
					attributes.Add("border-width", "1px 0px 0px 1px");
					attributes.Add("border-color",
						ColorTranslator.ToHtml(borders.Left.Color));
				}
				else
				{
					// Without configured borders only a left separator in the system dark control
					// colour is drawn.
					attributes.Add("border-left-style", "solid");
					attributes.Add("border-left-width", "1px");
					attributes.Add("border-left-color",
					ColorTranslator.ToHtml(SystemColors.ControlDark));
				}
			return attributes;
		}
		#endregion
		#region GetExpandButtonStyleAttributes Method
		internal Hashtable GetExpandButtonStyleAttributes()
		{
			Hashtable attributes = new Hashtable();
			AddBtnBordersAttributes(attributes, ExpandButtonBorderColor);
			attributes.Add("text-align", "center");
			attributes.Add("vertical-align", "middle");
			attributes.Add("background-color",
				ColorTranslator.ToHtml(ExpandButtonBackColor));
			return attributes;
		}
		#endregion
		#region GetGroupingButtonStyleAttributes Method
		internal Hashtable GetGroupingButtonStyleAttributes()
		{
			Hashtable attributes = new Hashtable();
			if (!FlatStyle)
				AddBtnBordersAttributes(attributes, System.Drawing.Color.Empty);
			attributes.Add("text-align", "center");
			attributes.Add("vertical-align", "middle");
			return attributes;
		}
		#endregion
		#region GetDraggingHeaderStyleAttributes Method
		internal Hashtable GetDraggingHeaderStyleAttributes()
		{
			Hashtable attributes = new Hashtable();
			attributes.Add("border-style", "solid");
			attributes.Add("border-width", "1");
			attributes.Add("border-left-color", ColorTranslator.ToHtml(brightBtnBorder));
			attributes.Add("border-top-color", ColorTranslator.ToHtml(brightBtnBorder));
			attributes.Add("border-right-color", ColorTranslator.ToHtml(darkBtnBorder));
			attributes.Add("border-bottom-color", ColorTranslator.ToHtml(darkBtnBorder));
			attributes.Add("cursor", "default");
			return attributes;
		}
		#endregion
		#region Get methods for class name of styling
		internal string GetColumnHeaderStyleName()
		{
			// The two-letter suffixes keep the five class names of one grid distinct.
			return Utils.StripUnderline(Utils.StripColon(this.UniqueID)) + "CH";
		}
		internal string GetDraggingHeaderStyleName()
		{
			return Utils.StripUnderline(Utils.StripColon(this.UniqueID)) + "DH";
		}
		internal string GetExpandButtonStyleName()
		{
			return Utils.StripUnderline(Utils.StripColon(this.UniqueID)) + "EB";
		}
		internal string GetGroupingButtonStyleName()
		{
			return Utils.StripUnderline(Utils.StripColon(this.UniqueID)) + "GB";
		}
		internal string GetBarButtonStyleName()
		{
			return Utils.StripUnderline(Utils.StripColon(this.UniqueID)) + "BB";
		}
		#endregion
		#region AddBtnBordersAttributes Method
		private void AddBtnBordersAttributes(Hashtable attributes, Color borderColor)
		{
			// Nothing is added when FlatStyle is set and no colour is given. Hashtable.Add throws
			// on a duplicate key, so callers must not add these border keys themselves.
			if (!FlatStyle || !borderColor.IsEmpty)
			{
				if (!FlatStyle && !HotTrack)
				{
					// Bright top and left edges with dark bottom and right edges give the raised
					// button look.
					attributes.Add("border-left", ColorTranslator.ToHtml(brightBtnBorder) + " 1px solid");
					attributes.Add("border-top", ColorTranslator.ToHtml(brightBtnBorder) + " 1px solid");
					attributes.Add("border-right", ColorTranslator.ToHtml(darkBtnBorder) + " 1px solid");
					attributes.Add("border-bottom", ColorTranslator.ToHtml(darkBtnBorder) + " 1px solid");
				}
				else
				{
					attributes.Add("border-style", "solid");
					attributes.Add("border-width", "1");
					if (!borderColor.IsEmpty)
						attributes.Add("border-color", ColorTranslator.ToHtml(borderColor));
				}
			}
		}
		#endregion
		#region AddBtnBorderStyles Method
		private void AddBtnBorderStyles(WebControl btn, Color borderColor)
		{
			// This is the same border rule as AddBtnBordersAttributes, applied to a control's
			// inline style.
			if (!FlatStyle || !borderColor.IsEmpty)
			{
				btn.Style.Add("border-style", "solid");
				btn.Style.Add("border-width", "1");
				if (!FlatStyle && !HotTrack)
				{
					btn.Style.Add("border-left-color", ColorTranslator.ToHtml(brightBtnBorder));
					btn.Style.Add("border-top-color", ColorTranslator.ToHtml(brightBtnBorder));
					btn.Style.Add("border-right-color", ColorTranslator.ToHtml(darkBtnBorder));
					btn.Style.Add("border-bottom-color", ColorTranslator.ToHtml(darkBtnBorder));
				}
				else
				{
					if (!borderColor.IsEmpty)
						btn.Style.Add("border-color", ColorTranslator.ToHtml(borderColor));
				}
			}
		}
		#endregion
		#region GetColumns Method
		/// <summary>
		/// Returns an ArrayList of GridColumnDescriptors that represents the unnested columns to include for 
		/// each GridVisibleColumnDescriptor (actual column in the grid).
		/// </summary>
		/// <param name="vcol">The GridVisibleColumnDescriptor representing the actual column displayed in the grid.</param>
		/// <param name="td">The GridTableDescriptor to use.</param>
		private ArrayList GetColumns(GridVisibleColumnDescriptor vcol, GridTableDescriptor td)
		{
			// A name that matches a column directly wins over a column set of the same name. The
			// list is empty when the name matches neither.
			ArrayList als = new ArrayList();
			GridColumnDescriptor gcd = td.Columns[vcol.Name] as GridColumnDescriptor;
			if (gcd != null)
			{
				als.Add(gcd);
				return als;
			}
			if (td.ColumnSets.Count > 0)
			{
				GridColumnSetDescriptor gcsd = td.ColumnSets.GetColumnSetDescriptor(vcol.Name);
				if (gcsd != null)
				{
					foreach (GridColumnSpanDescriptor cs in gcsd.ColumnSpans)
					{
						als.Add(td.Columns.FindByMappingName(cs.Name));
					}
				}
			}
			return als;
		}
		#endregion
		#region RegisterClientScripts
		/// <summary>
		/// <para>
		/// Registers all required scripts and stylesheets to the client side. It is called in the OnPreRender 
		/// override.
		/// </para>
		/// </summary>
		/// <remarks>
		/// <para>
		/// This method can be customized to register all referenced client scripts and stylesheets.
		/// </para>
		/// </remarks>
		protected override void RegisterResourceFiles()
		{
			// A new manager is made on each call. Everything registered on it is written out by
			// FlushRegistrationData before the base registration runs.
			ggwrmWebResourceManager = new GroupingGridWebResourceManager(this);
			// The auto-format stylesheet is registered at design time too, while scripts are
			// registered only at run time.
			if (UseAutoFormat)
			{
				string cssfileLink = this.OwnAutoFormatImpl.GetAutoFormatCSSLink(this.AutoFormat);
				ggwrmWebResourceManager.RegisterClientCSSResource(cssfileLink, EResourceScope.ScriptSetCommon, this.CssClass);
			}
			if (!DesignTime)
			{
				ggwrmWebResourceManager.RegisterNeededCommonScriptSet();
				// Interaction scripts are registered only when the grid is enabled. The object and
				// table scripts are registered at run time either way.
				if (Enabled)
				{
					// New resource for EssentialGridSelectionManager.js
					if (AllowDragOnSelect)
					{
						ggwrmWebResourceManager.RegisterClientScriptResource(
							"EssentialGridSelectionManager.js",
							EResourceScope.ScriptSetCommon);
					}
					// New resource for EssentialGridDnDScript.js
					ggwrmWebResourceManager.RegisterClientScriptResource(
						"EssentialGridDnDScript.js",
						EResourceScope.ScriptSetCommon);
					// New resource for EssentialGridDnDManager.js
					ggwrmWebResourceManager.RegisterClientScriptResource(
						"EssentialGridDnDManager.js",
						EResourceScope.ScriptSetCommon);
					// New resource for EssentialGridScript.js
					ggwrmWebResourceManager.RegisterClientScriptResource(
						"EssentialGridScript.js",
						EResourceScope.ScriptSetCommon);
				}
				// New resource for EssentialGridObject.js
				ggwrmWebResourceManager.RegisterClientScriptResource(
					"EssentialGridObject.js",
					EResourceScope.ScriptSetCommon);
				// New resource for EssentialGridTableObject.js
				ggwrmWebResourceManager.RegisterClientScriptResource(
					"EssentialGridTableObject.js",
					EResourceScope.ScriptSetCommon);
				// New resource for EGMultiRowTableObject.js, no conditions
				ggwrmWebResourceManager.RegisterClientScriptResource(
					"EGMultiRowTableObject.js",
					EResourceScope.ScriptSetCommon);
			}
			// flush all registered client scripts and alike
			ggwrmWebResourceManager.FlushRegistrationData();
			base.RegisterResourceFiles();

		}

		#endregion

		#region IPagingContainer Members
		int IPagingContainer.MaximumRows
		{
			get { return this.PageSize; }
		}

		int IPagingContainer.StartRowIndex
		{
			// CurrentPage is 1-based. Example: PageSize 10 and CurrentPage 3 give start row 20.
			get { return this.PageSize * (this.CurrentPage - 1); }
		}

		private bool CheckPagingOnDemand(int startRowIndex)
		{
			bool isPagingOnDemand = ((IPagingContainer)this).IsPagingOnDemand;
			if (isPagingOnDemand)
			{
				// This finds the position of the first display element that is neither a header
				// nor a record. It stays -1 when there is none, which leaves on-demand paging on.
				int firstNotHeaderDisplayIndex = -1;
				int firstNotHeaderIndexValue = -1;
				foreach (Element element in (RuntimeElementsInTableCollection)this.Table.TopLevelGroup.DisplayElements)
				{
					firstNotHeaderDisplayIndex++;
					if ((element.Kind != DisplayElementKind.Header) &&
						(element.Kind != DisplayElementKind.Record))
					{
						firstNotHeaderIndexValue = firstNotHeaderDisplayIndex;
						break;
					}
				}
				if (firstNotHeaderIndexValue > -1)
				{
					// The rows of each expanded top-level group are added to that position. A
					// start row below the running total lies in rows already present, so on-demand
					// loading is turned off, and once off it stays off.
					foreach (Group group in this.Table.TopLevelGroup.Groups)
					{
						if (group.IsExpanded)
						{
							if (group.ParentTable.PassThroughGroupingResult != null)
								firstNotHeaderIndexValue += group.GetChildCount();
							else
								firstNotHeaderIndexValue += group.GetFilteredRecordCount();
							if (startRowIndex < firstNotHeaderIndexValue)
								isPagingOnDemand = false;
						}
					}
				}
			}
			return isPagingOnDemand;
		}

		void IPagingContainer.SetPagingParameters(int startRowIndex, int maximumRows, bool databind)
		{
			// This is a zero-based page index, and maximumRows 0 throws DivideByZeroException.
			// Example: start row 40 with 20 rows gives index 2, shown as CurrentPage 3.
			int currentPage = startRowIndex / maximumRows;
			// Resetting the page size as it gets reset when we switch between normal and multirow mode
			this.PageSize = maximumRows;
			if (!CheckPagingOnDemand(startRowIndex))
			{
				// Nothing happens when the requested page is the current one.
				if (this.CurrentPage - 1 != currentPage)
				{
					bool cancel = false;
					// NavigateCalled handlers can cancel the page change; NavigateComplete is
					// raised only when the change goes ahead.
					if (databind)
					{
						CurrentRecordContextChangeEventArgs ba = new CurrentRecordContextChangeEventArgs(CurrentRecordAction.NavigateCalled,
							this.CurrentTable, this.CurrentTable.CurrentElement, true);
						this.OnCurrentRecordContextChange(ba);
						cancel = ba.Cancel;
					}
					// Switching to the current page
					if (!cancel)
					{
						this.CurrentPage = currentPage + 1;

						if (databind)
						{
							CurrentRecordContextChangeEventArgs ba = new CurrentRecordContextChangeEventArgs(CurrentRecordAction.NavigateComplete,
							this.CurrentTable, this.CurrentTable.CurrentElement, true);
							this.OnCurrentRecordContextChange(ba);
						}
					}
					// Rebinding is requested even when the change was cancelled.
					if (databind)
						base.RequiresDataBinding = true;
				}
			}
			else
			{
				// The on-demand path runs only when databind is true. Otherwise only the page size
				// set above changes.
				if (databind)
				{
					GridPagerOnDemandDataSourceLoadArgs onDemandDataSourceLoadArgs =
						new GridPagerOnDemandDataSourceLoadArgs(startRowIndex, maximumRows);
					this.OnPagingContainerDemandDataSourceLoadAvailable(
						onDemandDataSourceLoadArgs);
					// A null paged source keeps the current DataSource.
					if (onDemandDataSourceLoadArgs.PagedDataSource != null)
					{
						this.DataSource = onDemandDataSourceLoadArgs.PagedDataSource;
					}
					GridPagerOnDemandTotalRowCountArgs onDemandTotalRowCountArgs =
						new GridPagerOnDemandTotalRowCountArgs();
					this.OnPagingContainerDemandTotalRowCountAvailable(onDemandTotalRowCountArgs);
					// Negative counts are treated as 0.
					int totalRowCount = (onDemandTotalRowCountArgs.TotalRowCount > 0) ?
						onDemandTotalRowCountArgs.TotalRowCount : 0;
					//For calculating group summary rows while on-demand paging
					if (this.TableDescriptor.GroupedColumns.Count > 0)
					{
						totalRowCount += GetGroupCount();
					}
					this.OnPagingContainerTotalRowCountAvailable(new GridPagerEventArgs(startRowIndex, maximumRows, totalRowCount));
					// CurrentPage is set here without the navigate events, and _isAlreadyPaged is
					// set.
					this.CurrentPage = currentPage + 1;
					this._isAlreadyPaged = true;
				}
			}
		}

		event EventHandler<GridPagerEventArgs> IPagingContainer.TotalRowCountAvailable
		{
			add { this.Events.AddHandler(EventTotalRowCountAvailable, value); }
			remove { this.Events.RemoveHandler(EventTotalRowCountAvailable, value); }
		}

		/// <summary>
		/// This method should be overridden by subclasses to set the total row count after the data fetch.
		/// The data fetch should copy the value of the startRowIndex parameter, maximumRows parameter.
		/// The <paramref name="e"/> event data provides the total row count.
		/// </summary>
		/// <param name="e">Resulting data pager's event argument containing StartRowIndex, MaximumRow, and TotalRowCount.</param>
		protected virtual void OnPagingContainerTotalRowCountAvailable(GridPagerEventArgs e)
		{
			EventHandler<GridPagerEventArgs> handler =
				(EventHandler<GridPagerEventArgs>)Events[EventTotalRowCountAvailable];
			if (handler != null)
				handler(this, e);
		}

		bool IPagingContainer.IsPagingOnDemand
		{
			get
			{
				// Nothing stored means on-demand paging is off.
				object val = this.ViewState["IsPagingOnDemand"];
				if (val == null)
					return false;
				return (bool)val;
			}
			set
			{
				this.ViewState["IsPagingOnDemand"] = value;
			}
		}

		//
		// Summary:
		//     Event raised when a paging operation requests on demand data loading.
		event EventHandler<GridPagerOnDemandDataSourceLoadArgs>
			IPagingContainer.OnDemandDataSourceLoad
		{
			add { this.Events.AddHandler(EventOnDemandDataSource, value); }
			remove { this.Events.RemoveHandler(EventOnDemandDataSource, value); }
		}

		event EventHandler<GridPagerOnDemandTotalRowCountArgs>
			IPagingContainer.OnDemandTotalRowCount
		{
			add { this.Events.AddHandler(EventOnDemandTotalRowCount, value); }
			remove { this.Events.RemoveHandler(EventOnDemandTotalRowCount, value); }
		}

		protected virtual void OnPagingContainerDemandDataSourceLoadAvailable(GridPagerOnDemandDataSourceLoadArgs args)
		{
			EventHandler<GridPagerOnDemandDataSourceLoadArgs> handler =
				(EventHandler<GridPagerOnDemandDataSourceLoadArgs>)Events[EventOnDemandDataSource];
			if (handler != null)
				handler(this, args);
		}

		protected virtual void OnPagingContainerDemandTotalRowCountAvailable(GridPagerOnDemandTotalRowCountArgs args)
		{
			EventHandler<GridPagerOnDemandTotalRowCountArgs> handler =
				(EventHandler<GridPagerOnDemandTotalRowCountArgs>)Events[EventOnDemandTotalRowCount];
			if (handler != null)
				handler(this, args);
		}

		#endregion

		/// <summary>
		/// Gets a value indicating whether the GridGroupingControl is currently in edit mode.
		/// </summary>
		/// <value>
		/// It will return true, only when it is in edit mode.
		/// </value>
		/// <remarks>
		/// <para>
		/// Using this property, user can easily identify whether the GridGroupingControl is currently in 
		/// edit mode.
		/// </para>
		/// </remarks>
		bool IPagingContainer.IsEditing
		{
			get
			{
				return this.IsEditing;
			}
		}

		#region Perform Editing Method
		/// <summary>
		/// Method to perform editing operations.
		/// </summary>
		/// <param name="editType">Operation name - Begin edit / undo edit/End edit / 
		/// remove current record.</param>
		public void SetEditingParameters(string editType)
		{
			// Matching is case-sensitive, and any other value is ignored.
			switch (editType)
			{
				case "Edit":
					this.CurrentTable.BeginEdit();
					break;
				case "Update":
					this.CurrentTable.EndEdit();
					break;
				case "Delete":
					if (this.CurrentTable.CurrentRecord != null)
					{
						if (this.CurrentTable.CurrentRecordManager != null)
						{
							// When bound through DataSourceID the record manager deletes the
							// record; otherwise the record deletes itself. Without a current
							// record nothing is deleted.
							if (!string.IsNullOrEmpty(this.DataSourceID))
								this.CurrentTable.CurrentRecordManager.DeleteCurrentRecord();
							else
								this.CurrentTable.CurrentRecord.Delete();
						}
						else
							this.CurrentTable.CurrentRecord.Delete();
					}
					break;
				case "Cancel":
					this.CurrentTable.CancelEdit();
					break;
			}
		}
		#endregion

		#region Handle Filter
		/// <summary>
		/// Creates Menu object and adds to Control Collection.
		/// </summary>
		private void AddContextMenu()
		{
			// The menu is added only when no control with this ID exists yet. With view state off,
			// its items come only from the code below.
			if (this.FindControl(this.ID + "InnerMenu") == null)
			{
				Syncfusion.Web.UI.WebControls.Tools.Menu innerMenu = new Syncfusion.Web.UI.WebControls.Tools.Menu();
				innerMenu.EnableViewState = false;
				innerMenu.ID = this.ID + "InnerMenu";
				innerMenu.ContextMenu = ContextMenuType.ContextMenu;
				innerMenu.AutoFormat = "Office2007 Blue";
				innerMenu.Layout = MenuPanelLayout.Grid;
				// Item selection is handled by the client function
				// window.sfEGridfilterTextCellFnCall.
				innerMenu.ClientSideOnItemSelect = "window.sfEGridfilterTextCellFnCall(this)";
				// In active filtering mode the menu offers only NoFilter instead of the comparer
				// list.
				if (!this.TopLevelGroupOptions.AllowActiveFilteringMode)
				{
					foreach (string str in FilterBoxConstants.ComparerList)
					{
						innerMenu.Items.Add(new Syncfusion.Web.UI.WebControls.Tools.MenuItem(str));
					}
				}
				else
				{
					innerMenu.Items.Add(new Syncfusion.Web.UI.WebControls.Tools.MenuItem("NoFilter"));
				}
				this.Controls.Add(innerMenu);
			}
		}
		/// <summary>
		/// Used to save the Filter Text when add a new column or remove a column.
		/// </summary>
		internal Dictionary<string, string> SavedFilterText
		{
			get
			{
				// The dictionary is created on first access and kept in view state, so saved texts
				// survive postbacks.
				if (this.ViewState["SavedFilterTextCell"] == null)
					this.ViewState["SavedFilterTextCell"] = new Dictionary<string, string>();
				return (Dictionary<string, string>)this.ViewState["SavedFilterTextCell"];
			}
		}
		/// <summary>
		/// Adding Saved Filter Data for GridGroupingControl
		/// </summary>
		/// <param name="colName">column name</param>
		/// <param name="filterText">filter text</param>
		/// <param name="filterType">filter type</param>
		private void AddSavedFilterData(string colName, string filterText, string filterType)
		{
			// A "NoFilter" type or "Clear" text removes the column's entry; any other filter adds
			// or overwrites it. Names compare ordinally, as the dictionary's default comparer
			// does, and a null colName throws on Add.
			if (SavedFilterText.Count > 0)
			{
				bool result = false;
				foreach (string colname in SavedFilterText.Keys)
				{
					if (colname == colName)
					{
						result = true;
						break;
					}
				}
				if (filterType != "NoFilter"
					&& filterText != "Clear")
				{
					if (result)
						SavedFilterText[colName] = filterText;
					else
						SavedFilterText.Add(colName, filterText);
				}
				else if (result)
					SavedFilterText.Remove(colName);
			}
			else if (filterType != "NoFilter"
				&& filterText != "Clear")
			{
				// With nothing saved yet there is no entry to remove, so only adding is needed.
				SavedFilterText.Add(colName, filterText);
			}
		}
		#endregion
		#endregion
	}
}
