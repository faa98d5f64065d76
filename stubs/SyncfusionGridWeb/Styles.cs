// Stand-in for the style model of the Syncfusion shared base library (Syncfusion.Styles) that the grid web
// control (052) builds its cell and table styles on: a store of property values, described once per store
// type by its static data.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace Syncfusion.Styles
{
    /// <summary>One property of a style: its name, its type and its slot in the store.</summary>
    public sealed class StyleInfoProperty
    {
        internal StyleInfoProperty(StaticData owner, Type propertyType, string propertyName, int index)
        {
            Owner = owner;
            PropertyType = propertyType;
            PropertyName = propertyName;
            Index = index;
        }

        public StaticData Owner { get; }
        public Type PropertyType { get; }
        public string PropertyName { get; }
        public int Index { get; }

        public override string ToString() { return PropertyName; }
    }

    /// <summary>The properties of one store type, in the order they were created.</summary>
    public sealed class StaticData
    {
        readonly List<StyleInfoProperty> properties = new List<StyleInfoProperty>();

        public StaticData(Type storeType, Type styleInfoType, bool sortProperties)
        {
            StoreType = storeType;
            StyleInfoType = styleInfoType;
            SortProperties = sortProperties;
        }

        public Type StoreType { get; }
        public Type StyleInfoType { get; }
        public bool SortProperties { get; }
        public bool IsEmpty { get { return properties.Count == 0; } }
        public IList<StyleInfoProperty> Properties { get { return properties.AsReadOnly(); } }

        public StyleInfoProperty CreateStyleInfoProperty(Type type, string propertyName)
        {
            StyleInfoProperty sip = new StyleInfoProperty(this, type, propertyName, properties.Count);
            properties.Add(sip);
            return sip;
        }
    }

    /// <summary>Names the static field that holds the <see cref="StaticData"/> of a store type.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class StaticDataFieldAttribute : Attribute
    {
        public StaticDataFieldAttribute(string fieldName) { FieldName = fieldName; }
        public string FieldName { get; }
    }

    /// <summary>Holds the values of the properties that a style sets; a property not set has no value.</summary>
    [Serializable]
    public abstract class StyleInfoStore : ICloneable, ISerializable
    {
        readonly Dictionary<int, object> values = new Dictionary<int, object>();

        protected StyleInfoStore() { }

        protected StyleInfoStore(SerializationInfo info, StreamingContext context)
        {
            foreach (StyleInfoProperty sip in StaticDataStore.Properties)
            {
                object value = info.GetValue(sip.PropertyName, typeof(object));
                if (value != null)
                    values[sip.Index] = value;
            }
        }

        protected abstract StaticData StaticDataStore { get; }

        public abstract object Clone();

        public bool HasValue(StyleInfoProperty sip) { return values.ContainsKey(sip.Index); }

        public object GetValue(StyleInfoProperty sip)
        {
            object value;
            return values.TryGetValue(sip.Index, out value) ? value : null;
        }

        public void SetValue(StyleInfoProperty sip, object value) { values[sip.Index] = value; }

        public void ResetValue(StyleInfoProperty sip) { values.Remove(sip.Index); }

        public bool IsEmpty { get { return values.Count == 0; } }

        public IList<StyleInfoProperty> Properties { get { return StaticDataStore.Properties; } }

        protected void CopyTo(StyleInfoStore target)
        {
            foreach (KeyValuePair<int, object> pair in values)
                target.values[pair.Key] = pair.Value is ICloneable c ? c.Clone() : pair.Value;
        }

        public virtual void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            foreach (StyleInfoProperty sip in StaticDataStore.Properties)
                info.AddValue(sip.PropertyName, GetValue(sip));
        }
    }

    /// <summary>A style: the public face of a store, raising Changed when a value is set.</summary>
    public abstract class StyleInfoBase
    {
        protected StyleInfoBase(StyleInfoStore store) { Store = store; }

        public StyleInfoStore Store { get; }

        public event StyleChangedEventHandler Changed;

        public bool HasValue(StyleInfoProperty sip) { return Store.HasValue(sip); }

        public object GetValue(StyleInfoProperty sip) { return Store.GetValue(sip); }

        public void SetValue(StyleInfoProperty sip, object value)
        {
            Store.SetValue(sip, value);
            OnChanged(new StyleChangedEventArgs(sip));
        }

        public void ResetValue(StyleInfoProperty sip)
        {
            Store.ResetValue(sip);
            OnChanged(new StyleChangedEventArgs(sip));
        }

        protected virtual void OnChanged(StyleChangedEventArgs e) { if (updating == 0) Changed?.Invoke(this, e); }

        int updating;

        /// <summary>Holds back Changed until EndUpdate, which raises it once.</summary>
        public void BeginUpdate() { updating++; }

        public void EndUpdate()
        {
            if (updating > 0 && --updating == 0) OnChanged(new StyleChangedEventArgs(null));
        }

        /// <summary>The value of a property, or the default when it has none.</summary>
        protected T GetValue<T>(StyleInfoProperty sip, T defaultValue)
        {
            return Store.HasValue(sip) ? (T)Store.GetValue(sip) : defaultValue;
        }

        /// <summary>Takes the values the other style has.</summary>
        public void CopyFrom(StyleInfoBase other)
        {
            BeginUpdate();
            foreach (StyleInfoProperty sip in other.Store.Properties)
                if (other.HasValue(sip)) SetValue(sip, other.GetValue(sip));
            EndUpdate();
        }
    }

    /// <summary>How one style takes another's values: all of them, or only those it lacks.</summary>
    public enum StyleModifyType { Override, ApplyNew, TakeUnsetProperties }

    public delegate void StyleChangedEventHandler(object sender, StyleChangedEventArgs e);

    public class StyleChangedEventArgs : EventArgs
    {
        public StyleChangedEventArgs(StyleInfoProperty sip) { Sip = sip; }
        public StyleInfoProperty Sip { get; }
    }

    /// <summary>Shows a style in a property grid as an object whose properties expand.</summary>
    public class StyleInfoBaseConverter : ExpandableObjectConverter { }
}

namespace Syncfusion.Windows.Forms.Grid
{
    using Syncfusion.Styles;

    /// <summary>Store of a grid cell style.</summary>
    [Serializable]
    public abstract class GridStyleInfoStore : StyleInfoStore
    {
        protected GridStyleInfoStore() { }

        protected GridStyleInfoStore(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }
}
