/*
 * Holds string constants naming an edit image and a script file, plus dot-terminated
 * namespace-style prefixes that such file names can follow.
 */
namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    internal class ExcelEditConstants
    {
        #region Fields
        internal const string EditImage = "coleditpop.gif";
        /// <summary>
        /// Ends with a dot, so appending EditImage yields one dotted name.
        /// </summary>
        internal const string ImagesResourceLocation = "Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.Images.";
        internal const string ExcelEditScript = "EssentialGridExcelEdit.js";
        internal const string ScriptResourceLocation = "Syncfusion.Web.UI.WebControls.Grid.Grouping.Resources.Scripts.";
        /// <summary>
        /// Differs from ScriptResourceLocation by lacking the Grouping and Resources segments.
        /// </summary>
        internal const string ScriptsName = "Syncfusion.Web.UI.WebControls.Grid.ClientScripts.";
        #endregion
    }
}
