namespace ActivityLibrary.Enums
{
	/// <summary>
	/// Defines the data type of the script return value.
	/// </summary>
	public enum ReturnType
	{
		/// <summary>
		/// Bool is 0, the default for an unset field.
		/// </summary>
		Bool,
		Double, 
		Float, 
		Int,
		String
	}
}
