using System;
using eyeShareService.DataEntities;
using CommonInfrastructure;
using System.Linq.Expressions;
using System.Web.UI.WebControls;
using System.Web.UI;

namespace eyeShareUiInfrastructure.Managers
{
    /// <summary>
    /// Values are powers of two so they can be combined and tested with bitwise AND.
    /// </summary>
    [Flags]
    public enum TableTypes: short
    {
        DutyDT=1, 
        Duty_UsersDT=2, 
        Duty_Accounts=4, 
        Duty_Timeframes=8
    }
}
