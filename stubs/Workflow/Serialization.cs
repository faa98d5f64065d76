// Stand-in for System.Workflow.ComponentModel.Serialization (Windows Workflow Foundation 3): the XOML
// markup serializer. It writes an activity tree as XOML (one element per activity, x:Name, and each
// settable property as an attribute: an activity type's own properties unless null or at their
// [DefaultValue], WF3's only where they differ from a new activity's) and reads it back.
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Xml;

namespace System.Workflow.ComponentModel.Serialization
{
    public partial class WorkflowMarkupSerializer
    {
        public const string WorkflowNamespace = "http://schemas.microsoft.com/winfx/2006/xaml/workflow";
        public const string XamlNamespace = "http://schemas.microsoft.com/winfx/2006/xaml";
        private const string ClrNamespacePrefix = "clr-namespace:";

        public void Serialize(XmlWriter writer, object obj)
        {
            Activity root = (Activity)obj;
            Dictionary<string, string> prefixes = new Dictionary<string, string>();
            CollectNamespaces(root, prefixes);
            WriteActivity(writer, root, prefixes, true);
            writer.Flush();
        }

        public object Deserialize(XmlReader reader)
        {
            XmlDocument document = new XmlDocument();
            document.Load(reader);
            return ReadActivity(document.DocumentElement);
        }

        private static string NamespaceOf(Type type)
        {
            if (type.Assembly == typeof(Activity).Assembly)
                return WorkflowNamespace;
            return ClrNamespacePrefix + type.Namespace + ";Assembly=" + type.Assembly.FullName;
        }

        private static void CollectNamespaces(Activity activity, Dictionary<string, string> prefixes)
        {
            string ns = NamespaceOf(activity.GetType());
            if (ns != WorkflowNamespace && !prefixes.ContainsKey(ns))
                prefixes.Add(ns, "ns" + prefixes.Count);
            CompositeActivity composite = activity as CompositeActivity;
            if (composite != null)
                foreach (Activity child in composite.Activities)
                    CollectNamespaces(child, prefixes);
        }

        private static void WriteActivity(XmlWriter writer, Activity activity, Dictionary<string, string> prefixes, bool isRoot)
        {
            Type type = activity.GetType();
            string ns = NamespaceOf(type);
            if (ns == WorkflowNamespace)
                writer.WriteStartElement(type.Name, WorkflowNamespace);
            else
                writer.WriteStartElement(prefixes[ns], type.Name, ns);
            if (isRoot)
            {
                foreach (KeyValuePair<string, string> pair in prefixes)
                    writer.WriteAttributeString("xmlns", pair.Value, null, pair.Key);
                writer.WriteAttributeString("xmlns", "x", null, XamlNamespace);
            }
            writer.WriteAttributeString("x", "Name", XamlNamespace, activity.Name);

            object fresh = null;
            try { fresh = Activator.CreateInstance(type); } catch (Exception) { }
            foreach (PropertyInfo property in SerializableProperties(type))
            {
                TypeConverter converter = TypeDescriptor.GetConverter(property.PropertyType);
                object raw = property.GetValue(activity, null);
                string value = converter.ConvertToInvariantString(raw);
                DefaultValueAttribute defaultValue = (DefaultValueAttribute)Attribute.GetCustomAttribute(property, typeof(DefaultValueAttribute));
                if (raw == null || (defaultValue != null && Equals(defaultValue.Value, raw)))
                    continue;
                // WF3's own properties are dependency properties, written when set; an activity
                // type's plain properties are written whatever their value.
                if (property.DeclaringType.Assembly == typeof(Activity).Assembly && fresh != null && value == converter.ConvertToInvariantString(property.GetValue(fresh, null)))
                    continue;
                writer.WriteAttributeString(property.Name, value);
            }
            if (fresh is IDisposable)
                ((IDisposable)fresh).Dispose();

            CompositeActivity composite = activity as CompositeActivity;
            if (composite != null)
                foreach (Activity child in composite.Activities)
                    WriteActivity(writer, child, prefixes, false);
            writer.WriteEndElement();
        }

        /// <summary>Public read-write properties whose values convert to text and back.</summary>
        private static IEnumerable<PropertyInfo> SerializableProperties(Type type)
        {
            foreach (PropertyInfo property in type.GetProperties(BindingFlags.Public | BindingFlags.Instance))
            {
                if (property.Name == "Name" || !property.CanRead || property.GetSetMethod() == null || property.GetIndexParameters().Length > 0)
                    continue;
                DesignerSerializationVisibilityAttribute visibility = (DesignerSerializationVisibilityAttribute)Attribute.GetCustomAttribute(property, typeof(DesignerSerializationVisibilityAttribute));
                if (visibility != null && visibility.Visibility == DesignerSerializationVisibility.Hidden)
                    continue;
                TypeConverter converter = TypeDescriptor.GetConverter(property.PropertyType);
                if (converter.CanConvertTo(typeof(string)) && converter.CanConvertFrom(typeof(string)))
                    yield return property;
            }
        }

        private static Activity ReadActivity(XmlElement element)
        {
            Type type = ResolveType(element);
            Activity activity = (Activity)Activator.CreateInstance(type);
            foreach (XmlAttribute attribute in element.Attributes)
            {
                if (attribute.NamespaceURI == XamlNamespace && attribute.LocalName == "Name")
                    activity.Name = attribute.Value;
                if (attribute.NamespaceURI.Length > 0 || attribute.Prefix == "xmlns" || attribute.Name == "xmlns")
                    continue;
                PropertyInfo property = type.GetProperty(attribute.LocalName, BindingFlags.Public | BindingFlags.Instance);
                if (property == null || property.GetSetMethod() == null)
                    throw new XmlException(string.Format("{0} has no settable property {1}.", type.FullName, attribute.LocalName));
                object value = TypeDescriptor.GetConverter(property.PropertyType).ConvertFromString(null, CultureInfo.InvariantCulture, attribute.Value);
                property.SetValue(activity, value, null);
            }
            CompositeActivity composite = activity as CompositeActivity;
            foreach (XmlElement child in element.ChildNodes.OfType<XmlElement>())
            {
                if (composite == null)
                    throw new XmlException(string.Format("{0} cannot hold child activities.", type.FullName));
                composite.Activities.Add(ReadActivity(child));
            }
            return activity;
        }

        private static Type ResolveType(XmlElement element)
        {
            string ns = element.NamespaceURI;
            Type type = null;
            if (ns == WorkflowNamespace)
            {
                type = typeof(Activity).Assembly.GetExportedTypes().FirstOrDefault(t => t.Name == element.LocalName && typeof(Activity).IsAssignableFrom(t));
            }
            else if (ns.StartsWith(ClrNamespacePrefix, StringComparison.Ordinal))
            {
                string[] parts = ns.Substring(ClrNamespacePrefix.Length).Split(new[] { ';' }, 2);
                string fullName = parts[0] + "." + element.LocalName;
                if (parts.Length > 1 && parts[1].StartsWith("Assembly=", StringComparison.Ordinal))
                    type = Type.GetType(fullName + ", " + parts[1].Substring("Assembly=".Length), false);
                if (type == null)
                    type = AppDomain.CurrentDomain.GetAssemblies().Select(a => a.GetType(fullName, false)).FirstOrDefault(t => t != null);
            }
            if (type == null)
                throw new XmlException(string.Format("Unknown activity type {0} in namespace {1}.", element.LocalName, ns));
            return type;
        }
    }
}
