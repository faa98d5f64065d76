using System;
using System.ComponentModel;
using System.Globalization;

namespace renvelin.Runtime {
    /// <summary>
    /// Parses a string into a value of a type known only at run time.
    /// </summary>
    public static class Parsing {
        public static bool TryParse(Type type, string text, out object value) {
            value = null;
            if (type == null)
                return false;
            try {
                if (type.IsEnum)
                    value = Enum.Parse(type, text, true);
                else
                    value = TypeDescriptor.GetConverter(type).ConvertFromString(null, CultureInfo.InvariantCulture, text);
                return value != null || !type.IsValueType;
            } catch (Exception) {
                value = null;
                return false;
            }
        }
    }
}
