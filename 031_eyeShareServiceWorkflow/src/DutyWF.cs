/*
 * Static facade over DutyBL for duty schedules, user lists and duty summaries; every method except
 * DutyTablesUpdate forwards its arguments to the DutyBL method of the same name. DutyTablesUpdate
 * takes only the changed rows and sends each changed table to its own DutyBL update, in a fixed
 * order. It then marks the caller's data set as accepted. Exceptions from DutyBL are caught and
 * rethrown to the caller.
 */
using System;
using eyeShareService.DataEntities;
using eyeShareService.BusinessLogic;

namespace eyeShareService.Workflow
{
    public class DutyWF
    {
        // Prevents a default instance of the DutyWF class from being created.
        private DutyWF() {}

        public static void DutyTablesUpdate(dsDutyData ds)
        {
            try
            {
                // GetChanges returns a copy holding only added, modified or deleted rows, or null
                // when nothing changed. In that case dsChanges is null and the whole update,
                // including AcceptChanges, is skipped.
                dsDutyData dsChanges = ds.GetChanges() as dsDutyData;
                if (dsChanges != null)
                {
                    // Tables go in the order Duty, Duty_Users, DutyDetails, DutyTimeFrames, and
                    // any table without changed rows is skipped. For example, editing one
                    // DutyDetails row calls only DutyDetailsUpdate.
                    if (dsChanges.Duty.Count > 0)
                    {
                        DutyBL.DutyUpdate(dsChanges);
                    }
                    if (dsChanges.Duty_Users.Count > 0)
                    {
                        DutyBL.DutyUsersUpdate(dsChanges);
                    }
                    if (dsChanges.DutyDetails.Count > 0)
                    {
                        DutyBL.DutyDetailsUpdate(dsChanges);
                    }
                    if (dsChanges.DutyTimeFrames.Count > 0)
                    {
                        DutyBL.DutyTimeFrameUpdate(dsChanges);
                    }
                    // AcceptChanges runs on the caller's ds, not on the copy, and only after every
                    // DutyBL call has returned. If any call throws, the original rows keep their
                    // pending state.
                    ds.AcceptChanges();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public static dsDutyData FillDutyDataByUserId(int userId)
        {
            dsDutyData ds = null;

            try
            {
                ds = DutyBL.FillDutyDataByUserId(userId);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;
        }

        public static dsDutyData FillDutyDataByDutyId(int dutyId)
        {
            dsDutyData ds = null;

            try
            {
                ds = DutyBL.FillDutyDataByDutyId(dutyId);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;
        }

        public static dsDutyData.DutyDetailsDataTable FillPartialDutyDetailsByDutyId(int dutyId, int userLevel, DateTime from, DateTime to)
        {
            // There is no try/catch here, so a DutyBL exception goes straight to the caller.
            // userLevel and the from/to range are passed through without checks.
            return DutyBL.FillPartialDutyDetailsByDutyId(dutyId, userLevel, from, to);
        }

        public static dsUserData FillUserData()
        {
            dsUserData ds = null;

            try
            {
                ds = DutyBL.FillUserData();
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;
        }

        public static dsDutyData GetAllDuties()
        {
            dsDutyData ds = null;

            try
            {
                ds = DutyBL.GetAllDuties();
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;
        }

        public static int DeleteAllFutureAssignments(int dutyId, int userId, DateTime startDate)
        {
            return DutyBL.DeleteAllFutureAssignments(dutyId, userId, startDate);
        }

        public static dsDutySummaryView GetDutyDataByTimeFrame(DateTime startTime, DateTime endTime)
        {
            dsDutySummaryView ds = null;

            try
            {
                ds = DutyBL.GetDutyDataByTimeFrame(startTime, endTime);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;
        }

        public static dsDutyData.AccountsDataTable GetUsersListByName(string name, int dutyId)
        {
            dsDutyData.AccountsDataTable dtAccounts = null;
            try
            {
                dtAccounts = DutyBL.GetUsersListByName(name, dutyId);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return dtAccounts;
        }
    }
}
