namespace eyeShareEnums
{
    /// <summary>
    /// The account roles that see every report: the administrator and the event center's operator.
    /// </summary>
    public enum UserRole
    {
        Admin = CommonInfrastructure.Enums.UserRole.Admin,
        EventCenter = CommonInfrastructure.Enums.UserRole.Operator
    }
}
