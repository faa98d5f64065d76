using System;
using System.Linq;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// Helper library containing commonly used methods
    /// </summary>
    public static class Helper
    {
        #region METADATA

        /// <summary>
        /// Replaces single quotes.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>String with single quotes replaced by a marker.</returns>
        static string ReplaceSingleQuote(string str)
        {
            str = str.Replace("'", "{SQ}");
            return str;
        }

        /// <summary>
        /// Replaces the back single quotes.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>String with single quote markers replaced by single quotes.</returns>
        static string ReplaceBackSingleQuote(string str)
        {
            str = str.Replace("{SQ}", "'");
            return str;
        }

        /// <summary>
        /// Replaces the double quotes.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>String with double quotes replaced by a marker.</returns>
        static string ReplaceDoubleQuote(string str)
        {
            str = str.Replace("\"", "{DQ}");
            return str;
        }

        /// <summary>
        /// Replaces the back double quotes.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>String with double quote markers replaced by a double quotes.</returns>
        static string ReplaceBackDoubleQuote(string str)
        {
            str = str.Replace("{DQ}", "\"");
            return str;
        }

        /// <summary>
        /// Replaces the comma.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>String with comma replaced by a marker.</returns>
        static string ReplaceComma(string str)
        {
            str = str.Replace(",", "{CM}");
            return str;
        }

        /// <summary>
        /// Replaces the back comma.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>String with commas markers replaced by a comma.</returns>
        static string ReplaceBackComma(string str)
        {
            str = str.Replace("{CM}", ",");
            return str;
        }

        /// <summary>
        /// Replaces the pipe.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>String with pipe replaced by a marker.</returns>
        static string ReplacePipe(string str)
        {
            str = str.Replace("|", "{PP}");
            return str;
        }

        /// <summary>
        /// Replaces the back pipe.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>String with pipe markers replaced by a pipe.</returns>
        static string ReplaceBackPipe(string str)
        {
            str = str.Replace("{PP}", "|");
            return str;
        }

        /// <summary>
        /// Metas the data.
        /// </summary>
        /// <param name="str">The input string.</param>
        /// <returns>Metadata created from input string.</returns>
        public static string MetaData(string str)
        {
            // Null and empty input are returned unchanged. Only quotes and pipes are escaped here;
            // the comma helpers are not used, so commas pass through as they are.
            if (!string.IsNullOrEmpty(str))
            {
                // Each quote or pipe becomes a four-character marker, e.g. it's|"x" becomes
                // it{SQ}s{PP}{DQ}x{DQ}, so the stored text holds no pipe or quote characters.
                str = ReplaceSingleQuote(str);
                str = ReplacePipe(str);
                str = ReplaceDoubleQuote(str);
            }

            return str;
        }

        /// <summary>
        /// Uns the meta data.
        /// </summary>
        /// <param name="str">The input string</param>
        /// <returns>MetaData converted to string.</returns>
        public static string UnMetaData(string str)
        {
            // The inverse of MetaData, undoing the same three markers. Text that already contained
            // a marker such as {PP} before escaping comes back as a real pipe, so the round trip
            // is exact only when the input holds no marker text.
            if (!string.IsNullOrEmpty(str))
            {
                // The order of the three replacements does not matter, because the markers do not
                // overlap and no replacement produces another marker.
                str = ReplaceBackSingleQuote(str);
                str = ReplaceBackPipe(str);
                str = ReplaceBackDoubleQuote(str);
            }

            return str;
        }

        #endregion
    }
}
