/*
 * Declares one Validate method; FormAssignSite's implementation throws on failure.
 */
namespace ActivityLibrary.Interfaces
{
    public interface IValidatble
    {
        bool Validate();
    }
}
