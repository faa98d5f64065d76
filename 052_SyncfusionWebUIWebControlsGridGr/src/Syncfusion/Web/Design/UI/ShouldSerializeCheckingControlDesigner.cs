using System;
using System.Web.UI.Design;

namespace Syncfusion.Web.Design.UI
{
    /// <summary>
    /// Design base class that marks persistence as active while the inner HTML is persisted.
    /// </summary>
	[Syncfusion.Documentation.DocumentationExcludeAttribute()]
	public abstract class ShouldSerializeCheckingControlDesigner : TemplatedControlDesigner
	{
		[System.Obsolete()]
		public override String GetPersistInnerHtml()
		{
			// The current flag is captured first, so an outer persisting state survives this call.
			bool defaultFlag = Syncfusion.Design.DesignerPersistance.IsPersisting;

			try
			{
				// The flag is raised only for the duration of the base call that builds the inner
				// HTML.
				Syncfusion.Design.DesignerPersistance.IsPersisting = true;

				return (base.GetPersistInnerHtml());
			}
			finally
			{
				// This runs even when the base call throws, so the flag is never left stuck on.
				Syncfusion.Design.DesignerPersistance.IsPersisting = defaultFlag;
			}
		}

		protected ShouldSerializeCheckingControlDesigner()
		{
		}
	}
}
