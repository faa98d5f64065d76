namespace UserModule
{
    /// <summary>
    /// The level of a shift's user: level 1, the first one called, is the duty's admin.
    /// </summary>
    public enum UserLevelType
    {
        Admin = 1
    }
}
