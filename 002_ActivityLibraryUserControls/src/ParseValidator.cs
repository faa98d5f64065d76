using System;
using System.Reflection;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// Encapsulates a logic to validate if a string can be parsed in a base type. 
    /// </summary>
    public class ParseValidator
    {
        /// <summary>
        /// Tries to inovke TryParse method of supplied data type.
        /// </summary>
        /// <param name="text">The  text which needs to be tried for base data type.</param>
        /// <param name="typeName">TypeName to  on which to invoke TryParse() method.</param>
        /// <returns>True if text is valid string for given data type otherwise it returns false.</returns>
        /// <exception cref="ArgumentException">Thrown when text is Null or Empty</exception>
        public static bool TryParse(string text, string typeName)
        {
            // Empty text is rejected with an exception rather than returning false, so callers
            // must check for empty input before calling.
            if (string.IsNullOrEmpty(text))
            {
                throw new ArgumentException("text can not be null or empty.", "text");
            }

            try
            {
                // GetType returns null for a name it cannot resolve, so typeName should be a full
                // name such as System.Int32. A null type makes the next line throw, and that
                // exception is rethrown to the caller.
                Type type = Type.GetType(typeName);
                MethodInfo methodInfo = type.GetMethod("TryParse", new[] { typeof(string), type.MakeByRefType() });
                object[] args = new object[] { text, null };

                // Types without a static TryParse(string, out T) give false instead of throwing.
                return methodInfo != null && (bool)methodInfo.Invoke(null, args);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
}
