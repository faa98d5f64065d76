/*
 * Holds a user id, which is -1 until set, and a current permission stored as a plain int rather
 * than an enum.
 */
using System.Web;

namespace eyeShareUiInfrastructure.State
{
    public class UserIdentity
    {
        int userId = -1;

        public int UserId
        { 
            get {return userId;}
            set { userId = value; }
        }

        int userCurrPermission;

        public int UserCurrPermission
        {
            get { return userCurrPermission; }
            set { userCurrPermission = value; }
        }
    }
}
