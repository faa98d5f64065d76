using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Collections.Specialized;
using System.IO;
using System.Text;
using CommonInfrastructure.Utilities;
using CommonUiInfrastructure.Utilities;

namespace CommonUiInfrastructure.Helpers
{
    class ParametersHelper
    {
        /// <summary>
        /// Returns only the first line of the request body, or null when the body is empty; any
        /// further lines are not read.
        /// </summary>
        public static string GetRequestContent(HttpRequest request)
        {
            string requestContent = null;
            TextReader tr = null;

            tr = new StreamReader(request.InputStream);
            requestContent = tr.ReadLine();
            tr.Close();
            tr.Dispose();

            return requestContent;
        }
       
        /// <summary>
        /// Return name-value collectionfrom a string that contains list of parameters and its values.        
        /// If parameters is null or empty it will return null
        /// </summary>
        /// <param name="parameters">The string that contains list of parameters and its values</param>        
        /// <param name="primaryDelimiter">The Char that used to separate the parameters from each other</param>
        /// <param name="secondaryDelimiter">The Char that used to separate the parameter and it value from each other</param>
        /// <returns></returns>
        public static NameValueCollection  SplitParametersString(string parameters, char primaryDelimiter, char secondaryDelimiter)
        {
            string[] tmpParams = null;
            string[] tmpParamAndValue = null;            
            NameValueCollection parametersCollection = new  NameValueCollection();

            // A char's ToString is never empty, so only a null or empty parameters string leads to
            // the null return here.
            if (string.IsNullOrEmpty(parameters)
                || string.IsNullOrEmpty(primaryDelimiter.ToString())
                || string.IsNullOrEmpty(secondaryDelimiter.ToString()))
            {
                return null;
            }

            tmpParams = parameters.Split(primaryDelimiter);

            for (int i = 0; i < tmpParams.Length; i++)
            {
                // Empty segments, such as those left by doubled or trailing primary delimiters,
                // are skipped.
                if (!string.IsNullOrEmpty(tmpParams[i]))
                {
                    tmpParamAndValue = tmpParams[i].Split(secondaryDelimiter);

                    // A segment with no secondary delimiter is dropped. Only the first two pieces
                    // are kept, so "a=b=c" with '=' stores a -> b. Repeated names are merged by
                    // NameValueCollection into a comma-joined value.
                    if (tmpParamAndValue != null && tmpParamAndValue.Length > 1)
                    {
                        parametersCollection.Add(tmpParamAndValue[0], tmpParamAndValue[1]);
                    }
                }
            }

            return parametersCollection;
        }
       
        
        /// <summary>
        /// Gets paramater value from the collection that contains all the request params.
        /// <remarks>The function will return the default value of T if :
        /// - Request isn't set or null, or its params collection is null or empty
        /// - The specified key isn't exist in the request params or its value is null or empty
        /// ("If this value is of type Nullable<T>, the return value is a Nullable<T>")</remarks>
        /// </summary>
        /// <typeparam name="T">The type of the value we want to retrieve</typeparam>
        /// <param name="request">The request object the hold the request's params collection</param>
        /// <param name="key">The params key that we want it's value</param>
        /// <returns>Return type of T</returns>
        public static T GetParamaterValueFromRequest<T>(HttpRequest request, string key)
        {
            T value = default(T);

            // A key that is present but empty is treated the same as a missing key, so the caller
            // gets default(T).
            if (request == null || request.Params == null || request.Params.Count == 0
                || string.IsNullOrEmpty(key) || string.IsNullOrEmpty(request.Params[key]))
            {
                return value;
            }
            // The default value is passed on as the fallback the conversion may return.
            value = CommonUtilities.ConvertToTemplate<T>(request.Params[key], value);
            return value;
        }

        /// <summary>
        /// Gets paramater value from the collection that contains all the request params.
        /// <remarks>The function will return the default value of T if :
        /// - Request isn't set or null, or its params collection is null or empty
        /// - The specified key isn't exist in the request params or its value is null or empty
        /// ("If this value is of type Nullable<T>, the return value is a Nullable<T>")</remarks>
        /// </summary>
        /// <typeparam name="T">The type of the value we want to retrieve</typeparam>
        /// <param name="request">The request object the hold the request's params collection</param>
        /// <param name="key">The params key that we want it's value</param>
        /// <param name="defaultValue">The default value that should be returned if no value assosiated with the specified key</param>
        /// <returns>Return type of T</returns>
        public static T GetParamaterValueFromRequest<T>(HttpRequest request, string key, T defaultValue)
        {
            T value = defaultValue;

            // Same checks as the overload above, but every early exit returns the caller's
            // default.
            if (request == null || request.Params == null || request.Params.Count == 0
                || string.IsNullOrEmpty(key) || string.IsNullOrEmpty(request.Params[key]))
            {
                return defaultValue;
            }
            value = CommonUtilities.ConvertToTemplate<T>(request.Params[key], value);
            return value;
        }

        /// <summary>
        /// Gets all the parameters and theirs values as hidden field values that submited to the server.
        /// </summary>
        /// <param name="parametersNames">The parameters list that should be added to the POST request</param>
        /// <param name="parametersValues">The parameters values</param>
        /// <param name="parametersTypes">The parameters types(must be array all items of type System.Web.UI.WebControls.RadioButtonList  or System.Web.UI.HtmlControls.HtmlGenericControl or empty)</param>
        /// <returns>Represents String the contains all the parameters names and values</returns>
        public static string GetPostParametersValuesString(string[] parametersNames, string[] parametersValues, Type[] parametersTypes)
        {
            int i = 0;
            int totalIterations = 0;
            StringBuilder sb = new StringBuilder();

            // The names and values arrays must have matching, non-zero lengths, otherwise the
            // result is null. parametersTypes may be null or shorter than names; names without a
            // type read the element's value property.
            if (parametersNames == null || parametersNames.Length == 0 || parametersValues == null
                || parametersValues.Length == 0 || parametersNames.Length != parametersValues.Length)
            {
                return null;
            }
            totalIterations = parametersNames.Length;

            for (i = 0; i < totalIterations; i++)
            {
                if (!string.IsNullOrEmpty(parametersNames[i]) && !string.IsNullOrEmpty(parametersValues[i]))
                {
                    // Builds one JS string expression, e.g. "'a=' + docAll['x'].value+ '&' +'b=' +
                    // docAll['y'].value". The script must define docAll and
                    // GetValueFromRadioButtonList.
                    if (sb.Length != 0)
                    {
                        sb.Append("+ '&' +");
                    }

                    // Types are matched by full name. Any other type reads the element's value
                    // property.
                    switch (parametersTypes != null && i < parametersTypes.Length ? parametersTypes[i].FullName : null)
                    {
                        case "System.Web.UI.WebControls.RadioButtonList":
                            sb.AppendFormat("'{0}=' + GetValueFromRadioButtonList(docAll['{1}'])", parametersNames[i],parametersValues[i]);                            
                            break;
                        case "System.Web.UI.HtmlControls.HtmlGenericControl":
                            sb.AppendFormat("'{0}=' + docAll['{1}'].innerText", parametersNames[i],
                                            parametersValues[i]);
                            break;
                        default:
                            sb.AppendFormat("'{0}=' + docAll['{1}'].value", parametersNames[i], parametersValues[i]);
                            break;
                    }
                }
            }
            return sb.ToString();
        }

        /// <summary>
        /// Gets all the parameters names and theirs values that sent to the client script as JS array
        /// <example>
        /// {"tiFromDate","lbl_error_msg"}        
        /// </example>
        /// </summary>
        /// <param name="parametersNames">The parameters list that should be added to the POST request</param>
        /// <param name="parametersIds">The parameters ids</param>
        /// <returns>Represents String the contains all the parameters names and values</returns>
        private static string GetPostParametersIDsJsArray(string[] parametersNames, params string[] parametersIds)
        {
            int i = 0;
            int totalIterations = 0;
            StringBuilder sb = null;

            // The names and ids arrays must be non-null, non-empty and of equal length, or the
            // result is null.
            if (parametersNames == null || parametersNames.Length == 0 || parametersIds == null
                || parametersIds.Length == 0 || parametersNames.Length != parametersIds.Length)
            {
                return null;
            }
            totalIterations = parametersNames.Length;
            sb = new StringBuilder(); 
            sb.Append("{");

            for (i = 0; i < totalIterations; i++)
            {
                if (!string.IsNullOrEmpty(parametersNames[i]) && !string.IsNullOrEmpty(parametersIds[i]))
                {
                    // Names are written unquoted as object keys, so each must be a valid JS
                    // identifier.
                    sb.AppendFormat("{0}:'{1}',",parametersNames[i],parametersIds[i]);
                }
            }
            // If every pair was skipped, this removes the opening "{" and the result is just "}".
            sb.Remove(sb.Length - 1, 1); //remove last ','
            sb.Append("}");
            return sb.ToString();
        }

        /// <summary>
        /// Gets all the parameters names and theirs values that sent to the client script as string including "'"
        /// </summary>        
        /// <param name="parametersIds">The parameters ids</param>
        /// <returns>Represents String the contains all the parameters names and values</returns>
        public static string GetPostParametersIDsString(params string[] parametersIds)
        {
            // Builds a comma list of quoted ids, e.g. a, b -> "'a','b'". Empty ids are skipped
            // with no stray commas.
            if (parametersIds == null || parametersIds.Length ==0)
            {
                return string.Empty;
            }
            StringBuilder sb = new StringBuilder();

            for (int i = 0; i < parametersIds.Length; i++)
            {
                if (!string.IsNullOrEmpty(parametersIds[i]))
                {
                    if (sb.Length > 0)
                    {
                        sb.Append(",");
                    }
                    sb.AppendFormat("'{0}'", parametersIds[i]);
                }
            }

            return sb.ToString();
        }

    }
}
