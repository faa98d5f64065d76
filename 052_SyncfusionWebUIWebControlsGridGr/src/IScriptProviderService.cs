namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
    /// <summary>A control whose callback answer carries script that the page runs afterwards.</summary>
    public interface IScriptProviderService
    {
        bool RefreshNeedsScript { get; }

        string GetCallbackResultScript();
    }
}
