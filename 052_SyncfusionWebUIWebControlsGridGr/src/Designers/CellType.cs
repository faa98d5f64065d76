/*
 * Internal list of cell kinds whose members take implicit values 0 through 14 in declaration
 * order.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Designers
{	
	internal enum CellType
	{
		TextBox,
		PushButton,
		RowHeaderCell,
		IndentCell,
		Static,
		MonthCalendar,
		CheckBox,
		NumericUpDown,
		Currency,
		MaskEdit,
		ComboBox,
		ForeignKeyCell,
		RadioButton,
		FilterBarCell,
        Image
	}
}
