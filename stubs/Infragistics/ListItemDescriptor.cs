// Stand-in for Infragistics (see Grid.cs): the one column of a grid bound to a list of strings or numbers (015's
// recent server addresses), whose value is the list item itself.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    internal sealed class ListItemDescriptor : PropertyDescriptor
    {
        readonly Type type;
        public ListItemDescriptor(Type type) : base("Value", null) { this.type = type; }
        public override Type ComponentType { get { return typeof(object); } }
        public override Type PropertyType { get { return type; } }
        public override bool IsReadOnly { get { return true; } }
        public override bool CanResetValue(object component) { return false; }
        public override object GetValue(object component) { return component; }
        public override void ResetValue(object component) { }
        public override void SetValue(object component, object value) { }
        public override bool ShouldSerializeValue(object component) { return false; }
    }
}
