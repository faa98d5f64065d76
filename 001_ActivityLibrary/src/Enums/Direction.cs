namespace ActivityLibrary.Enums
{
	/// <summary>
	/// Enumerates the possible directions.
	/// </summary>
	public enum Direction
	{
		/// <summary>
		/// No direction specified
		/// </summary>
		_None = 0,

		/// <summary>
		/// Values follow _None = 0, so _In is 1 and _Out is 2.
		/// </summary>
		_In,

		_Out
	}
}
