/*
 * Turns a table options style into its ToString text for display.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	using System;
	using System.ComponentModel;
	using System.Globalization;
	using Syncfusion.Styles;

	public class GridTableOptionsStyleInfoConverter: StyleInfoBaseConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			string s = value.ToString();
			// Trims every trailing carriage return and line feed, so "a\r\n" becomes "a".
			// destinationType is ignored.
			return s.TrimEnd('\r', '\n');
		}
	}
}
