/*
 * Runs a delegate either directly or inside an ambient System.Transactions scope, depending on the
 * IsTransactions setting. When transactions are on, the scope uses ReadCommitted isolation and a
 * timeout derived from the Transaction expiry settings. The scope is completed only if the
 * delegate returns without throwing.
 */
using System;
using System.Transactions;
using System.Reflection;

using CommonInfrastructure.Utilities;

namespace CommonInfrastructure.Helpers
{
    public class TransactionHelper
    {
        public delegate T TransactionMethodDelegate<T>(params object[] parameters);

        /// <summary>
        /// When isCheckParameters is set, both the supplied arguments and the delegate's declared
        /// parameters must be non-empty, or an ArgumentException is thrown before anything runs.
        /// </summary>
        public static T CallTransactionMethod<T>(TransactionMethodDelegate<T> method, bool isCheckParameters, params object[] parameters)
        {
            bool isTransacion = false;
            DateTime dExpireTime = DateTime.Now;
            TransactionOptions options;
            TransactionScope scope = null;
            MethodInfo methodInfo = null;
			ParameterInfo[] parameterInfoArray = null;
            ParameterInfo parameterInfo;
            T retValue = default(T);

            if (method == null)
            {
                throw new ArgumentNullException("method", "parameter is null");
            }
            if (isCheckParameters)
            {
                if (parameters == null || parameters.Length == 0)
                {
                    throw new ArgumentException("No parameters specified", "Parameters");
                }
            }

            if (isCheckParameters)
            {
                methodInfo = method.Method;
                parameterInfoArray = methodInfo.GetParameters();

                if (parameterInfoArray == null || parameterInfoArray.Length == 0)
                {
                    throw new System.ArgumentException("No parameters were provided for the method", "parameterInfoArray");
                }

                if (parameterInfoArray != null && parameterInfoArray.Length > 0)
                {
                    parameterInfo = parameterInfoArray[0];
                }
            }

            // Read through ConfigurationHelper, so the value is cached after the first non-empty
            // setting.
            isTransacion = ConfigurationHelper.IsTransactions();

            if (isTransacion == true)
            {
                options = new TransactionOptions();
                options.IsolationLevel = IsolationLevel.ReadCommitted;
                dExpireTime = ConfigurationHelper.GetExpiryData(CommonInfrastructure.Constants.CommonConstants.General.Transaction);
                // GetExpiryData returns an absolute time, and subtracting now turns it back into a
                // duration. For example, a TimeSpan setting of 00:05:00 gives about five minutes.
                // Math.Abs keeps the timeout positive when the returned time is already past.
                options.Timeout = TimeSpan.FromTicks(Math.Abs(dExpireTime.Ticks - DateTime.Now.Ticks));
                // Required joins a transaction already ambient on the thread, or starts a new one.
                scope = new TransactionScope(TransactionScopeOption.Required, options, EnterpriseServicesInteropOption.Automatic);
                using (scope)
                {
                    retValue = method(parameters);

                    // Complete marks the work to commit. If method throws, Complete is skipped and
                    // disposing the scope rolls the work back.
                    scope.Complete();
                    scope.Dispose();
                }
            }
            else
            {
                retValue = method(parameters);
            }

            return retValue;
        }
    }
}
