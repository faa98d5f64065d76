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
    public abstract class Collection : ArrayList
    {
        protected virtual void AddHandlers(object item) { }

        protected virtual void ReleaseHandler(object item) { }

        protected abstract string GetItemType(object item);

        protected abstract object CreateItem(string itemType);

        public override object this[int index]
        {
            get { return base[index]; }
            set
            {
                ReleaseHandler(base[index]);
                AddHandlers(value);
                base[index] = value;
            }
        }

        public override int Add(object item)
        {
            AddHandlers(item);
            return base.Add(item);
        }

        public override void Insert(int index, object item)
        {
            AddHandlers(item);
            base.Insert(index, item);
        }

        public override void Remove(object item)
        {
            int index = IndexOf(item);
            if (index >= 0) RemoveAt(index);
        }

        public override void RemoveAt(int index)
        {
            object item = base[index];
            base.RemoveAt(index);
            ReleaseHandler(item);
        }

        public override void Clear()
        {
            foreach (object item in this)
                ReleaseHandler(item);
            base.Clear();
        }

        /// <summary>The type names of the items, in order, to rebuild the list with <see cref="Rebuild"/>.</summary>
        public string[] GetItemTypes()
        {
            string[] types = new string[Count];
            for (int i = 0; i < Count; i++)
                types[i] = GetItemType(this[i]);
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
