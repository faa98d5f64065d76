/*
 * Declares an empty Constants class with no members or values.
 */
namespace eyeShareUiInfrastructure.Constants
{
    public class Constants
    {
    }
}
