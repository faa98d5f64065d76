/*
 * Holds the duty a user is working in: its id, the user's level, a date range and the user's
 * permission on it. All of these are plain values set by callers.
 */
using System;
using System.Web;
using CommonInfrastructure.Enums;

namespace eyeShareUiInfrastructure.State
{
    public class DutyState
    {
        /// <summary>
        /// Starts at -1; GetCurrentUserPermissionOnDuty returns NoAccess for any negative id.
        /// </summary>
        int dutyId = -1;
        private int userLevel;
        private DateTime minDate;
        private DateTime maxDate;
        private PermissionLevel permissionOnDuty;

        public int DutyId { 
            get {return dutyId;} 
            set { dutyId = value; }
        }
        public int UserLevel
        {
            get { return userLevel; }
            set { userLevel = value; }
        }
        public DateTime MinDate
        {
            get { return minDate; }
            set { minDate = value; }
        }
        public DateTime MaxDate
        {
            get { return maxDate; }
            set { maxDate = value; }
        }
        public PermissionLevel PermissionOnDuty
        {
            get { return permissionOnDuty; }
            set { permissionOnDuty = value; }
        }
    }
}
