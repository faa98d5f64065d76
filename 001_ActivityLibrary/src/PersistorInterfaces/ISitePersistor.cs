/*
 * Extends IPersistor with a settable site id and site name.
 */
namespace ActivityLibrary.PersistorInterfaces
{
	public interface ISitePersistor : IPersistor
	{
		int SiteId { get; set; } 
		string SiteName { get; set; }
	}
}
