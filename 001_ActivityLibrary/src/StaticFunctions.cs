using System.Drawing;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    public static class StaticFunctions
    {
        /// <summary>
        /// Cuts the text, ending it with "...", until it fits the width less the margin when drawn
        /// in the font.
        /// </summary>
        public static string FitToSizedString(ActivityDesignerPaintEventArgs e, string text, int width, int margin, Font font)
        {
            if (string.IsNullOrEmpty(text) || e.Graphics.MeasureString(text, font).Width <= width - margin)
                return text;
            string fitted = text;
            while (fitted.Length > 0 && e.Graphics.MeasureString(fitted + "...", font).Width > width - margin)
                fitted = fitted.Substring(0, fitted.Length - 1);
            return fitted + "...";
        }
    }
}
