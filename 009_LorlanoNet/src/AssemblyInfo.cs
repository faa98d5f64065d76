using System.Web.UI;

// The StateBag's client script, served by the ScriptManager from this assembly.
[assembly: WebResource("Lorlano.Net.StateBag.js", "text/javascript")]
