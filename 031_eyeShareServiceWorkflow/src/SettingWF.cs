/*
 * Static facade over SettingBL for the settings data set and the license key. Each method calls
 * its SettingBL counterpart and returns the result, catching and rethrowing any exception.
 */
using System;
using eyeShareService.DataEntities;
using eyeShareService.BusinessLogic;


namespace eyeShareService.Workflow
{
    public class SettingWF
    {
        // Prevents a default instance of the SettingWF class from being created.
        private SettingWF() {}

        public static dsSettings FillSettingsData()
        {
            dsSettings ds = null;
            try
            {
                ds = SettingBL.FillSettingsData();
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;
        }


        public static string GetLicenseKey()
        {
            string key = string.Empty;
            try
            {
                // The key is not checked, so whatever SettingBL returns, null included, reaches
                // the caller unchanged.
                key = SettingBL.GetLicenseKey();
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return key;
        }
    }
}
