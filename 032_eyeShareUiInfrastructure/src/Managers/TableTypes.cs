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
        Duty_Timeframes=8,
        // The duty's own row, its memberships (who edits it), and every table of the duty.
        DutyData=DutyDT,
        AdvancedDutyData=Duty_UsersDT,
        AllTables=DutyDT|Duty_UsersDT|Duty_Accounts|Duty_Timeframes, AllState=AllTables, ALL_DUTY_TABLES=AllTables,
        // A table of group notes, which this site doesn't keep.
        GROUP_NOTES_TABLE=16
    }
}
