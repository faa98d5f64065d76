/*
 * Enumerates language kinds, with None as the first and default value.
 */
namespace ActivityLibrary.Enums
{
	public enum LanguageType
	{
		None,
		CSharp,
		VBNET,		// VBNet
		SQL,
		VBScript
	}
}
