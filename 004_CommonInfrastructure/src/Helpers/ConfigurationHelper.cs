/*
 * Reads application settings through a process-wide lookup cache and turns the configured expiry
 * settings into absolute expiry times. GetAppSettingsData is the base that the other members call,
 * so every setting read here passes through valuesCache. GetExpiryData takes Cache or Transaction
 * to pick a type/value pair of settings. It parses the type as ExpiryType and the value as a date
 * or a time span. CacheHelper.SetObject uses the result as an absolute cache expiry, and
 * TransactionHelper derives a transaction timeout from it.
 */
using System;
using System.Collections;
using System.Configuration;

using CommonInfrastructure.Constants;
using CommonInfrastructure.Enums;
using CommonInfrastructure.Utilities;

namespace CommonInfrastructure.Helpers
{
    public class ConfigurationHelper
    {
        /// <summary>
        /// Holds raw strings from GetAppSettingsData and the parsed bool from IsTransactions. Reads
        /// take no lock and writes lock SyncRoot, matching Hashtable's rule of one writer with many
        /// readers.
        /// </summary>
        protected static Hashtable valuesCache = new Hashtable();

        public static string GetAppSettingsData(string key)
        {
            string value = string.Empty;

            if (valuesCache.Contains(key))
            {
                value = valuesCache[key].ToString();
            }
            else
            {
                value = ConfigurationManager.AppSettings[key];
                // A missing (null) or empty value is not stored, so it is looked up in
                // configuration again on every call, and null is returned for a missing key.
                if (value != null && value.Length > 0)
                {
                    lock (valuesCache.SyncRoot)
                    {
                        valuesCache[key] = value;
                    }
                }
            }
            return value;
        }

        public static string GetConnectionString()
        {
            return GetAppSettingsData(CommonConstants.General.ConnectionString);
        }

        /// <summary>
        /// An unknown type argument leaves expiryType as None, so the result is DateTime.MinValue.
        /// </summary>
        public static DateTime GetExpiryData(string type)
        {
            ExpiryType expiryType = ExpiryType.None;
            DateTime dateTimeExpiry = DateTime.MinValue;
            DateTime retValue = DateTime.MinValue;
            TimeSpan timeSpanExpiry = TimeSpan.Zero;
            string strExpiryType = null;
            string strExpiryValue = null;

            switch (type)
            {
                case CommonConstants.General.Cache:
                    {
                        strExpiryType = GetAppSettingsData(CommonConstants.General.ExpiryTypeCache);
                        // Matching is case-insensitive; an empty or unrecognised setting yields
                        // default(ExpiryType) instead of throwing.
                        expiryType = CommonUtilities.ParseEnum<ExpiryType>(strExpiryType, true);
                        strExpiryValue = GetAppSettingsData(CommonConstants.General.ExpiryValueCache);
                        break;
                    }
                case CommonConstants.General.Transaction:
                    {
                        strExpiryType = GetAppSettingsData(CommonConstants.General.ExpiryTypeTransaction);
                        expiryType = CommonUtilities.ParseEnum<ExpiryType>(strExpiryType, true);
                        strExpiryValue = GetAppSettingsData(CommonConstants.General.ExpiryValueTransaction);
                        break;
                    }
            }

            switch (expiryType)
            {
                case ExpiryType.DateTime:
                    {
                        // The string overload applies: text after the first space is dropped, the
                        // rest is parsed with the invariant culture and adjusted to UTC, and
                        // MinValue comes back on failure.
                        dateTimeExpiry = CommonUtilities.ParseDateTime(strExpiryValue);
                        retValue = dateTimeExpiry;
                        break;
                    }
                case ExpiryType.TimeSpan:
                    {
                        timeSpanExpiry = CommonUtilities.ParseTimeSpan(strExpiryValue);
                        // This is a relative expiry: a value of 00:20:00 gives now plus twenty
                        // minutes. An unparseable value gives TimeSpan.Zero, so the result is the
                        // current time.
                        retValue = DateTime.Now + timeSpanExpiry;
                        break;
                    }
                case ExpiryType.None:
                    {
                        break;
                    }
            }
            return retValue;
        }

        /// <summary>
        /// Caches the parsed bool under the same key that GetAppSettingsData uses for the raw
        /// string, replacing that string. An absent or empty setting is not cached and gives false.
        /// ParseBoolean accepts true or false in any case, or 1; anything else gives false.
        /// </summary>
        public static bool IsTransactions()
        {
            bool retValue = false;

            if (valuesCache.Contains(CommonConstants.General.IsTransactions))
            {
                retValue = (bool)valuesCache[CommonConstants.General.IsTransactions];
            }
            else
            {
                string value = GetAppSettingsData(CommonConstants.General.IsTransactions);
                if (value != null && value.Length > 0)
                {
                    try
                    {
                        retValue = CommonUtilities.ParseBoolean(value);
                        lock (valuesCache.SyncRoot)
                        {
                            valuesCache[CommonConstants.General.IsTransactions] = retValue;
                        }
                    }
                    catch { retValue = false; }
                }
            }
            return retValue;
        }
    }
}
