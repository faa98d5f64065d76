namespace brilaVik_ResetAdminPassword
{
    /// <summary>
    /// The SQL of the admin reset; {0} is the new password's salted hash (quotes doubled).
    /// </summary>
    internal static class Queries
    {
        internal const string ResetAdminPassword = "UPDATE accounts SET password1 = '{0}' WHERE unumber = 1";
    }
}
