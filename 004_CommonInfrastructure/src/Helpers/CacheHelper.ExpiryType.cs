using System;
using System.Collections;
using System.Web;
using System.Web.Caching;
using CommonInfrastructure.Enums;
using CommonInfrastructure.Utilities;
namespace CommonInfrastructure.Helpers
{
    /// <summary>
    /// Cache helper.
    /// </summary>
    public partial class CacheHelper
    {
        #region Data

        #region Fields

        /// <summary>
        /// Max cache expired time. It will be used to set expired time of cached objects.
        /// </summary>
        public const int MAX_CACHE_EXPIRED_TIME = 24 * 60 * 60;


        #endregion

        #region Properties

        /// <summary>
        /// Gets Current Cache Instance.
        /// </summary>
        /// <value>The cache.</value>
        /// <remarks>
        /// We can not store it in a variable. This will return current web cache.
        /// </remarks>
        public static Cache Cache
        {
            // HttpRuntime.Cache is one process-wide cache, so every caller of this helper shares
            // the same store and keys.
            get { return HttpRuntime.Cache; }
        }

        #endregion

        #endregion

        #region Methods

        #region Public

        /// <summary>
        /// This method will be use to removed all the cached objects. It will not remove 
        /// objects those are specified in the ignore array.
        /// </summary>
        /// <param name="ignoredKeys"></param>
        public static void ClearAllObjectsFromCache(string[] ignoredKeys)
        {
            //enumerate through cache and collect all the cache keys in one list... 
            //because we can't remove items while iterating ...
            bool match = false;
            // Keys are gathered first and removed in a second pass because removing entries while
            // enumerating the cache would disturb the enumeration.
            ArrayList allKeys = new ArrayList();
            foreach (DictionaryEntry HashItem in CacheHelper.Cache)
            {
                // Reset for each entry; otherwise one ignored key would keep every later entry as
                // well.
                match = false;
                foreach (string ignoredKey in ignoredKeys)
                {
                    // An entry counts as matched, and is kept, when its key equals an ignored key
                    // or starts with it. With ignoredKeys = { "StoredProcedureList_" },
                    // key "StoredProcedureList_1" is kept and "Other" is removed.
                    if (Convert.ToString(HashItem.Key) == ignoredKey || (Convert.ToString(HashItem.Key).StartsWith(ignoredKey)))
                    {
                        match = true;
                        break;
                    }
                }
                // Only entries that no ignored key matched are queued for removal; an empty
                // ignoredKeys array queues every entry.
                if (!match)
                {
                    allKeys.Add(HashItem.Key);
                }
            }
            //now iterate and shoot everything in your iteration down :)
            foreach (var Item in allKeys) CacheHelper.Cache.Remove((String)Item);
        }

        /// <summary>
        /// This method will be use to removed all the cached objects. It will not remove 
        /// objects those are specified in the ignore array.
        /// </summary>
        /// <param name="ignoredKeys"></param>
        public static void ClearAllObjectsFromCache(string ignoredKeys)
        {
            // Wraps the single value so both overloads share one matching rule.
            string[] keys = { ignoredKeys };
            CacheHelper.ClearAllObjectsFromCache(keys);
        }

        /// <summary>
        /// Adds new or overwrites specified item in the cache.
        /// This method provides Absolute caching policies.
        /// </summary>
        /// <param name="strKey">Key that user for this cached object.</param>
        /// <param name="cachedObject">Object that has to be cached.</param>
        public static void AddObjectInCache(string strKey, object cachedObject)
        {
            // Insert overwrites an existing entry with the same key instead of failing, and no
            // expiry or dependency is set here.
            CacheHelper.Cache.Insert(strKey, cachedObject);
        }

        /// <summary>
        /// Adds new or overwrites specified item in the cache.
        /// </summary>
        /// <param name="strKey">Key that user for this cached object.</param>
        /// <param name="cachedObject">Object that has to be cached.</param>
        /// <param name="expiryType">Type of provided expiry value.</param>
        /// <param name="expirationValue">Expiry value.</param>
        /// <remarks>
        /// This methos provides different types of cache policies like 
        /// to define expiration value as timespan, absolute datetime or Max expiry period.
        /// </remarks>
        public static void AddObjectInCache(string strKey,
                                            object cachedObject,
                                            ExpiryType expiryType,
                                            object expirationValue)
        {
            // The cache's sentinel values; each Insert below sets one real expiry and passes the
            // sentinel for the other.
            DateTime noAbsoluteExpiration = Cache.NoAbsoluteExpiration;
            TimeSpan noSlidingExpiration = System.Web.Caching.Cache.NoSlidingExpiration;
            TimeSpan timeSpanExpiry;
            DateTime absoluteTimeExpiry;

            switch (expiryType)
            {
                case ExpiryType.None:
                    CacheHelper.Cache.Insert(strKey, cachedObject);
                    break;
                case ExpiryType.DateTime:
                    // The parse result is ignored, so an unparsable or null value leaves
                    // absoluteTimeExpiry at DateTime.MinValue, an expiry time that is already in
                    // the past.
                    DateTime.TryParse(Convert.ToString(expirationValue), out absoluteTimeExpiry);
                    CacheHelper.Cache.Insert(strKey,
                        cachedObject,
                        null,
                        absoluteTimeExpiry,
                        noSlidingExpiration);
                    break;
                case ExpiryType.TimeSpan:
                    // The parse result is ignored, so a failed parse gives a sliding expiry of
                    // TimeSpan.Zero. An int such as MAX_CACHE_EXPIRED_TIME (86400) is read by
                    // TimeSpan.TryParse as 86400 days, not seconds.
                    TimeSpan.TryParse(Convert.ToString(expirationValue), out timeSpanExpiry);
                    CacheHelper.Cache.Insert(strKey,
                      cachedObject,
                      null,
                      noAbsoluteExpiration,
                      timeSpanExpiry);
                    break;
                default:
                    // Any ExpiryType value outside the named members is treated like
                    // ExpiryType.DateTime.
                    DateTime.TryParse(Convert.ToString(expirationValue), out absoluteTimeExpiry);
                    CacheHelper.Cache.Insert(strKey,
                        cachedObject,
                        null,
                        absoluteTimeExpiry,
                        noSlidingExpiration);
                    break;
            }
        }

        /// <summary>
        /// Deletes an item from web cache.
        /// </summary>
        /// <param name="strkey"></param>
        public static void DeleteFromCache(string strkey)
        {
            CacheHelper.Cache.Remove(strkey);
        }

        /// <summary>
        /// Gets an item from web cache.
        /// </summary>
        /// <param name="strKey"></param>
        /// <returns></returns>
        public static object GetFromCache(string strKey)
        {
            return CacheHelper.Cache[strKey];
        }

        /// <summary>
        /// Sets new value in the specified key. The key must exists.
        /// </summary>
        /// <param name="strKey">Key that user for this cached object.</param>
        /// <param name="cachedObject">Object that has to be cached.</param>
        public static void SetInCache(string strKey, Object cachedObject)
        {
            // The indexer assigns the entry whether or not the key already exists, and no expiry
            // is set.
            CacheHelper.Cache[strKey] = cachedObject;
        }

        /// <summary>
        /// This method will compute the 64bit hash key from the specified key and return
        /// key as string.
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public static string GetHashValueAsString(string key)
        {
            // GetHashCode returns an int, so a negative hash becomes a large unsigned value
            // through the cast; -1 becomes 18446744073709551615. Two different keys can share a
            // hash and so share one cache entry.
            UInt64 hashValue = (UInt64)key.GetHashCode();
            var stringHashValue = CommonUtilities.Convert<string>(hashValue);
            return stringHashValue;
        }

        /// <summary>
        /// Returns a cached object from server's cache. This method automatically
        /// caches the value if the object is not available in the cache.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="strKey"></param>
        /// <param name="absoluteTime"></param>
        /// <param name="expiryType"></param>
        /// <param name="cacheMethod"></param>
        /// <param name="params"></param>
        /// <returns></returns>
        public static T CallCacheMethod<T>(string strKey, CacheMethodDelegate<T> cacheMethod, ExpiryType expiryType, object expirationValue, bool autoCacheEnabled, params object[] parameters)
        {
            T returnObject;
            String stringHashKey = null;
            Object actualObject = null;
            // A null or empty key skips the cache and calls the delegate directly, even when
            // caching is enabled.
            if (autoCacheEnabled && !String.IsNullOrEmpty(strKey))
            {
                stringHashKey = CacheHelper.GetHashValueAsString(strKey);
                actualObject = GetFromCache(stringHashKey);
                // A null result from the delegate cannot be told apart from a miss, so it is not
                // cached and the delegate runs again on the next call.
                if (actualObject == null)
                {
                    returnObject = cacheMethod(parameters);
                    // The entry is stored under the hash string, not under strKey itself.
                    if (returnObject != null)
                        AddObjectInCache(stringHashKey, returnObject, expiryType, expirationValue);
                }
                else
                {
                    // A cached hit is converted through ParseObject<T> rather than a direct cast.
                    returnObject = CommonUtilities.ParseObject<T>(actualObject);
                }
            }
            else
            {
                returnObject = cacheMethod(parameters);
            }
            return returnObject;
        }
        #endregion

        #region Private

        /// <summary>
        /// Constructor of CacheHelper. This constructor is not accissible to everone.
        /// </summary>
        private CacheHelper()
        {
        }

        #endregion

        #endregion
    }
}
