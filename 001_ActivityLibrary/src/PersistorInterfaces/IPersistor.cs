namespace ActivityLibrary.PersistorInterfaces
{
	/// <summary>
	/// An activity that persists more than its own settings (see ISitePersistor).
	/// </summary>
	public interface IPersistor
	{
	}
}
