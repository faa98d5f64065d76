namespace ActivityLibrary
{
	/// <summary>
	/// Tracks how an item has changed since it was loaded.
	/// </summary>
	public enum DataState
	{
		Unchanged,
		Added,
		Modified,
		Deleted
	}

	/// <summary>
	/// Returns whether activityName is already in use within codeActivityData.
	/// </summary>
	internal delegate bool IsExisted(CodeListData codeActivityData, string activityName);

	public enum SolutionTypes
	{
		Automatic, 
		Manual,
		Best
	}

	/// <summary>
	/// Defines the types of value data that are available.
	/// </summary>
	public enum ValueType
	{
		StoredValue,
		UserDefinedValue,
        CustomCondition,
        Text
	}
}
