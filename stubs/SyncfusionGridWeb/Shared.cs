// Stand-in for the shared base types of the Syncfusion libraries that the grid web control (052) uses:
// attributes read by designers and documentation tools, the common event-args base, and the web item collection.
using System;
using System.Collections;

namespace Syncfusion.Documentation
{
    /// <summary>Marks a member left out of the documentation.</summary>
    [AttributeUsage(AttributeTargets.All)]
    public sealed class DocumentationExcludeAttribute : Attribute { }
}

namespace Syncfusion.ComponentModel
{
    /// <summary>Base of the event args that the libraries raise.</summary>
    public class SyncfusionEventArgs : EventArgs { }

    /// <summary>Marks a property that a tracer shows when it writes the event args.</summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class TracePropertyAttribute : Attribute
    {
        public TracePropertyAttribute(bool traceProperty) { TraceProperty = traceProperty; }
        public bool TraceProperty { get; }
    }
}

namespace Syncfusion.Runtime.Serialization.Design
{
    /// <summary>Names a type that a collection editor may create as an item of the collection.</summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = true)]
    public sealed class CollectionItemTypesAttribute : Attribute
    {
        public CollectionItemTypesAttribute(Type itemType) { ItemType = itemType; }
        public Type ItemType { get; }
    }
}

namespace Syncfusion.Collections.Web
{
    /// <summary>
    /// A list of items of a web control. A derived collection takes ownership of an item as it comes in
    /// (AddHandlers) and gives it up as it goes (ReleaseHandler); GetItemType and CreateItem name and make an
    /// item from its type name when the list is rebuilt.
    /// </summary>
    public abstract class Collection : CollectionBase
    {
        protected virtual void AddHandlers(object item) { }

        protected virtual void ReleaseHandler(object item) { }

        protected abstract string GetItemType(object item);

        protected abstract object CreateItem(string itemType);

        public object this[int index]
        {
            get { return List[index]; }
            set { List[index] = value; }
        }

        public int Add(object item) { return List.Add(item); }

        public void Insert(int index, object item) { List.Insert(index, item); }

        public void Remove(object item) { List.Remove(item); }

        public bool Contains(object item) { return List.Contains(item); }

        public int IndexOf(object item) { return List.IndexOf(item); }

        protected override void OnInsert(int index, object value) { AddHandlers(value); }

        protected override void OnSet(int index, object oldValue, object newValue)
        {
            ReleaseHandler(oldValue);
            AddHandlers(newValue);
        }

        protected override void OnRemoveComplete(int index, object value) { ReleaseHandler(value); }

        protected override void OnClear()
        {
            foreach (object item in InnerList)
                ReleaseHandler(item);
        }

        /// <summary>The type names of the items, in order, to rebuild the list with <see cref="Rebuild"/>.</summary>
        public string[] GetItemTypes()
        {
            string[] types = new string[Count];
            for (int i = 0; i < Count; i++)
                types[i] = GetItemType(InnerList[i]);
            return types;
        }

        /// <summary>Clears the list and fills it with new items of the given type names.</summary>
        public void Rebuild(string[] itemTypes)
        {
            Clear();
            foreach (string itemType in itemTypes)
                Add(CreateItem(itemType));
        }
    }
}
