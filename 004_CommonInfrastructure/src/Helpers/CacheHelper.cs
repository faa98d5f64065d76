using System;
using System.Collections.Generic;
using System.Web;
using System.Web.Caching;
using CommonInfrastructure.Utilities;

namespace CommonInfrastructure.Helpers
{
    public partial class CacheHelper
    {
        public delegate T CacheMethodDelegate<T>(params object[] parameters);

        /// <summary>
        /// Returns the cached value for cacheKey, or calls method and caches its result using the
        /// configured cache expiry. An empty key returns default(T) without calling method.
        /// </summary>
        public static T CallCacheMethod<T>(string cacheKey, CacheMethodDelegate<T> method, bool isCheckParameters, params object[] parameters)
        {
            DateTime dExpireTime = DateTime.MinValue;
            T retValue = default(T);

            if (isCheckParameters)
            {
                if (parameters == null || parameters.Length == 0)
                {
                    throw new ArgumentNullException("parameters", "parameter is null");
                }
            }

            if (cacheKey == null || cacheKey.Length == 0)
            {
                return retValue;
            }

            retValue = GetObject<T>(cacheKey);
            // For value types T, the result is never null, so method is never called and
            // default(T) is returned on a miss. Null results are never cached.
            if (retValue == null)
            {
                retValue = method(parameters);
                if (retValue != null)
                {
                    SetObject(cacheKey, retValue);
                }
            }

            return retValue;
        }

        /// <summary>
        /// returns the object from cache 
        /// <remarks>There is no checking to expiry<remarks>
        /// </summary>
        /// <param name="key">string key: used as the key to the cashe</param>
        /// <returns>object</returns>
        /// 
        public static T GetObject<T>(string key)
        {
            T retValue = default(T);

            if (key == null)
            {
                throw new ArgumentNullException("Key is null");
            }

            // Conversion goes through ConvertToTemplate. A missing entry gives default(T), and a
            // stored object of a different type can throw.
            retValue = CommonUtilities.ConvertToTemplate(HttpRuntime.Cache.Get(key), default(T));

            return retValue;
        }
        
        /// <summary>
        /// sets the object into cache
        /// </summary>
        /// <param name="key">the key used to store the object in cache</param>
        /// <param name="obj">the object to store in cache</param>
        /// 
        public static void SetObject(string key, object obj)
        {
            DateTime dExpireTime = DateTime.Now;

            if (key == null)
            {
                throw new ArgumentNullException(key, "Key is null");
            }

            // With expiry type None this gives DateTime.MinValue as the absolute expiry.
            dExpireTime = ConfigurationHelper.GetExpiryData(CommonInfrastructure.Constants.CommonConstants.General.Cache);
            SetObject(key, obj, dExpireTime);
        }

        /// <summary>
        /// get the data from cache and expire according to the timeSpan given
        /// </summary>
        /// <param name="key"></param>
        /// <param name="obj"></param>
        /// <param name="slidingExpiration"></param>
        public static void SetObject(string key, object obj, TimeSpan slidingExpiration)
        {
            if (key == null)
            {
                throw new ArgumentNullException("key");
            }
            // Sliding only: each read pushes expiry forward by slidingExpiration. Insert replaces
            // any existing entry with the same key.
            HttpRuntime.Cache.Insert(key, obj, null, System.Web.Caching.Cache.NoAbsoluteExpiration, slidingExpiration); 
        }

        /// <summary>
        /// get the data from cache and expire according to the timeSpan given - the priority of this obj is NotRemovable
        /// </summary>
        public static void SetObjectNotRemovable(string key, object obj, TimeSpan slidingExpiration, CacheItemRemovedCallback removedCallback)
        {
            if (key == null)
            {
                throw new ArgumentNullException("key");
            }
            // NotRemovable stops eviction under memory pressure, but sliding expiry still removes
            // the item. removedCallback runs when the item is removed.
            HttpRuntime.Cache.Insert(key, obj, null, System.Web.Caching.Cache.NoAbsoluteExpiration, slidingExpiration, CacheItemPriority.NotRemovable, removedCallback);
        }

        /// <summary>
        /// get the data from cache and expire at a given time.
        /// </summary>
        /// <param name="key"></param>
        /// <param name="obj"></param>
        /// <param name="absoluteExpirationTime"></param>
        public static void SetObject(string key, object obj, DateTime absoluteExpirationTime)
        {
            if (key == null) 
            { 
                throw new ArgumentNullException("key"); 
            }
            // Absolute only: the item expires at absoluteExpirationTime whether or not it is read.
            HttpRuntime.Cache.Insert(key, obj, null, absoluteExpirationTime, System.Web.Caching.Cache.NoSlidingExpiration); 
        }

        /// <summary>
        /// Removes specified item from the cache.
        /// </summary>
        /// <param name="key">The partial key which is used to reference the cached item.</param>
        public static void RemoveObject(string key)
        {
            HttpRuntime.Cache.Remove(key);
        }
    }
}
