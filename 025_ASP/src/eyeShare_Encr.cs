namespace eyeShare_Encr
{
    /// <summary>
    /// The password hashing of EyeShare_Encr (044) under the name the login page uses.
    /// </summary>
    public class eyeShare_Encr : EyeShare_Encr.EyeShare_Encr
    {
    }
}
