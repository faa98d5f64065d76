/*
 * Stores cell style values for the grouping grid's table cells and adds ImageUrl, ImageSize and
 * CssClass properties to a static property table that every instance shares. Both constructors
 * check whether that table is still empty and, if so, construct a GridTableCellStyleInfo, so
 * normal creation and deserialization work from the same property set.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	using System;
	using System.Security.Permissions;
	using System.Runtime.Serialization;
	using System.Drawing.Design;
	using System.Drawing;
	using System.Windows.Forms;
	using System.Diagnostics;
	using Syncfusion.ComponentModel;
	using Syncfusion.Styles;
	using Syncfusion.Windows.Forms.Grid;
	using Syncfusion.Windows.Forms.Grid.Grouping;

	[StaticDataField("sd"), DebuggerStepThrough, Serializable]
	[PermissionSet(SecurityAction.Assert, Name="FullTrust")]
	public class GridTableCellStyleInfoStore : GridStyleInfoStore
	{
		internal static StaticData StaticData
		{
			get { return GridTableCellStyleInfoStore.sd; }
		}

		/// <summary>
		/// Static initializers run in textual order, so this must stay above the three property
		/// fields that register themselves on it.
		/// </summary>
		static StaticData sd = new StaticData(typeof(GridTableCellStyleInfoStore), typeof(GridTableCellStyleInfo), false);

		public static readonly StyleInfoProperty ImageUrlProperty = GridTableCellStyleInfoStore.sd.CreateStyleInfoProperty(typeof(string), "ImageUrl");
		public static readonly StyleInfoProperty ImageSizeProperty = GridTableCellStyleInfoStore.sd.CreateStyleInfoProperty(typeof(Size), "ImageSize");
		public static readonly StyleInfoProperty CssClassProperty = GridTableCellStyleInfoStore.sd.CreateStyleInfoProperty(typeof(string), "CssClass");

		public GridTableCellStyleInfoStore()
		{
			if (sd.IsEmpty)
				new GridTableCellStyleInfo(); // to initialize the StaticData model
		}

		protected GridTableCellStyleInfoStore(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			if (sd.IsEmpty)
				new GridTableCellStyleInfo(); // to initialize the StaticData model
		}

        /// <summary>
        /// Gives the base store the same static table that StaticData exposes.
        /// </summary>
        protected override StaticData StaticDataStore
        {
            get { return GridTableCellStyleInfoStore.sd; }
        }

		public override object Clone()
		{
			// Clone builds a fresh store through the public constructor and has the base copy this
			// store's values into it, so the copy keeps this derived type.
			GridTableCellStyleInfoStore c = new GridTableCellStyleInfoStore();
			base.CopyTo(c);
			return c;
		}
	}
}
