/*
 * Process-wide store for the current workflow's id, details, created and modified dates and user
 * names, plus a list of CodeListData entries. The single instance is built lazily through a nested
 * class and reached through Instance. The date properties store the raw string and convert it from
 * UTC to local time on every read.
 */
using System;
using System.Collections.Generic;

namespace ActivityLibrary
{
    public sealed class GlobalDataSingleton
    {

        public List<CodeListData> codeListDataCollection;
       
        /// <summary>
        /// ctor
        /// </summary>
        private GlobalDataSingleton()
        {
            codeListDataCollection = new List<CodeListData>();
            // -1 marks that no workflow is loaded.
            workflowId = -1;
            workflowDetails = string.Empty;
            // Stored as empty strings, so the getters return empty until a parsable date is set.
            createdDate = string.Empty;
            modifiedDate = string.Empty;
            createdUserName = string.Empty;
            modifiedUserName = string.Empty;
        }

        //initialize as static    
        private class Nested
        {
            /// <summary>
            /// Static field of a nested class, so the instance is built only when Instance is first
            /// read.
            /// </summary>
            internal static readonly GlobalDataSingleton instance = new GlobalDataSingleton();
        }

        /// <summary>
        /// Input must match "yyyy-MM-dd HH:mm:ss" exactly. A null, empty or differently formatted
        /// string returns string.Empty, and the result uses the current culture's default date
        /// format.
        /// </summary>
        public static string ConvertUtcToLocal(string date)
        {
            System.DateTime myDateTimeInCurrentTimeZone = System.DateTime.Now;
            System.DateTime myDateTime = DateTime.Now;
            try
            {
                myDateTime = DateTime.ParseExact(date, "yyyy-MM-dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo);
                // ParseExact yields an unspecified Kind, which ConvertTimeFromUtc treats as UTC.
                myDateTimeInCurrentTimeZone = TimeZoneInfo.ConvertTimeFromUtc(myDateTime, TimeZoneInfo.Local);

                return myDateTimeInCurrentTimeZone.ToString();
               
            }
            catch (Exception)
            {
                return string.Empty;
            }
            
        }


        public static GlobalDataSingleton Instance
        {
            get { return Nested.instance; }
        }

        public int workflowId;
        public string workflowDetails;
        private string m_createdDate;
        public string createdDate
        {
            get
            {
                // Converted on each read; the raw UTC string is kept in the backing field.
                return ConvertUtcToLocal(m_createdDate);
            }
            set 
            {
                m_createdDate = value;
            }
        }


        private string m_modifiedDate;
        public string modifiedDate
        {
            get
            {
                return ConvertUtcToLocal(m_modifiedDate);
            }
            set
            {
                m_modifiedDate = value;
            }
        }
        public string createdUserName;
        public string modifiedUserName;


    }
}
