namespace CommonInfrastructure.Utilities
{
    /// <summary>
    /// The conversions of CommonUtilities in the extension-method form that the pages call.
    /// </summary>
    public static class CommonUtilitiesExtensions
    {
        public static T ConvertToTemplate<T>(this object obj)
        {
            return CommonUtilities.ConvertToTemplate<T>(obj);
        }

        public static int ParseInt32(this string str, int defaultValue)
        {
            return CommonUtilities.ParseInt32(str, defaultValue);
        }
    }
}
