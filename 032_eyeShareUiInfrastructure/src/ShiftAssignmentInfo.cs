/*
 * Holds one user's shift assignment on a duty, with the user's name, contact details and display
 * color, as filled by ShiftAssignmentList.AllData. Subject mirrors UserFullname for display. The
 * contact fields are write-only properties paired with Get methods. The color arrives as a
 * comma-separated string that UserColor parses once and then caches.
 */
using System;
using System.Drawing;
using CommonInfrastructure.Utilities;

/// <summary>
/// SelectedShiftState, also serializable, stores an instance of this class in SelectedApp.
/// </summary>
[Serializable]

public class ShiftAssignmentInfo
{
    #region Private fields
    int _rowId;
    DateTime _startTime;
    DateTime _endTime;

    int _userId;
    string _userFullname;
    string _userEmployeeNumber;
    string _userEmaill;
    string _userPnumber2;
    string _userHomePhoneNumber;
    string _userStringColor;

    /// <summary>
    /// AllData does not set this field, so it holds only what a caller assigns.
    /// </summary>
    DateTime _lastClicked;
    #endregion //Private fields

    #region Properties
    public int ID
    {
        get
        {
            return _rowId;
        }
        set
        {
            _rowId = value;
        }
    }
    /// <summary>
    /// Read-only; returns UserFullname, so it is null until that is set.
    /// </summary>
    public string Subject
    {
        get
        {
            return UserFullname;
        }
    }

    public DateTime Start
    {
        get
        {
            return _startTime;
        }
        set
        {
            _startTime = value;
        }
    }

    public DateTime End
    {
        get
        {
            return _endTime;
        }
        set
        {
            _endTime = value;
        }
    }

    public int UserId
    {
        get 
        {
            return _userId;
        }
        set 
        {
            _userId = value;
        }
    }
    public string UserFullname
    {
        get
        {
            return _userFullname;
        }
        set
        {
            _userFullname = value;
        }
    }
    public string GetUserEmployeeNumber()
    {
        return _userEmployeeNumber;
    }
    public string UserEmployeeNumber
    {
        set
        {
            _userEmployeeNumber = value;
        }
    }
    public string GetUserEmail()
    {
        return _userEmaill;
    }
    public string UserEmail
    {
        set
        {
            _userEmaill = value;
        }
    }
    public string GetUserPnumber2()
    {
        return _userPnumber2;
    }
    public string UserPnumber2
    {
        set
        {
            _userPnumber2 = value;
        }
    }

    public string GetUserHomePhoneNumber()
    {
        return _userHomePhoneNumber;
    }

    public string UserHomePhoneNumber
    {
        set
        {
            _userHomePhoneNumber = value;
        }
    }

    public DateTime LastClicked
    {
        get 
        {
            return _lastClicked;
        }
        set
        {
            _lastClicked = value;
        }
    }

    /// <summary>
    /// Cache for UserColor. It is null until the first read; after that, new UserStringColor values
    /// do not change the returned color.
    /// </summary>
    private Color? _userParsedColor = null;
    public Color UserColor
    {
        get
        {
            if (_userParsedColor != null)
            {
                return (Color)_userParsedColor;
            }

            string[] parts;
            int r = 0, g = 0, b = 0;
            if (!String.IsNullOrEmpty(_userStringColor))
            {
                // Empty entries are dropped, so "10,,20,30" yields the three parts 10, 20 and 30.
                parts = _userStringColor.Split(new char[] { ',' },
                                                StringSplitOptions.RemoveEmptyEntries);
                // Any other count leaves black: "12,34" gives Color.FromArgb(0, 0, 0).
                if (parts.Length == 3)
                {
                    r = CommonUtilities.ParseInt32(parts[0], 0);
                    g = CommonUtilities.ParseInt32(parts[1], 0);
                    b = CommonUtilities.ParseInt32(parts[2], 0);
                }
            }
            // Color.FromArgb throws ArgumentException if a parsed component falls outside 0 to
            // 255, and in that case nothing is cached.
            _userParsedColor = Color.FromArgb(r, g, b);
            return (Color)_userParsedColor;
        }
    }
    public string UserStringColor
    {
        set
        {
            _userStringColor = value;
        }
    }
    #endregion //Properties
}
