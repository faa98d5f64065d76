/*
 * Groups a user's duty, navigation, identity, timezone and view settings into one object. Every
 * part except CurrentDuty is created with the object, so CurrentDuty starts null and callers must
 * check it before use. The setters can replace any part.
 */
using System.Web;

namespace eyeShareUiInfrastructure.State
{
    public class UserState
    {
        DutyState currDuty;
        public DutyState CurrentDuty
        {
            get {return currDuty;}
            set { currDuty = value; }
        }

        NavigationState navState = new NavigationState();
        public NavigationState NavState
        {
            get {return navState;}
            set { navState = value; }
        }

        UserIdentity userIdent = new UserIdentity();
        public UserIdentity UserIdent
        {
            get {return userIdent;}
            set {userIdent = value;}
        }

        Timezone timezone = new Timezone();
        public Timezone Timezone
        {
            get { return timezone; }
            set { timezone = value; }
        }

        ViewingParams viewingParams = new ViewingParams();
        public ViewingParams ViewingParams
        {
            get { return viewingParams; }
            set { viewingParams = value; }
        }
    }
}
