/*
 * Event arguments for user control events, carrying the raising control's id and any data object;
 * both can be replaced after construction.
 */
using System;
using System.Web;

public class UserControlEventArgs:EventArgs // Used for the delegate functionality
{
    private string controlId;
    private object data;
    
    public UserControlEventArgs(string ctlId, object data)
    {   
        controlId=ctlId;
        this.data=data;
    }

    public string ControlId
    {
        set {controlId = value;}
        get{return controlId;}
    }

    public object Data
    {
        set { data = value; }
        get { return data; }
    }
}
