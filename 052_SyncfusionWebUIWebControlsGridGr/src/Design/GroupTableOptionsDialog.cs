/*
 * Defines event arguments that report a change to grouping options, along with a type converter
 * that turns a grouping-options style object into text. The event arguments hold an identity, the
 * options object and one style property, all given to the constructor and exposed read-only.
 */
using System;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Windows.Forms;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Windows.Forms.Grid;
using Syncfusion.Styles;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Design
{
    public sealed class GridGroupOptionsChangedEventArgs : Syncfusion.ComponentModel.SyncfusionEventArgs
    {
        private GridGroupOptionsStyleInfoIdentity identity;
        private GridGroupOptionsStyleInfo groupOptions;
        private StyleInfoProperty sip;

        /// <summary>
        /// Stores the three arguments as given, without any checks, so each property returns
        /// exactly what the caller passed in.
        /// </summary>
        public GridGroupOptionsChangedEventArgs(GridGroupOptionsStyleInfoIdentity identity, GridGroupOptionsStyleInfo groupOptions, StyleInfoProperty sip)
        {
            this.identity = identity;
            this.groupOptions = groupOptions;
            this.sip = sip;
        }

        [Syncfusion.ComponentModel.TracePropertyAttribute(true)]
        public GridGroupOptionsStyleInfoIdentity Identity
        {
            get { return this.identity; }
        }

        [Syncfusion.ComponentModel.TracePropertyAttribute(true)]
        public GridGroupOptionsStyleInfo GroupOptions
        {
            get { return this.groupOptions; }
        }

        [Syncfusion.ComponentModel.TracePropertyAttribute(true)]
        public StyleInfoProperty Sip
        {
            get { return this.sip; }
        }
    }

    public class GridGroupOptionsStyleInfoConverter : StyleInfoBaseConverter
    {
        public override object ConvertTo(ITypeDescriptorContext context,
                                         System.Globalization.CultureInfo culture,
                                         object value, Type destinationType)
        {
            // Ignores the context, culture and destinationType arguments and returns the value's
            // ToString text with trailing carriage returns and line feeds removed. For example,
            // "Row\r\n" becomes "Row".
            string s = value.ToString();
            return s.TrimEnd('\r', '\n');
        }
    }
}
