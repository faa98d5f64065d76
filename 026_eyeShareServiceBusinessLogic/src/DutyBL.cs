/*
 * Duty business logic: it saves changed duty tables to the default database and passes duty, user
 * and time-frame queries through to DutyDAL. Each update method has the same guard, then saves one
 * table of the shared dsDutyData under its own group code. The user lookup turns a single matching
 * duty into that duty's full data.
 */
using System;
using eyeShareService.DataEntities;
using eyeShareService.DataAccess;
using CommonInfrastructure.Helpers;
using CommonInfrastructure.Enums;

namespace eyeShareService.BusinessLogic
{
    public class DutyBL
    {

        /// <summary>
        /// The private constructor stops instances from being created, since every member is
        /// static.
        /// </summary>
        private DutyBL()
        {
        }

        public static void DutyDetailsUpdate(dsDutyData ds)
        {
            if (ds != null)
            {
                // Saving requires a non-null dataset with pending changes and at least one
                // DutyDetails row. Otherwise the call does nothing.
                if (ds.HasChanges() && ds.DutyDetails.Count > 0)
                {

                    DataSetHelper.SaveDataSetToDefaultDb(ds, ds.DutyDetails.TableName, GroupCode.DutyDetails);
                }
            }
        }

        public static void DutyUpdate(dsDutyData ds)
        {
            if (ds != null)
            {
                // The same guard as DutyDetailsUpdate, applied to the Duty table.
                if (ds.HasChanges() && ds.Duty.Count > 0)
                {
                    DataSetHelper.SaveDataSetToDefaultDb(ds, ds.Duty.TableName, GroupCode.Duty);
                }
            }
        }

        public static void DutyUsersUpdate(dsDutyData ds)
        {
            if (ds != null)
            {
                // The same guard, applied to the Duty_Users table. HasChanges covers the whole
                // dataset, so changes in other tables can also pass it.
                if (ds.HasChanges() && ds.Duty_Users.Count > 0)
                {
                    DataSetHelper.SaveDataSetToDefaultDb(ds, ds.Duty_Users.TableName, GroupCode.Duty_Users);
                }
            }
        }

        public static void DutyTimeFrameUpdate(dsDutyData ds)
        {
            if (ds != null)
            {
                // The same guard, applied to the DutyTimeFrames table with its own group code.
                if (ds.HasChanges() && ds.DutyTimeFrames.Count > 0)
                {
                    DataSetHelper.SaveDataSetToDefaultDb(ds, ds.DutyTimeFrames.TableName, GroupCode.DutyTimeFrames);
                }
            }
        }

        public static dsDutyData FillDutyDataByDutyId(int dutyId)
        {
            dsDutyData ds = new dsDutyData();

            // The newly created dataset is discarded in favour of the one DutyDAL returns.
            ds = DutyDAL.FillDutyDataByDutyId(dutyId);
            
            return ds;
        }

        public static dsDutyData.DutyDetailsDataTable FillPartialDutyDetailsByDutyId(int dutyId, int userLevel, DateTime from, DateTime to)
        {
            // The user level and the from/to range are passed unchanged to DutyDAL, which does the
            // filtering.
            return DutyDAL.FillPartialDutyDetailsByDutyId(dutyId, userLevel, from, to);
        }

        // Used by End User to retrive Duty current and future Duties that are assigned to him.
        public static dsDutyData FillDutyDataByUserId(int userId)
        {
            dsDutyData ds = new dsDutyData();

            ds = DutyDAL.FillDutyDataByUserId(userId);

            // Only when the user has exactly one duty is the result reloaded as that duty's full
            // data, keyed by its Dnumber. With zero or several duties, the user-based result is
            // returned as is.
            if (ds != null && ds.Duty.Count == 1)
            {
                ds = DutyDAL.FillDutyDataByDutyId(ds.Duty[0].Dnumber);
            }

            return ds;
        }

        public static dsUserData FillUserData()
        {
            dsUserData ds = new dsUserData();


            // DutyDAL supplies the user data; the empty dataset created above is not used.
            ds = DutyDAL.FillUserData();

            return ds;
        }

        public static dsDutyData GetAllDuties()
        {
            dsDutyData ds = new dsDutyData();

            ds = DutyDAL.GetAllDuties();

            return ds;
        }
        public static dsDutySummaryView GetDutyDataByTimeFrame(DateTime startTime, DateTime endTime)
        {
            dsDutySummaryView ds = new dsDutySummaryView();


            // The start and end times are passed through unchanged; the summary view comes from
            // DutyDAL.
            ds = DutyDAL.GetDutyDataByTimeFrame(startTime, endTime);

            return ds;
        }

        public static int DeleteAllFutureAssignments(int dutyId, int userId, DateTime startDate)
        {
            // This returns whatever integer DutyDAL reports for the delete from startDate onward.
            return DutyDAL.DeleteAllFutureAssignments(dutyId, userId, startDate);
        }

        public static dsDutyData.AccountsDataTable GetUsersListByName(string name, int dutyId)
        {
            dsDutyData.AccountsDataTable users = new dsDutyData.AccountsDataTable();
            // The search is by name within the given duty id, and the table from DutyDAL replaces
            // the empty one.
            users = DutyDAL.GetUsersListByName(name, dutyId);

            return users;

        }

      



    }
}
