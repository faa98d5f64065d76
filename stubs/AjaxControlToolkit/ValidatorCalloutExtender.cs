// Stand-in for the AjaxControlToolkit's ValidatorCalloutExtender: it shows the target validator's
// message beside the field, as the validator's own text does, so it only keeps its target's name.
using System.Web.UI;

namespace AjaxControlToolkit
{
    public class ValidatorCalloutExtender : Control
    {
        public string TargetControlID { get; set; }
    }
}
