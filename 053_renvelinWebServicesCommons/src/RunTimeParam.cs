/*
 * Carries a parameter's name, type name and string value across a service boundary and converts
 * the string into an object of the named type when asked. Only Name, TypeName and Value are
 * serialized, so ParsedValue is empty on the receiving side until TryParsingValueToType succeeds
 * there.
 */
using System;
using System.Runtime.Serialization;
using renvelin.Runtime;

namespace renvelin.WebServices.Commons {
    /// <summary>
    /// Message Body Param with Runtime support
    /// </summary>
    [DataContract]
    public class RunTimeParam {
        #region fields
        private string Name_ = null;
        private string TypeName_ = null;
        private string Value_ = null;
        private object ParsedValue_ = null;
        #endregion

        #region properties
        [DataMember]
        public string Name { get { return Name_; } set { Name_ = value; } }
        [DataMember]
        public string TypeName { get { return TypeName_; } set { TypeName_ = value; } }
        [DataMember]
        public string Value { get { return Value_; } set { Value_ = value; } }
        public object ParsedValue { get { return ParsedValue_; } set { ParsedValue_ = value; } }
        #endregion

        public RunTimeParam(string name, string type, string value) {
            Name = name;
            TypeName = type;
            Value = value;
        }

        /// <summary>
        /// The value defaults to an empty string.
        /// </summary>
        public RunTimeParam(string name, string type) : this(name, type, string.Empty) {
        }

        public string[] ToParamNameAndType() { return new[] { Name, TypeName }; }
        public string[] GetParamNameTypeAndValue() { return new[] { Name, TypeName, Value }; }
        /// <summary>
        /// Returns null when TypeName cannot be resolved.
        /// </summary>
        public Type ReflectedType() { return Type.GetType(TypeName); }
                

        public bool TryParsingValueToType() {
            try {
                // String-typed values skip the parser and are copied as-is, so even a null Value
                // succeeds.
                if (TypeName == typeof(string).FullName) {
                    ParsedValue = Value;
                    return true;
                }

                object o;
                var success = Parsing.TryParse(Type.GetType(TypeName), Value, out o);
                // On failure the previous ParsedValue is left in place.
                if (success)
                    ParsedValue = o;
                return success;
            } catch (Exception) {
                return false;
            }           
        }
    }
}
