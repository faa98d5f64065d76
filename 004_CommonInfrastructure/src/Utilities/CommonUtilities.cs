using System;
using System.Globalization;
using System.Resources;
using System.Web;
using System.Data;

using CommonInfrastructure.Constants;
using CommonInfrastructure.Utilities;


namespace CommonInfrastructure.Utilities
{
	/// <summary>
	///Common - holds common methods used throughout the application
	/// </summary>
	public class CommonUtilities
	{
        /// <summary>
        /// Returns default(T) for null or DBNull, otherwise converts using default(T) as the
        /// fallback.
        /// </summary>
        public static T ConvertToTemplate<T>(object obj)
        {
            T retVal = default(T);

            if (!IsNullOrDbNull(obj))
            {
                retVal = ConvertToTemplate(obj, retVal);
            }

            return retVal;
        }

        /// <summary>
        /// Converts a value to T. The target's and the source's root types are compared first, then
        /// their nearest base types. A direct cast is used when these match, and Convert.ChangeType
        /// is used otherwise. Null and DBNull give defaultValue.
        /// </summary>
        public static T ConvertToTemplate<T>(object obj, T defaultValue)
        {
            Type topMostType = null;
            Type topMostType2 = null;
            T retVal = defaultValue;

            if (IsNullOrDbNull(obj))
            {
                return defaultValue;
            }

            // Both roots are compared against ValueType, which splits value types from reference
            // types. For int and long both roots are ValueType, so they take this branch.
            topMostType = GetTopMostType(typeof(T), typeof(ValueType));
            topMostType2 = GetTopMostType(obj.GetType(), typeof(ValueType));
            if (topMostType == topMostType2)
            {
                // The second test compares the nearest base types. If they match, or a DateTime is
                // involved, a plain unboxing cast is used. Otherwise the value goes through
                // Convert.ChangeType, so a boxed int asked for as long is converted rather than
                // cast.
                topMostType = GetBaseTypeExceptTypes(typeof(T), typeof(ValueType), typeof(ValueType), typeof(object));
                topMostType2 = GetBaseTypeExceptTypes(obj.GetType(), typeof(ValueType), typeof(ValueType), typeof(object));
                if (topMostType == topMostType2 || topMostType.BaseType == topMostType2 || topMostType == typeof(ValueType) || defaultValue is DateTime || defaultValue is DateTime? || obj is DateTime || obj is DateTime?)
                {
                    // A direct unboxing cast needs the exact boxed type. Any mismatch that reaches
                    // this line throws InvalidCastException.
                    retVal = (T)obj;
                }
                else
                {
                    retVal = (T)System.Convert.ChangeType(obj, typeof(T));
                }
            }
            else
            {
                topMostType = GetBaseTypeExceptTypes(typeof(T), typeof(ValueType), typeof(ValueType), typeof(object));
                topMostType2 = GetBaseTypeExceptTypes(obj.GetType(), typeof(ValueType), typeof(ValueType), typeof(object));
                // When both sides resolve to the same base type, the direct cast is used. This is
                // the path for reference types such as string to string.
                if (topMostType != topMostType2)
                {
                    retVal = (T)System.Convert.ChangeType(obj, typeof(T));
                }
                else
                {
                    retVal = (T)obj; 
                }
            }

            return retVal;
        }

        /// <summary>
        /// Converts obj to T as ConvertToTemplate does.
        /// </summary>
        public static T Convert<T>(object obj)
        {
            return ConvertToTemplate<T>(obj);
        }

        /// <summary>
        /// Gives a cached or stored object back as T, as ConvertToTemplate does.
        /// </summary>
        public static T ParseObject<T>(object obj)
        {
            return ConvertToTemplate<T>(obj);
        }

        public static bool IsNullOrDbNull(object obj)
        {
            return obj == null || obj == DBNull.Value;
        }

        public static bool IsNullOrDbNullOrEmpty(object obj)
        {
            // Unlike IsNullOrDbNull, this also treats any value whose ToString() is empty as
            // empty.
            return (obj == null || obj == DBNull.Value || obj.ToString().Length == 0);
        }

        public static bool IsDataSetEmpty(DataSet ds, string dataTableName)
        {
            // A missing table name counts as empty, just like a null set or a table with no rows.
            return (ds == null || ds.Tables.Count == 0 || ds.Tables[dataTableName] == null || ds.Tables[dataTableName].Rows.Count == 0);
        }
 
		#region ParseChar
		/// <summary>
        /// get the char casting from the string but when is null or empty return the char.MinValue
		/// </summary>
		/// <param name="val">the string to convert to char</param>
		/// <returns></returns>
        public static char ParseChar(string val)
        {
            return ParseChar(val, char.MinValue);
        }

        /// <summary>
        /// get the char casting from the string but when is null or empty return the defaultVal
        /// </summary>
        /// <param name="val">the string to convert to char</param>
        /// <param name="defaultVal">the defaultVal value to return when the string is null or empty</param>
        /// <returns></returns>
        public static char ParseChar(string val, char defaultVal)
        {
            char retVal = '\x0000';

            // A value made only of whitespace counts as empty and returns defaultVal.
            if (val == null || val.Trim() == string.Empty)
            {
                return defaultVal;
            }
            // Only the first character is kept, so "AB" gives 'A'.
            if (val.Length > 1)
            {
                retVal = System.Convert.ToChar(val.Substring(0, 1));
            }
            else
            {
                retVal = System.Convert.ToChar(val);
            }

            return retVal;
        }

        /// <summary>
        /// get the char casting from the ascii code
        /// </summary>
        /// <param name="asciiCode">the ascii code</param>
        /// <returns></returns>
        public static char ParseChar(int asciiCode)
        {
            return ParseChar(asciiCode, char.MinValue);
        }

        /// <summary>
        /// get the char casting from the ascii code
        /// </summary>
        /// <param name="asciiCode">the ascii code</param>
        /// <param name="defaultVal">the defaultVal value to return</param>
        /// <returns></returns>
        public static char ParseChar(int asciiCode, char defaultVal)
        {
            char retVal = '\x0000';

            retVal = System.Convert.ToChar(asciiCode);

            return retVal;
        }
		#endregion

		#region ParseBoolean

		/// <summary>
		/// get the boolean value from the string. 
        /// throws an exception when the string is null or empty
		/// </summary>
		/// <param name="val"></param>
		/// <returns>the boolean value</returns>
		public static bool ParseBoolean(object val)
		{
            // With useDefault false, null throws NullReferenceException. Any text other than true,
            // false or 1 gives false; it does not throw.
            return inParseBoolean(val, false, false);
		}

		/// <summary>
		/// get the boolean value from the string.
		/// </summary>
		/// <param name="val">the string</param>
        /// <param name="defaultValue">the default value to return when the string is null or empty</param>
		/// <returns>the boolean value</returns>
		public static bool ParseBoolean(object val, bool defaultValue)
		{
            return inParseBoolean(val, defaultValue, true);
		}

        /// <summary>
        /// get the boolean value from the string. 
        /// returns false when the string is null or empty
        /// </summary>
        /// <param name="val"></param>
        /// <returns>the boolean value</returns>
        public static bool ParseBoolean(string str)
        {
            // Null or empty gives false, the same result the two-argument overload would give with
            // false as its default.
            if (IsNullOrDbNullOrEmpty(str))
                return false;

            return ParseBoolean(str, false);
        }
       
        /// <summary>
        /// get the boolean value from the string.
        /// </summary>
        /// <param name="val">the string</param>
        /// <param name="defaultValue">the default value to return when the string is null or empty</param>
        /// <returns>the boolean value</returns>
        public static bool ParseBoolean(string str, bool defaultValue)
        {
            bool isSucceed = false;
            bool retValue = false;

            if (IsNullOrDbNullOrEmpty(str))
                return defaultValue;

            try
            {
                isSucceed = true;
                string ConvertVal;

                // Any text other than true or false is mapped to "true" only when it is "1".
                // Because of that, TryParse always succeeds, so the failure branch below never
                // runs.
                if (str.Trim().ToUpper() != "TRUE" && str.Trim().ToUpper() != "FALSE")
                {
                    ConvertVal = (str.Trim() == "1") ? "true" : "false";
                }
                else
                {
                    ConvertVal = str;
                }
                isSucceed = Boolean.TryParse(ConvertVal, out retValue);
                if (!isSucceed)
                    retValue = defaultValue;
            }
            catch { retValue = defaultValue; }
            return retValue;
        }
       
        /// <summary>
        /// get the boolean value from the string.
        /// </summary>
        /// <param name="val">the string</param>
        /// <param name="defaultValue">the default value to return when the string is null or empty</param>
        /// <returns>the boolean value</returns>
        private static bool inParseBoolean(object val, bool defaultValue, bool useDefault)
        {
            bool isSucceed = false;
            bool retValue = false;

            if (val == null)
            {
                if (useDefault)
                {
                    return defaultValue;
                }
                else
                {
                    throw new NullReferenceException();
                }
            }

            string ConvertVal;

            if (val.ToString().Trim().ToUpper() != "TRUE" && val.ToString().Trim().ToUpper() != "FALSE")
            {
                ConvertVal = (val.ToString().Trim() == "1") ? "true" : "false";
            }
            else
            {
                ConvertVal = val.ToString();
            }
            isSucceed = Boolean.TryParse(ConvertVal, out retValue);
            if (!isSucceed)
            {
                if (useDefault)
                {
                    retValue = defaultValue;
                }
                else
                {
                    throw new Exception();
                }
            }
            return retValue;
        }
        
		#endregion

		#region ParseDateTime

		/// <summary>
		/// get the DateTime value from the string
		/// </summary>
		/// <param name="val">the DateTime value in the format dd/MM/yyyy followed after " " by the time in the format HH:mm</param>
		/// <returns></returns>
		public static DateTime ParseDateTime(object val)
		{
            return inParseDateTime(val, DateTime.MinValue, false);
		}

		/// <summary>
		/// get the DateTime value from the string
		/// </summary>
		/// <param name="val">the DateTime value to convert</param>
        /// <param name="defaultValue">the default value to return when failed to convert to datetime</param>
		/// <returns></returns>
		public static DateTime ParseDateTime(object val, DateTime defaultValue)
		{
            return inParseDateTime(val, defaultValue, true);
		}

        /// <summary>
        /// get the DateTime value from the string
        /// </summary>
        /// <param name="val">the DateTime value in the invariant culture format, any part after " " is ignored</param>
        /// <returns></returns>
        public static DateTime ParseDateTime(string str)
        {
            string val;
            //get only the date itself
            if (str.IndexOf(" ") != -1)
            {
                // Only the text before the first space is parsed, so "01/02/2020 10:00" keeps just
                // "01/02/2020".
                val = str.Substring(0, str.IndexOf(" ")).Trim();
            }
            else
            {
                val = str;
            }
            return ParseDateTime(val, DateTime.MinValue);
        }
        
		/// <summary>
		/// get the DateTime value from the string
		/// </summary>
		/// <param name="val">the DateTime value in the invariant culture format</param>
		/// <returns></returns>
		public static DateTime ParseDateTime(string str, DateTime defaultValue)
		{
			bool isSucceed = false;
            CultureInfo invariantCulture = null;
			DateTime retValue=DateTime.MinValue;

			
			try
			{
                invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
                // AdjustToUniversal converts the result to UTC when the text carries an offset.
                // Without an offset, the value is left as parsed.
                isSucceed = DateTime.TryParse(str, invariantCulture, DateTimeStyles.AdjustToUniversal, out retValue);
                if (!isSucceed)
                {
                    retValue = defaultValue;
                }
			}
            catch { retValue = defaultValue; }
			return retValue;
		}

		/// <summary>
		/// get the DateTime value from the string
		/// </summary>
		/// <param name="val">the DateTime value to convert</param>
        /// <param name="defaultValue">the default value to return when failed to convert to datetime</param>
		/// <returns></returns>
		private static DateTime inParseDateTime(object val, DateTime defaultValue, bool useDefault)
		{
			bool isSucceed = false;
            CultureInfo invariantCulture = null;
			DateTime retValue= DateTime.MinValue;

			if ( val == null )
			{
                if (useDefault)
                {
                    return defaultValue; 
                }
                else
                {
                    throw new NullReferenceException();
                }
			}

            invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
            string str;
			//get only the date itself
			if (val.ToString().IndexOf(" ")!=-1)
			{
				str = val.ToString().Substring(0, val.ToString().IndexOf(" ")).Trim();
			}
			else 
			{
				str = val.ToString();
			}

            // TryParseExact with dd/MM/yyyy reads "05/03/2021" as 5 March, never as 3 May.
            isSucceed = DateTime.TryParseExact(str, CommonConstants.Formats.Date, invariantCulture, DateTimeStyles.AdjustToUniversal, out retValue);

			if (!isSucceed)
			{
                if (useDefault)
                {
				    retValue = defaultValue; 
                }
                else
                {
                    throw new Exception();
                }
			}

			return retValue;
		}

        /// <summary>
        /// get string based on DateTime value in the format YYYYMMDD
        /// </summary>
        /// <param name="val">the object holding the parameter</param>
        /// <returns></returns>
        public static string ParseDBDateToString(object val)
        {
            return inParseDBDateToString(val, DateTime.MinValue, false);
        }
        /// <summary>
        /// get string based on DateTime value in the format YYYYMMDD
        /// </summary>
        /// <param name="val">the object holding the parameter</param>
        /// <param name="defaultValue">the default value to return when failed to convert to datetime</param>
        /// <returns></returns>
        public static string ParseDBDateToString(object val, DateTime defaultValue)
        {
            return inParseDBDateToString(val, defaultValue, true);
        }
        /// <summary>
        /// get string based on DateTime value in the format YYYYMMDD
        /// </summary>
        /// <param name="val">the object holding the parameter</param>
        /// <param name="defaultValue">the default value to return when failed to convert to datetime</param>
        /// <returns></returns>
        private static string inParseDBDateToString(object val, DateTime defaultValue, bool useDefault)
		{
            DateTime date;

			if (val == null)
			{
                if (useDefault)
                {
                    // For null input, defaultValue is formatted directly and is not parsed.
                    return defaultValue.Year.ToString() + defaultValue.Month.ToString("00") + defaultValue.Day.ToString("00"); 
                }
                else
                {
                    throw new NullReferenceException();
                }
			}

            date = inParseDateTime(val, defaultValue, useDefault);
            

            return date.Year.ToString() + date.Month.ToString("00") + date.Day.ToString("00"); 
		} 
		
		#endregion

		#region ParseDecimal

		/// <summary>
		/// parses a String to a Decimal.  returns defaultValue if the value is not a valid Decimal
		/// </summary>
        /// <param name="val">the string to parse</param>
		/// <param name="defaultValue">the default value to return when the value is not a valid decimal</param>
		public static decimal ParseDecimal(object val, decimal defaultValue)
        {
            return inParseDecimal(val, defaultValue, true);
		}

        /// <summary>
        /// parses a String to a Decimal.  throws an exception if the value is not a valid Decimal
        /// </summary>
        /// <param name="val">the string to parse</param>
        public static decimal ParseDecimal(object val)
        {
            return inParseDecimal(val, decimal.MinValue, false);
        }

        /// <summary>
		/// parses a String to a Decimal.  returns 0 if the value is not a valid Decimal
		/// </summary>
		/// <param name="val">the string to parse</param>
		public static decimal ParseDecimal(string str)
        {
            if (IsNullOrDbNullOrEmpty(str))
                return 0;

            return ParseDecimal(str, 0);
		}

		/// <summary>
		/// parses a String to a Decimal, returns defaultValue if the value is not a valid Decimal.
		/// </summary>
		/// <param name="val">the string to parse</param>
		/// <param name="defaultValue">the default value to return when the value is not a valid decimal</param>
		public static decimal ParseDecimal(string str, decimal defaultValue)
        {
            decimal retValue = 0;
            bool isSucceed = false;
            CultureInfo invariantCulture = null;

            if (IsNullOrDbNullOrEmpty(str))
                return defaultValue;

            try
            {
                invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
                // NumberStyles.Number with the invariant culture accepts thousands separators and
                // a '.' decimal point. "1,234.5" gives 1234.5. A comma used as the decimal point
                // is not read that way.
                isSucceed = Decimal.TryParse(str, NumberStyles.Number, invariantCulture, out retValue);
                if (!isSucceed)
                    retValue = defaultValue;
            }
            catch { retValue = defaultValue; }
			return retValue;
		}

        /// <summary>
        /// parses a String to a Decimal.  throws an exception if the value is not a valid Decimal
        /// </summary>
        /// <param name="val">the string to parse</param>
        /// <param name="defaultValue">the default value to return when the value is not a valid decimal</param>
        private static decimal inParseDecimal(object val, decimal defaultValue, bool useDefault)
		{
			decimal retValue = 0;
			bool isSucceed = false;
			CultureInfo invariantCulture = null;
			
			if ( val == null )
			{
                if (useDefault)
                {
                    return defaultValue; 
                }
                else
                {
                    throw new NullReferenceException();
                }
			}
			
				invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
				isSucceed = Decimal.TryParse(val.ToString(), NumberStyles.Number, invariantCulture, out retValue);
				if (!isSucceed)
				{
                    if (useDefault)
                        retValue = defaultValue;
                    else
                    {
                        throw new Exception();
                    }
				}
			
			return retValue;
		}
		#endregion

		#region ParseDouble

		/// <summary>
		/// parses a String to a double.  throws an exception if the value is not a valid double
		/// </summary>
		/// <param name="val">the string to parse</param>
		public static double ParseDouble(object val)
        {
            return inParseDouble(val, double.MinValue, false);
		}

		/// <summary>
		/// parses a String to a double.  returns defaultValue if the value is not a valid double
		/// </summary>
		/// <param name="val">the string to parse</param>
		public static double ParseDouble(object val, double defaultValue)
        {
            return inParseDouble(val, defaultValue, true);
		}

		/// <summary>
		/// parses a String to a double.  returns 0 if the value is not a valid double
		/// </summary>
		/// <param name="val">the string to parse</param>
		public static double ParseDouble(string str)
        {
            if (IsNullOrDbNullOrEmpty(str))
                return 0;

            return ParseDouble(str, 0);
		}

		/// <summary>
		/// parses a String to a double, returns defaultValue if the value is not a valid double.
		/// </summary>
		/// <param name="val">the string to parse</param>
		/// <param name="defaultValue">the default value to return when the value is not a valid double</param>
		public static double ParseDouble(string str, double defaultValue)
        {
            double retValue = 0;
            bool isSucceed = false;
            CultureInfo invariantCulture = null;

            if (IsNullOrDbNullOrEmpty(str))
                return defaultValue;

            try
            {
                invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
                // As with decimals, only '.' is accepted as the decimal point. Exponents such as
                // "1e3" are rejected because NumberStyles.Number does not allow them.
                isSucceed = double.TryParse(str, System.Globalization.NumberStyles.Number, invariantCulture, out retValue);
                if (!isSucceed)
                    retValue = defaultValue;
            }
            catch { retValue = defaultValue; }
            return retValue;
		}

        /// <summary>
		/// parses a String to a double, returns defaultValue if the value is not a valid double.
		/// </summary>
		/// <param name="val">the string to parse</param>
		/// <param name="defaultValue">the default value to return when the value is not a valid double</param>
		private static double inParseDouble(object val, double defaultValue, bool useDefault)
		{
			double retValue = 0;
			bool isSucceed = false;
			CultureInfo invariantCulture = null;
		
			
			if ( val == null )
			{
                if (useDefault)
                {
                    return defaultValue; 
                }
                else
                {
                    throw new NullReferenceException();
                }
			}
					
				invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
				isSucceed = double.TryParse(val.ToString(), System.Globalization.NumberStyles.Number, invariantCulture, out retValue);
				if (!isSucceed)
				{
                    if (useDefault)
                        retValue = defaultValue;
                    else
                    {
                        throw new Exception();
                    }
				}
			
			return retValue;
		}
		#endregion

		#region ParseEnum

		/// <summary>
		/// Converts the string representation of a member to its <see cref="Enum" /> object equivalent.
		/// </summary>
		/// <remarks>Parse method is NOT CASE SENSITIVE
		/// If the value is invalid, the default value is returned
		/// </remarks>
		public static T ParseEnum<T>(object str, T defaultValue)
		{
			// Calls str.ToString() without checking, so null str throws NullReferenceException.
			return ParseEnum<T>(str.ToString(), defaultValue);
		}

		/// <summary>
		/// Converts the string representation of a member to its <see cref="Enum" /> object equivalent.
		/// </summary>
		/// <remarks>Parse method is NOT CASE SENSITIVE
		/// If the value is invalid, the default value of the type is returned
		/// </remarks>
		public static T ParseEnum<T>(object str)
		{
            return ParseEnum<T>(str.ToString()); 
		}

        /// <summary>
		/// Converts the string representation of a member to its <see cref="Enum" /> object equivalent.
		/// </summary>
		/// <remarks>Parse method is NOT CASE SENSITIVE
		/// If the value is invalid, the default value of the type is returned
		/// </remarks>
		public static T ParseEnum<T>(string str)
        {
            if (IsNullOrDbNullOrEmpty(str))
                return default(T);

            return ParseEnum<T>(str, true);
        }

        /// <summary>
		/// Converts the string representation of a member to its <see cref="Enum" /> object equivalent.
		/// </summary>
		/// <remarks>If the value is invalid, the default value of the type is returned
		/// </remarks>
        public static T ParseEnum<T>(string str, bool isIgnoreCase)
		{
            if (IsNullOrDbNullOrEmpty(str))
                return default(T);

            return ParseEnum<T>(str, default(T), isIgnoreCase);		
		}
		
		/// <summary>
		/// Converts the string representation of a member to its <see cref="Enum" /> object equivalent.
		/// </summary>
		/// <remarks>If the value is invalid, the default value is returned
		/// Parse method is NOT CASE SENSITIVE.
		/// </remarks>
		public static T ParseEnum<T>(string str, T defaultValue)
		{
            if (IsNullOrDbNullOrEmpty(str))
                return defaultValue;

			return ParseEnum<T>(str, defaultValue, true);
		}

		/// <summary>
		/// Converts the string representation of a member to its <see cref="Enum" /> object equivalent.
		/// </summary>
		/// <remarks>If the value is invalid, the default value is returned.
		/// </remarks>
		public static T ParseEnum<T>(string str, T defaultValue, bool isIgnoreCase)
        {
            T retValue = defaultValue;

            if (IsNullOrDbNullOrEmpty(str))
                return defaultValue;

            retValue = defaultValue;
            try
            {
                // Enum.Parse also accepts numeric text, so "99" succeeds even when no member has
                // that value. Names that do not match fall back to defaultValue.
                retValue = (T)Enum.Parse(typeof(T), str, isIgnoreCase);
            }
            catch { retValue = defaultValue; }

            return retValue;  
        }

		#endregion

		#region ParseInt16

		public static short ParseInt16(object val)
        {
            return inParseInt16(val, short.MinValue, false);
		}
		
		public static short ParseInt16(object val, short defaultValue)
        {
            return inParseInt16(val, defaultValue, true);
		}
		
		/// <summary>
		/// NumberStyles.Integer allows a sign and surrounding spaces, but no separators or
		/// decimals. Values outside the Int16 range fail and give the default.
		/// </summary>
		public static short ParseInt16(string str)
        {
            if (IsNullOrDbNullOrEmpty(str))
                return 0;
            return ParseInt16(str, 0);
		}

		public static short ParseInt16(string str, short defaultValue)
        {
            short retValue = 0;
            bool isSucceed = false;
            CultureInfo invariantCulture = null;

            if (IsNullOrDbNullOrEmpty(str))
                return defaultValue;

            try
            {
                invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
                isSucceed = Int16.TryParse(str, System.Globalization.NumberStyles.Integer, invariantCulture, out retValue);
                if (!isSucceed)
                    retValue = defaultValue;
            }
            catch { retValue = defaultValue; }
            return retValue;
		}

        private static short inParseInt16(object val, short defaultValue, bool useDefault)
		{
			short retValue = 0;
			bool isSucceed = false;
			CultureInfo invariantCulture = null;
		
			if ( val == null )
			{
				if (useDefault)
                {
                    return defaultValue; 
                }
                else
                {
                    throw new NullReferenceException();
                }
			}
			
				invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
				isSucceed = Int16.TryParse(val.ToString(), System.Globalization.NumberStyles.Integer, invariantCulture, out retValue);
				if (!isSucceed)
				{
                    if (useDefault)
                        retValue = defaultValue;
                    else
                    {
                        throw new Exception();
                    }	
                }
			
			return retValue;
		}

		#endregion

		#region ParseInt32

		public static int ParseInt32(object val)
        {
            return inParseInt32(val, int.MinValue, false);
		}
		
		public static int ParseInt32(object val, int defaultValue)
        {
            return inParseInt32(val, defaultValue, true);
		}

		public static int ParseInt32(string str)
        {
            if (IsNullOrDbNullOrEmpty(str))
                return 0;
            return ParseInt32(str, 0);
		}

        public static int ParseInt32(string str, int defaultValue)
        {
            int retValue = 0;
            bool isSucceed = false;
            CultureInfo invariantCulture = null;

            if (IsNullOrDbNullOrEmpty(str))
                return defaultValue;

            try
            {
                invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
                isSucceed = Int32.TryParse(str, System.Globalization.NumberStyles.Integer, invariantCulture, out retValue);
                if (!isSucceed)
                    retValue = defaultValue;
            }
            catch { retValue = defaultValue; }
            return retValue;
        }

        private static int inParseInt32(object val, int defaultValue, bool useDefault)
		{
			int retValue = 0;
			bool isSucceed = false;
			CultureInfo invariantCulture = null;
			
			if ( val == null )
			{
				if (useDefault)
                {
                    return defaultValue; 
                }
                else
                {
                    throw new NullReferenceException();
                }
			}


            invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
            isSucceed = Int32.TryParse(val.ToString(), System.Globalization.NumberStyles.Integer, invariantCulture, out retValue);

            if (!isSucceed)
            {
                if (useDefault)
                    retValue = defaultValue;
                else
                {
                    throw new Exception();
                }
                    
            }

			return retValue;
		}
		#endregion

		#region ParseInt64

		public static Int64 ParseInt64(object val)
        {
            return inParseInt64(val, Int64.MinValue, false);
		}
		
		public static Int64 ParseInt64(object val, Int64 defaultValue)
        {
            return inParseInt64(val, defaultValue, true);
		}

		public static Int64 ParseInt64(string str)
        {
            if (IsNullOrDbNullOrEmpty(str))
                return 0;
            return ParseInt64(str, 0);
		}
		
		public static Int64 ParseInt64(string str, Int64 defaultValue)
        {
            Int64 retValue = 0;
            bool isSucceed = false;
            CultureInfo invariantCulture = null;

            if (IsNullOrDbNullOrEmpty(str))
                return defaultValue;

            try
            {
                invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
                isSucceed = Int64.TryParse(str, System.Globalization.NumberStyles.Integer, invariantCulture, out retValue);
                if (!isSucceed)
                    retValue = defaultValue;
            }
            catch { retValue = defaultValue; }       
            return retValue;
		}

        private static Int64 inParseInt64(object val, Int64 defaultValue, bool useDefault)
        {
            Int64 retValue = 0;
            bool isSucceed = false;
            CultureInfo invariantCulture = null;

            if (val == null)
            {
                if (useDefault)
                {
                    return defaultValue;
                }
                else
                {
                    throw new NullReferenceException();
                }
            }

            invariantCulture = System.Globalization.CultureInfo.InvariantCulture;
            isSucceed = Int64.TryParse(val.ToString(), System.Globalization.NumberStyles.Integer, invariantCulture, out retValue);
            if (!isSucceed)
            {
                if (useDefault)
                    retValue = defaultValue;
                else
                {
                    throw new Exception();
                }
            }

            return retValue;
        }
		#endregion

        #region ParseTimeSpan

        /// <summary>
        /// TimeSpan.Parse should not be used. It failes on special cases.
        /// </summary>
        /// <param name="str"></param>
        /// <returns></returns>
        public static TimeSpan ParseTimeSpan(string str)
        {
            if (string.IsNullOrEmpty(str))
                return TimeSpan.Zero;

            return ParseTimeSpan(str, TimeSpan.Zero);
        }

        public static TimeSpan ParseTimeSpan(string str, TimeSpan defaultValue)
        {
            bool isSucceed = false;
            TimeSpan retValue = defaultValue;
            try
            {
                // Uses the current culture. TryParse reads "1.02:03:04" as 1 day, 2 h, 3 min, 4 s.
                // Values out of range fail and give defaultValue.
                isSucceed = TimeSpan.TryParse(str, out retValue);
                if (!isSucceed)
                    retValue = defaultValue;
            }
            catch { retValue = defaultValue; }
            return retValue;
        }

        #endregion

        private T ParseTemplate<T>(string str, T defaultValue, bool isIgnoreCase)
        {
            T retValue = defaultValue;

            switch (typeof(T).FullName)
            {
                case "System.Boolean":

                    break;

                case "System.DateTime":

                    break;

                case "System.Decimal":

                    break;

                case "System.Enum":

                    break;

                case "System.Int16":

                    break;

                case "System.Int32":

                    break;

                case "System.Int64":

                    break;

                case "System.TimeSpan":

                    break;
            }
            return retValue;
        }

        #region ParseString

        /// <summary>
        /// Returns val.ToString() for anything that is not null, so DBNull gives an empty string,
        /// not defaultValue.
        /// </summary>
        public static string ParseString(object val, string defaultValue)
        {
            if (val == null)
                return defaultValue;

            return val.ToString();
        }
        #endregion ParseString

        #region some string handling methods
        /// <summary>
        ///  SubString string from the index given to the string end
        /// </summary>
        /// <param name="str">original string</param>
        /// <param name="startIndex">returned string startIndex à including this character</param>
        /// <returns></returns>
        public static string SubStringByIndex(string str, int startIndex)
        {
            if (string.IsNullOrEmpty(str) || startIndex < 0 || startIndex >= str.Length)
            {
                return str;
            }
            return SubStringByIndex(str, startIndex, str.Length);
        }
        /// <summary>
        /// SubString string by the index given
        /// </summary>
        /// <param name="str">original string</param>
        /// <param name="startIndex">returned string startIndex à including this character</param>
        /// <param name="endIndex">returned string endIndex à excluding this character</param>
        /// <returns></returns>
        public static string SubStringByIndex(string str, int startIndex, int endIndex)
        {
            if (string.IsNullOrEmpty(str) || startIndex < 0 || startIndex > str.Length || endIndex < 0 || endIndex > str.Length ||
                startIndex > endIndex)
            {
                return str;
            }
            return SubStringByLength(str, endIndex - startIndex, startIndex);
        }
        /// <summary>
        /// SubString string by the length given from the string beginning
        /// </summary>
        /// <param name="str">original string</param>
        /// <param name="length">returned string subString length </param>
        /// <returns></returns>
        public static string SubStringByLength(string str, int length)
        {
            // A negative length goes on to the three-argument overload, which returns str
            // unchanged.
            if (string.IsNullOrEmpty(str) || length > str.Length)
            {
                return str;
            }
            return SubStringByLength(str, length, 0);
        }
        /// <summary>
        /// SubString string by the index given
        /// </summary>
        /// <param name="str">original string</param>
        /// <param name="startIndex">startIndex for subString à including this character</param>
        /// <param name="length">returned string subString length </param>
        /// <returns></returns>
        public static string SubStringByLength(string str, int length, int startIndex)
        {
            string subString = null;
            if (string.IsNullOrEmpty(str) || length < 0 || startIndex < 0 || startIndex >= str.Length )
            {
                return str;
            }

            if (startIndex + length <= str.Length)
            {
                try
                {
                    subString = str.Substring(startIndex, length);
                }
                catch
                {
                    subString = str;
                }
            }
            else
            {
                subString = str.Substring(startIndex);
            }
            return subString;
        }
        #endregion

        #region types handling methods
        /// <summary>
        /// Walks up BaseType until stopConditionValue or the root is reached. For int with
        /// ValueType it returns ValueType; for string it returns object.
        /// </summary>
        public static Type GetTopMostType(Type type, Type stopConditionValue)
        {
            if (type == null || type == stopConditionValue)
            {
                return type;
            }
            if (type.BaseType != null)
            {
                type = GetTopMostType(type.BaseType, stopConditionValue);
            }
            return type;
        }

        /// <summary>
        /// When the direct base type is one of the excepted types, type itself is returned, so int
        /// gives Int32. Otherwise the walk continues upward from the base type.
        /// </summary>
        public static Type GetBaseTypeExceptTypes(Type type, Type stopConditionValue, Type exceptType1, Type exceptType2)
        {
            if (type == null || type == stopConditionValue)
            {
                return type;
            }
            if (type.BaseType != null && type.BaseType != exceptType1 && type.BaseType != exceptType2)
            {
                type = GetTopMostType(type.BaseType, stopConditionValue);
            }
            return type;
        }
        #endregion types handling methods
    }
}
