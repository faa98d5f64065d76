/*
 * Keeps one cached data set per duty in the application cache and returns its tables and detail
 * rows to callers. Detail rows are fetched one month and user level at a time and kept inside the
 * duty's entry, while edits to them go into a separate table of pending changes. GetDutyEntry is
 * the single way an entry is obtained: it loads a missing entry from the service gateway under a
 * per-duty write lock. Detail queries merge the month tables with the pending changes.
 * SaveDutyDetails sends the pending changes and then drops the entry, and the other Save methods
 * send one table and mark it unchanged.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

using eyeShareService.DataEntities;
using ServicesGateway;
using CommonInfrastructure;
using CommonInfrastructure.Helpers;
using System.Data;
using eyeShareUiInfrastructure.Enums;
using eyeShareUiInfrastructure.Structs;
using eyeShareUiInfrastructure.Utils;

using System.Collections.Concurrent;

namespace eyeShareUiInfrastructure.Managers
{
    /// <summary>
    /// Process-wide singleton reached through Instance; its lock table and the cache entries it
    /// creates are shared by every caller.
    /// </summary>
    public sealed class DutyManager
    {
        /// <summary>
        /// Volatile so the unlocked null check in Instance never sees a reference to an instance
        /// that is still being constructed.
        /// </summary>
        private static volatile DutyManager instance;

        //we want to catch cases where we want to retrieve a cached object (reader) whilst in another thread caching (writing)
        // so we use a readerWriter lock to make sure weither its a reader or a writer, no one is stepping into the shoes of the other.
        private Hashtable dutyEntryLocks = new Hashtable();

        /// <summary>
        /// Twenty minutes, passed to CacheHelper with each new duty entry.
        /// </summary>
        private static TimeSpan TIME_TO_KEEP = new TimeSpan(0, 20, 0);
        /// <summary>
        /// Two minutes, the default age after which IsDataOld reports a table as stale.
        /// </summary>
        private static TimeSpan MAX_AGE = new TimeSpan(0, 2, 0);
        private static object syncRoot = new object();

        #region Dirty Constructor
        /// <summary>
        /// Private, so the only instance comes from Instance.
        /// </summary>
        private DutyManager() {}
        #endregion
        #region Properties

        public static DutyManager Instance
        {
            get
            {
                // The first check avoids taking syncRoot once the instance exists; the second,
                // under the lock, stops two threads that both saw null from each creating one.
                if (instance == null)
                {
                    lock (syncRoot)
                    {
                        if (instance == null)
                        {
                            instance = new DutyManager();
                        }
                    }
                }
                return instance;
            }
        }

        #endregion

        /// <summary>
        /// Duty 42 gives "CachedDuty_42"; the same string is the cache key and the key in
        /// dutyEntryLocks, which is what lets the removal callback find the lock.
        /// </summary>
        public static string GetDutyKey(int dutyId)
        {
            return String.Concat("CachedDuty_" + dutyId);
        }

        #region Duty Detail CRUD Method
        /// <summary>
        /// Merges the cached table of each calendar month touched by the range, optionally adds
        /// pending changes, then filters; the result is a deferred query over the merged table.
        /// </summary>
        public EnumerableRowCollection<dsDutyData.DutyDetailsRow> GetDutyDetails(DateTime from, DateTime to, int dutyId, int userLevel, bool includeChanges)
        {
            DateTime tmpFromMonthYear = from.GetMonthAndYear();
            DateTime tmpToMonthYear = to.GetMonthAndYear();

            var dutyDT = new dsDutyData.DutyDetailsDataTable();
            dsDutyData.DutyDetailsDataTable tmpDT;
            // With from on the 20th of one month and to on the 10th of the next, the loop runs for
            // both month starts, merging two month tables.
            while (tmpFromMonthYear <= tmpToMonthYear)
            {
                tmpDT = GetCachedDutyDetails(tmpFromMonthYear, dutyId, userLevel);
                dutyDT.Merge(tmpDT);
                tmpFromMonthYear = tmpFromMonthYear.AddMonths(1);
            }
            
            if (includeChanges)
            {
                // Merged last with preserveChanges false, so for rows Merge matches, the pending
                // change values replace the cached month values.
                dutyDT.Merge(GetDutyEntry(dutyId).dutyDetailsChanges, preserveChanges: false);
            }

            // A row is kept when it ends on or after from and either ends or starts on or before
            // to, so a shift running from before from to after to is included.
            var selected = from dd in dutyDT
                           where
                                dd.RowState != DataRowState.Deleted && // Row is not deleted
                                dd.UserLevel == userLevel // matching user level
                                 // Intersects the time frame
                                && ((dd.EndTime >= @from && dd.EndTime <= to) ||
                                (dd.EndTime >= @from && dd.StartTime <= to))
                           select dd;
            return selected;
        }

        /// <summary>
        /// Returns the row with ID appId among that month's rows at the given level, or null when
        /// none matches.
        /// </summary>
        public dsDutyData.DutyDetailsRow GetSpecificDutyDetails(DateTime month, int appId, int dutyId, int userLevel, bool includeChanges)
        {
            // The whole month is queried, so any shift overlapping it is found.
            var tStart = new DateTime(month.Year, month.Month, 1);
            // The end is one tick before the next month starts, so the range stops at the last
            // instant of the month.
            var dutyDetails = GetDutyDetails(tStart, tStart.AddMonths(1).AddTicks(-1), dutyId, userLevel, includeChanges);
            var row = dutyDetails.SingleOrDefault(dd => dd.ID == appId);
            return row;
        }

        /// <summary>
        /// Copies the row into the pending changes the first time it is edited and then changes
        /// only that copy; the cached month row keeps its loaded values.
        /// </summary>
        public void UpdateDutyDetailsRow(int rowId, int dutyId, int userLevel, DateTime from, DateTime to, DateTime newFromTime, DateTime newToTime)
        {
            var entry = GetDutyEntry(dutyId);
            // Single throws unless exactly one live row in the range has this ID.
            dsDutyData.DutyDetailsRow rowToUpdate = GetDutyDetails(from, to, dutyId, userLevel, true).Where(dd => dd.RowState != DataRowState.Deleted && dd.ID == rowId).Single();

            //IF it's a new row we don't need to do anything, if it's not new this is the first time being changed so lets add it to the changes.
            if (rowToUpdate.ID >= 0 && !entry.dutyDetailsChanges.Contains(rowToUpdate, new RowComparer()))
            {
                // ImportRow copies the row with its values and row state into the change table.
                entry.dutyDetailsChanges.ImportRow(rowToUpdate);
            }

            // Looks the row up again in the change table, because rowToUpdate may be the cached
            // month row rather than the copy.
            dsDutyData.DutyDetailsRow changedRow = entry.dutyDetailsChanges.Where(dd => dd.RowState != DataRowState.Deleted && dd.ID == rowToUpdate.ID).Single();
            changedRow.StartTime = newFromTime;
            changedRow.EndTime = newToTime;
            entry.HasChanges = true;
        }

        /// <summary>
        /// The new row lives only in the change table, in the Added state, until SaveDutyDetails
        /// sends it or DiscardChanges clears it.
        /// </summary>
        public void AddDutyDetailsRow(int dutyId, int userLevel, DateTime from, DateTime to, int userId)
        {
            var entry = GetDutyEntry(dutyId);
            var row = entry.dutyDetailsChanges.NewDutyDetailsRow();
            row.UserId = userId;
            row.DutyId = dutyId;
            row.UserLevel = userLevel;
            row.StartTime = from;
            row.EndTime = to;
            entry.dutyDetailsChanges.AddDutyDetailsRow(row);
            entry.HasChanges = true;
        }

        public void DeleteDutyDetailRow(int dutyId, int userLevel, DateTime from, DateTime to, int appointmentId)
        {
            var entry = GetDutyEntry(dutyId);
            // Includes pending changes, so a row that exists only in the change table can also be
            // found and deleted.
            dsDutyData.DutyDetailsRow rowToDelete = GetDutyDetails(from, to, dutyId, userLevel, includeChanges: true).Where(dd => dd.ID == appointmentId).Single();
            if (rowToDelete != null)
                DeleteDutyDetailRow(rowToDelete, entry);
        }

        public void DeleteDutyDetailRow(dsDutyData.DutyDetailsRow rowToDelete, int dutyId)
        {
            DeleteDutyDetailRow(rowToDelete, GetDutyEntry(dutyId));
        }

        /// <summary>
        /// Brings the row into the change table if no live copy is there, then marks that copy
        /// deleted so the deletion is sent on save. A row still in the Added state is removed
        /// outright by Delete, so it is never sent.
        /// </summary>
        private void DeleteDutyDetailRow(dsDutyData.DutyDetailsRow rowToDelete, DutyEntry de)
        {
            // if we clicked a duty we already changed
            if (de.dutyDetailsChanges.Where(r => r.RowState != DataRowState.Deleted && r.ID == rowToDelete.ID).Count() == 0)
            {
                de.dutyDetailsChanges.ImportRow(rowToDelete);
            }

            de.dutyDetailsChanges.Where(dd => dd.RowState != DataRowState.Deleted && dd.ID == rowToDelete.ID).Single().Delete();
            de.HasChanges = true;
        }
        #endregion

        #region Duty Logical Change Handling

        public void DiscardChanges(int dutyId)
        {
            // Reads the cache directly instead of calling GetDutyEntry, so nothing is loaded from
            // the database when the duty is not cached.
            var entry = CacheHelper.GetObject<DutyEntry>(GetDutyKey(dutyId));
            if (entry != null)
            {
                // Only the pending edits are dropped; the month tables were never edited, so
                // queries show the loaded data again.
                entry.dutyDetailsChanges.Clear();
                entry.HasChanges = false;
            }
        }

        /// <summary>
        /// Drops every cached month table of the duty so later queries fetch them again; pending
        /// changes are kept.
        /// </summary>
        public void ClearDutyDetailsFromCache(int dutyId)
        {
            var entry = GetDutyEntry(dutyId);
            entry.ClearCachedDetails();
        }

        public void SaveDutyDetails(int dutyId)
        {
            var entry = GetDutyEntry(dutyId);
            var dutyData = new dsDutyData();
            // Copies the pending changes into a fresh data set, keeping their row states, so only
            // this table is sent to the gateway.
            dutyData.DutyDetails.Merge(entry.dutyDetailsChanges, true);
            eyeShareServiceGateway.DutyTablesUpdate(dutyData);
            // The whole entry is dropped after sending, so the next request reloads the duty and
            // its months from the database with the saved rows.
            this.RemoveDutyFromCache(dutyId);
        }

        public void SaveDutyData(int dutyId)
        {
            var entry = GetDutyEntry(dutyId);
            var dutyData = new dsDutyData();
            dutyData.Duty.Merge(entry.DutyDT, true);
            eyeShareServiceGateway.DutyTablesUpdate(dutyData);
            // After the gateway call returns, rows are marked unchanged so the same edits are not
            // sent again on the next save.
            entry.DutyDT.AcceptChanges();
        }

        public void SaveDutyTimeFrames(int dutyId)
        {
            var entry = GetDutyEntry(dutyId);
            var dutyData = new dsDutyData();
            dutyData.DutyTimeFrames.Merge(entry.DutyTimeFramesDT, true);
            eyeShareServiceGateway.DutyTablesUpdate(dutyData);
            entry.DutyTimeFramesDT.AcceptChanges();
        }

        public void SaveDutyUsers(int dutyId)
        {
            var entry = GetDutyEntry(dutyId);
            var dutyData = new dsDutyData();
            dutyData.Duty_Users.Merge(entry.Duty_UsersDT, true);
            eyeShareServiceGateway.DutyTablesUpdate(dutyData);
            entry.Duty_UsersDT.AcceptChanges();
        }

        #endregion



        #region Getting Duty Entry

        /// <summary>
        /// returns a strongly-typed dutyEntry representing that data relevant to the given dutyId.
        /// if dutyData dosen't exist in the cache, we will go out and try to get a copy from the DB.
        /// </summary>
        /// <param name="dutyId"></param>
        /// <returns></returns>
        public DutyEntry GetDutyEntry(int dutyId)
        {
            // A write lock is held while loading and inserting, so only one thread loads a
            // missing entry and others then find it in the cache.
            ReaderWriterLockSlim dutyLock = GetLock(dutyId);
            // The write lock is held for the whole lookup-and-load, so only one thread loads a
            // missing entry while the others wait and then find it cached.
            dutyLock.EnterWriteLock();
            DutyEntry dutyEntry;
            try
            {
                dutyEntry = CacheHelper.GetObject<DutyEntry>(GetDutyKey(dutyId));
                if (dutyEntry == null)
                {
                    dutyEntry = GetDutyEntryFromDb(dutyId);

                    if (dutyEntry == null)
                    {
                        // GetDutyEntryFromDb throws on its own for a non-positive id; this covers
                        // a null result from it.
                        throw new Exception("Could not get Duty data from database for duty id " + dutyId);
                    }
                    // Registers RemovedDutyFromCacheCallback so the duty's lock is removed from
                    // dutyEntryLocks when the cache removes the entry.
                    CacheHelper.SetObjectNotRemovable(GetDutyKey(dutyId), dutyEntry, TIME_TO_KEEP, RemovedDutyFromCacheCallback);
                }
            }
            finally
            {
                dutyLock.ExitWriteLock();
            }
            return dutyEntry;
        }

        public void RemoveDutyFromCache(int dutyId)
        {
            ReaderWriterLockSlim dutyLock = GetLock(dutyId);
            dutyLock.EnterWriteLock();
            try
            {
                // Taken under the duty's write lock so the removal cannot interleave with a load
                // of the same duty in GetDutyEntry.
                CacheHelper.RemoveObject(GetDutyKey(dutyId));
            }
            finally
            {
                dutyLock.ExitWriteLock();
            }
        }

        /// <summary>
        /// Signature of System.Web.Caching's removal callback; k is the duty key, the same string
        /// GetLock uses.
        /// </summary>
        public void RemovedDutyFromCacheCallback(string k, object v, System.Web.Caching.CacheItemRemovedReason r)
        {
            lock (dutyEntryLocks)
            {
                dutyEntryLocks.Remove(k);
            }
        }


        private static DutyEntry GetDutyEntryFromDb(int dutyId)
        {
            // Ids of zero or below throw instead of querying the gateway.
            if (dutyId > 0)
            {
                return new DutyEntry(eyeShareServiceGateway.FillDutyDataByDutyId(dutyId));
            }
            throw new Exception("Trying to get invald dutyId dataset");
        }

        #endregion

        #region Get DutyDetails

        /// <summary>
        /// Asks the gateway for one user level's detail rows from the start of the given month to
        /// the start of the next.
        /// </summary>
        public static dsDutyData.DutyDetailsDataTable GetPartialDutyDetailsFromDb(DateTime monthYear, int dutyId, int userLevel)
        {
            var f = monthYear;
            var t = monthYear.AddMonths(1);
            return eyeShareServiceGateway.FillPartialDutyDetailsByDutyId(dutyId, userLevel, f, t);
        }

        #endregion

        #region Get relevant Duty Properties

        /// <summary>
        /// These getters return the entry's live tables, so a caller's edits land in the cached
        /// entry and are what the matching Save method sends.
        /// </summary>
        public dsDutyData.AccountsDataTable GetAccountsDT(int dutyId)
        {
            return GetDutyEntry(dutyId).AccountsDT;
        }

        public dsDutyData.Duty_UsersDataTable GetDuty_UsersDT(int dutyId)
        {
            return GetDutyEntry(dutyId).Duty_UsersDT;
        }

        public dsDutyData.DutyDataTable GetDutyDT(int dutyId)
        {
            return GetDutyEntry(dutyId).DutyDT;
        }

        public dsDutyData.DutyTimeFramesDataTable GetDutyTimeFramesDT(int dutyId)
        {
            return GetDutyEntry(dutyId).DutyTimeFramesDT;
        }

        #endregion 

        #region Is Data Old

        public bool IsDataOld(int dutyId, TableTypes type)
        {
            return IsDataOld(dutyId, type, maxAge: MAX_AGE);
        }

        /// <summary>
        /// Compares the elapsed time since that table's refresh stamp with maxAge; a table
        /// refreshed three minutes ago is old under the default two-minute limit.
        /// </summary>
        public bool IsDataOld(int dutyId, TableTypes type, TimeSpan maxAge)
        {
            var entry=GetDutyEntry(dutyId);
            switch (type)
            {
                case TableTypes.Duty_Accounts:
                    return (DateTime.UtcNow - entry.accountsDTRefresh) > maxAge;
                case TableTypes.Duty_Timeframes:
                    return (DateTime.UtcNow - entry.dutyTimeFramesDTRefresh) > maxAge;
                case TableTypes.Duty_UsersDT:
                    return (DateTime.UtcNow - entry.duty_UsersDTRefresh) > maxAge;
                case TableTypes.DutyDT:
                    return (DateTime.UtcNow - entry.dutyDTRefresh) > maxAge;
                // The switch matches single flags only, so a combined value such as AllTables, or
                // GROUP_NOTES_TABLE, returns false.
                default:
                    return false;
            }
        }

        #endregion

        /// <summary>
        /// Fetches the duty's full data set and replaces only the tables whose flags are set in
        /// type, stamping each with the current UTC time; DutyDT plus Duty_Timeframes (value 9)
        /// replaces those two tables.
        /// </summary>
        public void RefreshDutyTables(int dutyId, TableTypes type)
        {
            var r=eyeShareServiceGateway.FillDutyDataByDutyId(dutyId);
            var entry=GetDutyEntry(dutyId);

            if ((type & TableTypes.Duty_Accounts) == TableTypes.Duty_Accounts)
            {
                entry.AccountsDT = r.Accounts;
                entry.accountsDTRefresh = DateTime.UtcNow;
            }

            if ((type & TableTypes.Duty_UsersDT) == TableTypes.Duty_UsersDT)
            {
                entry.Duty_UsersDT = r.Duty_Users;
                entry.duty_UsersDTRefresh = DateTime.UtcNow;
            }

            if ((type & TableTypes.DutyDT) == TableTypes.DutyDT)
            {
                entry.DutyDT = r.Duty;
                entry.dutyDTRefresh = DateTime.UtcNow;
            }

            if ((type & TableTypes.Duty_Timeframes) == TableTypes.Duty_Timeframes)
            {
                entry.DutyTimeFramesDT = r.DutyTimeFrames;
                entry.dutyTimeFramesDTRefresh = DateTime.UtcNow;
            }
        }

        /// <summary>
        /// Month tables are loaded lazily by the entry and then reused until
        /// ClearDutyDetailsFromCache or the entry leaves the cache.
        /// </summary>
        private dsDutyData.DutyDetailsDataTable GetCachedDutyDetails(DateTime monthYear, int dutyId, int userLevel)
        {
            var entry = GetDutyEntry(dutyId);
            return entry.GetMonthYearDetails(monthYear, userLevel);
        }

        #region Locking Mechanisms

        /// <summary>
        /// Uses the same key as the cache, so a duty's cache item and its lock share one key.
        /// </summary>
        private ReaderWriterLockSlim GetLock(int dutyId)
        {
            var dutyKey = GetDutyKey(dutyId);
            return GetLock(dutyKey);
        }

        /// <summary>
        /// Lookup and creation run under a lock on the table, so all callers get the same lock for
        /// a key.
        /// </summary>
        private ReaderWriterLockSlim GetLock(string dutyKey)
        {
            lock (dutyEntryLocks)
            {
                ReaderWriterLockSlim rwl = dutyEntryLocks[dutyKey] as ReaderWriterLockSlim;
                if (rwl == null)
                {
                    rwl = new ReaderWriterLockSlim();
                    dutyEntryLocks[dutyKey] = rwl;
                }
                return rwl;
            }
        }
        #endregion 
    }


    /// <summary>
    /// Extensions used by DutyManager to turn dates into the month keys its detail caches use.
    /// </summary>
    public static class DutyManagerExtensions
    {
        /// <summary>
        /// Truncates to midnight on the first of the month: a time on the 17th at 14:30 becomes the
        /// 1st at 00:00, the form used as month keys.
        /// </summary>
        public static DateTime GetMonthAndYear(this DateTime dt)
        {
            return new DateTime(dt.Year, dt.Month, 1, 0, 0, 0);
        }
    }

    /// <summary>
    /// One duty's cached state: the loaded tables, their refresh stamps, the month detail tables by
    /// level, and the pending detail edits.
    /// </summary>
    public class DutyEntry
    {
        private int dutyId;
        public int DutyId
        {
            get { return dutyId; }
            set { dutyId = value; }
        }

        private bool hasChanges = false;

        public bool HasChanges
        {
            get { return hasChanges; }
            set { hasChanges = value; }
        }

        private dsDutyData.AccountsDataTable accountsDT;

        public dsDutyData.AccountsDataTable AccountsDT
        {
            get { return accountsDT; }
            set { accountsDT = value; }
        }

        private dsDutyData.Duty_UsersDataTable duty_UsersDT;

        public dsDutyData.Duty_UsersDataTable Duty_UsersDT
        {
            get { return duty_UsersDT; }
            set { duty_UsersDT = value; }
        }

        /// <summary>
        /// Pending edits to detail rows: copies of edited or deleted rows plus rows added by
        /// AddDutyDetailsRow, in their DataRow states.
        /// </summary>
        public dsDutyData.DutyDetailsDataTable dutyDetailsChanges = new dsDutyData.DutyDetailsDataTable();
        /// <summary>
        /// Set when the entry is created, so each table counts as fresh until RefreshDutyTables
        /// restamps it or the age limit passes.
        /// </summary>
        public DateTime accountsDTRefresh = DateTime.UtcNow;
        public DateTime duty_UsersDTRefresh = DateTime.UtcNow;
        public DateTime dutyDTRefresh = DateTime.UtcNow;
        public DateTime dutyTimeFramesDTRefresh = DateTime.UtcNow;

        private dsDutyData.DutyDataTable dutyDT;

        public dsDutyData.DutyDataTable DutyDT
        {
            get { return dutyDT; }
            set { dutyDT = value; }
        }

        private dsDutyData.DutyTimeFramesDataTable dutyTimeFramesDT;

        public dsDutyData.DutyTimeFramesDataTable DutyTimeFramesDT
        {
            get { return dutyTimeFramesDT; }
            set { dutyTimeFramesDT = value; }
        }

        /// <summary>
        /// Keyed first by user level, then by first-of-month date; each table holds that level's
        /// detail rows for that month.
        /// </summary>
        private Dictionary<int /*UserLevel*/, Dictionary<DateTime /*partial month/year*/, dsDutyData.DutyDetailsDataTable>> partialDetailsTable = new Dictionary<int, Dictionary<DateTime, dsDutyData.DutyDetailsDataTable>>();

        /// <summary>
        /// Looks up or creates the level's dictionary, then loads the month from the database on
        /// first request; the lock makes concurrent first requests load only once.
        /// </summary>
        public dsDutyData.DutyDetailsDataTable GetMonthYearDetails(DateTime monthYear, int level)
        {
            lock (partialDetailsTable)
            {
                Dictionary<DateTime, dsDutyData.DutyDetailsDataTable> byLevelTable;
                if (!partialDetailsTable.TryGetValue(level, out byLevelTable))
                {
                    byLevelTable = new Dictionary<DateTime, dsDutyData.DutyDetailsDataTable>();
                    partialDetailsTable.Add(level, byLevelTable);
                }
                dsDutyData.DutyDetailsDataTable detailTable;
                if (!byLevelTable.TryGetValue(monthYear, out detailTable))
                {
                    detailTable=DutyManager.GetPartialDutyDetailsFromDb(monthYear, dutyId, level);
                    byLevelTable.Add(monthYear, detailTable);
                }
                return detailTable;
            }
        }
        #region Dirty Member Constructors

        public DutyEntry(dsDutyData ds)
        {
            // A null data set or a null Duty table throws before any field is set.
            if (ds == null || ds.Duty == null || ds.Duty[0] == null)
            {
                throw new System.MissingMemberException("Trying to build DutyEntry from null dsDutyData");
            }

            // The entry's DutyId comes from the first Duty row's Dnumber, and is the id passed
            // when month tables are fetched.
            DutyId = ds.Duty[0].Dnumber;
            AccountsDT = ds.Accounts;
            Duty_UsersDT = ds.Duty_Users;
            DutyDT = ds.Duty;
            dutyTimeFramesDT = ds.DutyTimeFrames;
        }

        #endregion Dirty Member Constructors

        /// <summary>
        /// Clears all levels and months under the same lock GetMonthYearDetails uses.
        /// </summary>
        internal void ClearCachedDetails()
        {
            lock (partialDetailsTable)
            {
                partialDetailsTable.Clear();
            }
        }
    }

}
