/*
 * Builds the ASP.NET table rows and cells that render grid content: summary rows, the
 * empty-records message and individual cells. FillSummaryRowDisplay walks every column of a
 * summary row. For each column it calls CreateCell to choose a cell class and InitCell to populate
 * it, and it moves title cells onto their own row. CreateCell uses IsCurrentRow and IsEditing to
 * decide whether an editor cell is built. It also reads NextEditControlIndex, which bumps a shared
 * counter on every read. GetSortImage picks the sort arrow image, preferring the auto-format image
 * over the table descriptor's.
 */
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Resources;
using System.Data;
using System.Xml.Serialization;
using System.Text;
using System.Security;

using System.Web;
using System.Web.Caching;
using System.Web.Configuration;
using System.Web.SessionState;
using System.Web.Security;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;


using Syncfusion.Grouping;
using Syncfusion.Windows.Forms;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Web;
using Syncfusion.Web.UI.WebControls.Shared;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Localization;
using Syncfusion.Web.UI.WebControls.Grid.Grouping.Design;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
#region GridGroupingControl

  public partial class GridGroupingControl : CallbackDataBoundControl, IAutoFormat, IPagingContainer, IPageableItemContainer, IImagePropertiesOwner, IPropertiesCollectionOwner, IOptionsOwner, IPostBackEventHandler, ICustomTypeDescriptor, ITableEventsTarget, IScriptProviderService
  {
    #region Methods

    #region private methods
    /// <summary>
    /// Appends summary output to htmlTable with one pass over the descriptor's columns; each cell's
    /// TableCellType decides whether it spans the full width, starts a new row or is skipped.
    /// </summary>
    private void FillSummaryRowDisplay(System.Web.UI.WebControls.Table htmlTable, Element rowElement, GridTable table, int rowIndex)
    {
      GridRow curRow;
      GridRangeInfo coveredRange;

      curRow = new GridRow(rowElement, table, this, rowIndex);
      curRow.ID = string.Empty;
      htmlTable.Rows.Add(curRow);

      int colCount = table.TableDescriptor.GetColCount();

      for (int j = 0; j < colCount; j++)
      {
        GridTableCellStyleInfo cellStyle = table.GetTableCellStyle(rowIndex, j);

        coveredRange = table.GetCoveredRange(rowIndex, j);
        var columnDescriptor = table.GetColumnDescriptorAt(rowElement, j);
        // CreateCell runs for every column, including EmptyCell positions that are then dropped,
        // so the edit-control counter advances for those as well.
        TableCell htmlTableCell = CreateCell(cellStyle, rowElement, columnDescriptor, coveredRange, curRow, table);
        htmlTableCell.ID = string.Empty;

        switch (cellStyle.TableCellIdentity.TableCellType)
        {
          // A title cell spans all colCount columns and closes its row. A fresh GridRow is then
          // started for the cells that follow.
          case GridTableCellType.SummaryTitleCell:
            {
              htmlTableCell.ColumnSpan = colCount;

              curRow.CssClass = cellStyle.CssClass;
              curRow.Cells.Add(htmlTableCell);
              htmlTable.Rows.Add(curRow);
              InitCell(htmlTableCell, cellStyle, rowElement, columnDescriptor, coveredRange, curRow, table);

              curRow = new GridRow(rowElement, table, this, rowIndex);
              curRow.ID = string.Empty;
              curRow.CssClass = cellStyle.CssClass;

              htmlTable.Rows.Add(curRow);
              // The new row is padded with j+1 blank cells, one for each column up to and
              // including the title's column. For example, a title at j=0 adds one placeholder, so
              // the field cell from j=1 lands as the row's second cell.
              for (int i = 0; i <= j; i++)
                curRow.Cells.Add(new TableCell());

              break;
            }
          // A fill-row cell also spans the whole width but stays on the current row.
          case GridTableCellType.SummaryFillRowCell:
            {
              htmlTableCell.ColumnSpan = colCount;

              InitCell(htmlTableCell, cellStyle, rowElement, columnDescriptor, coveredRange, curRow, table);
              curRow.CssClass = cellStyle.CssClass;
              curRow.Cells.Add(htmlTableCell);

              break;
            }
          default:
            {
              // EmptyCell positions add nothing; other cells are initialized and appended in
              // column order.
              if (cellStyle.TableCellIdentity.TableCellType != GridTableCellType.EmptyCell)
              {
                InitCell(htmlTableCell, cellStyle, rowElement, columnDescriptor, coveredRange, curRow, table);
                // The row's CssClass is rewritten by each appended cell, so the last cell's class
                // is the one that stays.
                curRow.CssClass = cellStyle.CssClass;
                curRow.Cells.Add(htmlTableCell);
              }
              break;
            }
        }
      }

    }

    /// <summary>
    /// Writes a single full-width row holding the localized "EmptyRecordsText" message, styled like
    /// a record field cell.
    /// </summary>
    private void FillEmptyRecordsText(System.Web.UI.WebControls.Table htmlTable, GridTable table)
    {
      TableRow row = new TableRow();
      row.CssClass = Appearance.RecordFieldCell.CssClass;
      htmlTable.Rows.Add(row);

      TableCell htmlTableCell = new TableCell();
      row.Cells.Add(htmlTableCell);

      htmlTableCell.ColumnSpan = table.TableDescriptor.GetColCount();
      htmlTableCell.Style.Add(HtmlTextWriterStyle.Padding, "3px");

      System.Web.UI.WebControls.Label label = new System.Web.UI.WebControls.Label();
      label.Text = SR.GetString("EmptyRecordsText");
      htmlTableCell.Controls.Add(label);
    }

    /// <summary>
    /// Ascending maps to the up image and any other direction to the down image.
    /// </summary>
    private string GetSortImage(ListSortDirection sortDir)
    {
      string gdSortImage = string.Empty;
      if (this.UseAutoFormat)
      {
        gdSortImage = sortDir == ListSortDirection.Ascending ? OwnAutoFormatImpl.GetCurrentAutoFormat().SortUpImg : OwnAutoFormatImpl.GetCurrentAutoFormat().SortDownImg;
      }
      // The auto-format image is used only when UseAutoFormat is set and it yields a non-empty
      // value; otherwise the TableDescriptor's own image is used.
      if (gdSortImage == string.Empty || gdSortImage == null)
      {
        gdSortImage = sortDir == ListSortDirection.Ascending ? this.TableDescriptor.SortUpImage : this.TableDescriptor.SortDownImage;
      }
      return gdSortImage;
    }

    private bool IsCurrentRow(GridRow gridRow)
    {
      // Records are compared by reference after casting to object, so any overloaded == on the
      // record type is bypassed. Without a current row the result is false.
      return (this.CurrentRow != null && (object)this.CurrentRow.Record == (object)gridRow.Record);
    }

    /// <summary>
    /// Each read pre-increments editControlIndex, so reading the property has a side effect and two
    /// reads never give the same value.
    /// </summary>
    private int NextEditControlIndex
    {
      get
      {
        editControlIndex++;
        return editControlIndex;
      }
    }

    /// <summary>
    /// Chooses the concrete cell class for one grid cell. Editor cells are built only for the
    /// current row; templated cells are used when a template was selected; a plain GridCell is the
    /// fallback.
    /// </summary>
    private TableCell CreateCell(GridTableCellStyleInfo style, Element rowElem, GridColumnDescriptor gcd, GridRangeInfo cellRange, GridRow gridRow, GridTable table)
    {
      bool isCurrentRow = IsCurrentRow(gridRow);
      TableCell htmlTableCell = null;
      ITemplate template = null;

      if (gcd != null)
      {
        // The edit template is taken only on the current row while editing and when the column is
        // not read-only; every other case uses the item template.
        if (isCurrentRow && IsEditing && !gcd.ReadOnly)
          template = gcd.GetEditItemTemplate();
        else
          template = gcd.GetItemTemplate();
      }

      // The counter is consumed even when the id is cleared right after. The "<ID>EditCell<n>" id
      // survives only for the current row during editing.
      string ctrlIndex = this.ID + "EditCell" + NextEditControlIndex;
      if (!isCurrentRow || !IsEditing)
        ctrlIndex = string.Empty;

      GridSummaryRow sumRowElem;
      GridCaptionRow capRowElem;
      var tableCellType = style.TableCellIdentity.TableCellType;
      // Group caption cells take the descriptor's caption template in place of any column
      // template, though the CellType switch below can still replace it.
      if (tableCellType == GridTableCellType.GroupCaptionCell)
        template = table.TableDescriptor.GroupCaptionTemplate;

      switch (style.CellType)
      {
        // Expand buttons, column headers and row headers each replace any earlier template with
        // their own button or header template.
        case "PushButton":
          template = table.TableDescriptor.ExpandBtnTemplate;
          break;
        case "ColumnHeaderCell":
          template = gcd.GetHeaderTemplate();
          break;
        case "RowHeaderCell":
          // For a child table (RelationParentTable set), the row button template is taken from the
          // parent table's descriptor.
          template = table.RelationParentTable != null ? table.RelationParentTable.TableDescriptor.RowBtnTemplate : table.TableDescriptor.RowBtnTemplate;
          break;
        // Every editor case has the same shape: a specific editor cell is created only when no
        // template was chosen and the row is current. Otherwise the generic fallback below builds
        // the cell.
        case "TextBox":
          if (template == null && isCurrentRow && ShouldCellBeEditable(gcd))
            htmlTableCell = new GridTextBoxCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex, new System.Web.UI.WebControls.TextBox());
          break;
        case "Static":
          // In summary rows, field and fill-row cells show the summary column's DisplayTemplate,
          // and title cells use the summary row descriptor's TitleTemplate.
          if (rowElem is GridSummaryRow)
          {
            sumRowElem = rowElem as GridSummaryRow;
            switch (style.TableCellIdentity.TableCellType)
            {
              case GridTableCellType.SummaryFieldCell:
                template = style.TableCellIdentity.SummaryColumn.DisplayTemplate as ITemplate;
                break;
              case GridTableCellType.SummaryFillRowCell:
                template = style.TableCellIdentity.SummaryColumn.DisplayTemplate as ITemplate;
                break;
              case GridTableCellType.SummaryTitleCell:
                template = sumRowElem.SummaryRowDescriptor.TitleTemplate;
                break;
              default: break;
            }
          }
          else
          if (rowElem is GridCaptionRow)
          {
            // Caption rows use the GroupCaptionTemplate of the caption section's parent table
            // descriptor.
            capRowElem = rowElem as GridCaptionRow;
            template = ((GridTableDescriptor)capRowElem.GetCaptionSection().ParentTableDescriptor).GroupCaptionTemplate;
          }
          break;
        case "MonthCalendar":
          if (template == null && isCurrentRow && ShouldCellBeEditable(gcd))
          {
            htmlTableCell = new GridDDCalControlCell(this,style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex, new DropDownCalendarControl());
          }
          break;
        case "CheckBox":
          if (template == null && isCurrentRow && ShouldCellBeEditable(gcd))
          {
            htmlTableCell = new GridCheckBoxCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex, new System.Web.UI.WebControls.CheckBox());
          }
          break;
        case "NumericUpDown":
          if (template == null && isCurrentRow && ShouldCellBeEditable(gcd))
          {
            htmlTableCell = new GridNumericTextBoxCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex, new NumericTextBox());
          }
          break;
        case "MaskEdit":
          if (template == null && isCurrentRow && ShouldCellBeEditable(gcd))
          {
            htmlTableCell = new GridMaskedEditTextBoxCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex, new MaskedEditTextBox());
          }
          break;
        case "Currency":
          if (template == null && isCurrentRow && ShouldCellBeEditable(gcd))
          {
            htmlTableCell = new GridCurrencyTextBoxCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex, new CurrencyTextBox());
          }
          break;
        case "ComboBox":
          // Drop-down and foreign-key editors test IsEditing directly instead of
          // ShouldCellBeEditable. In inline form edit mode they also require FormEditCell to be
          // set.
          if (template == null && isCurrentRow && IsEditing && (!this.IsInlineFormEditMode() || this.FormEditCell != null))
          {
            htmlTableCell = new GridDropDownListCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex, new DerivedDropDownList());
          }
          break;
        case "ForeignKeyCell":
          if (template == null && isCurrentRow && IsEditing && (!this.IsInlineFormEditMode() || this.FormEditCell != null))
          {
            htmlTableCell = new GridMultiColumnDropDownListCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex,
              new MultiColumnDropDownCombo());
          }
          break;
        case "RadioButton":
          if (template == null && isCurrentRow && ShouldCellBeEditable(gcd))
          {
            htmlTableCell = new GridRadioButtonListCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex, new DerivedRadioButtonList());
          }
          break;
        // Image cells are resolved here exactly as the fallback below would resolve them.
        case "Image":
          if (template != null)
            htmlTableCell = new GridCellTemplated(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex);
          else
            htmlTableCell = new GridCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex);
          break;
        case "FilterBarCell":
          // Filter bar cells are returned as bare TableCells.
          htmlTableCell = new TableCell();
          break;
      }
      if (htmlTableCell == null)
      {
        // Nested table cells get a bare TableCell. Any other cell is templated when a template was
        // picked above, or a plain GridCell otherwise.
        if (style.TableCellIdentity.TableCellType == GridTableCellType.NestedTableCell)
          htmlTableCell = new TableCell();
        else
        if (template != null)
          htmlTableCell = new GridCellTemplated(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex);
        else
          htmlTableCell = new GridCell(this, style, rowElem, gcd, cellRange, gridRow, table, template, ctrlIndex);
      }
      return htmlTableCell;
    }
    #endregion
    #endregion
  }
  #endregion
}
