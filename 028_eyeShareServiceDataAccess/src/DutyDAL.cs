/*
 * Runs duty and user stored procedures and returns typed datasets, or single tables taken from
 * them. Every method opens its own Database through BaseDAL.GetDatabase and adds its parameters.
 * Most methods then fill a new dataset with LoadDataSet, while deleting future assignments runs
 * ExecuteNonQuery and returns its count. No state is kept between calls, so the methods can be
 * called in any order. When one procedure returns several result sets, the table-name array
 * decides which table each set fills.
 */
using eyeShareService.DataEntities;
using System;
using System.Data;
using System.Data.Common;
using Microsoft.Practices.EnterpriseLibrary.Data;
using static eyeShareService.ConstantsEnums.eyeShareServiceConstants;

namespace eyeShareService.DataAccess
{
    public static class DutyDAL
    {
        public static dsDutyData FillDutyDataByDutyId(int dutyId)
        {
            string[] tables = null;
            dsDutyData myDataset = new dsDutyData();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.FillDutyDataByDutyId);

            database.AddInParameter(dbCommand, "@dutyId", DbType.Int32, dutyId);

            // LoadDataSet maps result sets to these names by position. The procedure must
            // therefore return Accounts, Duty, DutyDetails, Duty_Users and DutyTimeFrames in this
            // order, or rows land in the wrong tables.
            tables = new string[] { myDataset.Accounts.TableName, myDataset.Duty.TableName, 
                myDataset.DutyDetails.TableName, myDataset.Duty_Users.TableName, myDataset.DutyTimeFrames.TableName  };
            database.LoadDataSet(dbCommand, myDataset, tables);

            return myDataset;
        }

        public static dsDutyData.DutyDetailsDataTable FillPartialDutyDetailsByDutyId(int dutyId, int userLevel, DateTime from, DateTime to)
        {
            string[] tables = null;
            dsDutyData myDataset = new dsDutyData();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.DutyDetails_PartialSelectByDutyId);

            database.AddInParameter(dbCommand, "@dutyId", DbType.Int32, dutyId);
            database.AddInParameter(dbCommand, "@userLevel", DbType.Int32, userLevel);
            database.AddInParameter(dbCommand, "@fromDate", DbType.DateTime, from);
            database.AddInParameter(dbCommand, "@toDate", DbType.DateTime, to);

            tables = new string[] { myDataset.DutyDetails.TableName };
            database.LoadDataSet(dbCommand, myDataset, tables);

            // Only the DutyDetails table is handed back, and the rest of the new dataset is
            // dropped.
            return myDataset.DutyDetails;
        }

        public static dsDutyData FillDutyDataByUserId(int userId)
        {
            string[] tables = null;
            dsDutyData myDataset = new dsDutyData();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.FillDutyDataByUserId);

            database.AddInParameter(dbCommand, "@userId", DbType.Int32, userId);

            // Only Duty_Users is filled, so the other dsDutyData tables in the returned dataset
            // stay empty.
            tables = new string[] { myDataset.Duty_Users.TableName };
            database.LoadDataSet(dbCommand, myDataset, tables);

            return myDataset;
        }

        public static dsUserData FillUserData()
        {
            string[] tables = null;
            dsUserData myDataset = new dsUserData();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.FillUserData);

            // No parameters are sent; only the UserDetails table of the dsUserData is filled.
            tables = new string[] { myDataset.UserDetails.TableName };
            database.LoadDataSet(dbCommand, myDataset, tables);



            return myDataset;
        }

        public static dsDutyData GetAllDuties()
        {
            dsDutyData myDataset = new dsDutyData();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.GetAllDuties);

            // With no parameters, Duty receives every row the procedure returns.
            database.LoadDataSet(dbCommand, myDataset, myDataset.Duty.TableName);

            return myDataset;
        }

        public static dsDutySummaryView GetDutyDataByTimeFrame(DateTime startTime, DateTime endTime)
        {
            dsDutySummaryView myDataset = new dsDutySummaryView();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.GetDutyDataByTimeFrame);

            database.AddInParameter(dbCommand, "@startTime", DbType.DateTime, startTime);
            database.AddInParameter(dbCommand, "@endTime", DbType.DateTime, endTime);

            // Results fill the DutiesSearchResult table of a dsDutySummaryView for the given start
            // and end times.
            database.LoadDataSet(dbCommand, myDataset, myDataset.DutiesSearchResult.TableName);

            return myDataset;
        }

        public static Int32 DeleteAllFutureAssignments(int dutyId, int userId, DateTime startDate)
        {
            dsDutySummaryView myDataset = new dsDutySummaryView();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.DutyDetails_DeleteFutureAssignmentsOfUserId);

            database.AddInParameter(dbCommand, "@dutyId", DbType.Int32, dutyId);
            database.AddInParameter(dbCommand, "@userId", DbType.Int32, userId);
            database.AddInParameter(dbCommand, "@fromDate", DbType.DateTime, startDate);

           // ExecuteNonQuery returns the row count the database reports, for example 3 when three
           // future assignments are removed. It can be -1 if the procedure suppresses row counts.
           return database.ExecuteNonQuery(dbCommand);
        }

        public static dsDutyData.AccountsDataTable GetUsersListByName(string name, int dutyId)
        {
            dsDutyData dsUsers = new dsDutyData();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.GetUsersList);

            database.AddInParameter(dbCommand, "@name", DbType.String, name);
            database.AddInParameter(dbCommand, "@dutyId", DbType.Int32, dutyId);

            // Users matching the name for the given duty fill Accounts, and only that table is
            // returned.
            database.LoadDataSet(dbCommand, dsUsers, dsUsers.Accounts.TableName);

            return dsUsers.Accounts;
        }
    }
}
