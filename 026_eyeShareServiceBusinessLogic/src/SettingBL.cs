/*
 * Settings business logic: it passes the settings data through and returns a license value. The
 * stored key is decoded, the decoded text is split, and one piece is picked from the result.
 */
using System;
using eyeShareService.DataEntities;
using eyeShareService.DataAccess;
using EyeShare_Encr;



namespace eyeShareService.BusinessLogic
{
    public class SettingBL
    {
        private SettingBL()
        {
        }

        public static dsSettings FillSettingsData()
        {
            dsSettings ds = new dsSettings();


            ds = SettingDAL.FillSettingsData();

            return ds;
        }

        public static String GetLicenseKey()
        {
            String lisence = String.Empty;
            String reg = String.Empty;

            reg = SettingDAL.GetLicenseKey();

            if (!String.IsNullOrEmpty(reg))
            {
                EyeShare_Encr.EyeShare_Encr decoder = new EyeShare_Encr.EyeShare_Encr();

                // The stored key is decoded with the second argument set to zero.
                lisence = decoder.Deco(reg, 0);

                // A character array makes Split break on any one of the characters '<', 'V', 'a',
                // 'l', 'u', 'e' and '>', not on the whole tag. Empty pieces are dropped.
                string[] aVal = lisence.Split(("<Value>").ToCharArray(), StringSplitOptions.RemoveEmptyEntries);

                // With three or more pieces, the third is returned. Otherwise the whole decoded
                // text is returned, or an empty string when no key is stored.
                if (aVal.Length > 2)
                {
                    return aVal[2];
                }
            }

            return lisence;

        }
    }
}
