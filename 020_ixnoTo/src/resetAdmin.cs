/*
 * Reads a stored connection string from the local machine registry, passes it through Deco, and
 * then, if the user answers "y" at the console, sets the Admin password row in the brilaVik
 * database. Main creates one SqlConnection shared by both steps, so getConnectionString must run
 * before resetAdminPassword opens it. The new value is the ComputeHash result for "Admin" with
 * single quotes doubled, inserted into the Queries.ResetAdminPassword format string. Failures
 * surface as a new Exception carrying the inner message.
 */
using System;

using Microsoft.Win32;

using System.Data;
using System.Data.SqlClient;

using brilaVik_ResetAdminPassword;


namespace ixnoTo
{
    class resetAdmin
    {

        private SqlConnection m_conn;
        private EyeShare_Encr.EyeShare_Encr m_encryptor = new EyeShare_Encr.EyeShare_Encr();

        public static void Main(string[] args)
        {
            resetAdmin p = new resetAdmin();
            
            p.m_conn = new SqlConnection();

            p.getConnectionString();
            p.resetAdminPassword();
        }

        private void getConnectionString()
        {
            string conn = "";

            RegistryKey rk = Registry.LocalMachine;
            try
            {
                // If the subkey is absent, OpenSubKey returns null and the GetValue call throws,
                // which the catch below rewraps.
                rk = rk.OpenSubKey("Software\\brilaVik");

                conn = (string)rk.GetValue("ConnectionString");
            }
            catch (Exception e)
            {
                throw new Exception("Failed to recover the Connection String from Registry, " + e.Message);
            }

            // An empty or missing value leaves the connection string unset, so Open later fails
            // inside resetAdminPassword.
            if (!String.IsNullOrEmpty(conn))
            {
                m_conn.ConnectionString = m_encryptor.Deco(conn, 0);
            }
        }

        private void resetAdminPassword()
        {
            Console.WriteLine("Would you like to reset the Admin password to 'Admin'? (y/n)");

            string response = Console.ReadLine();

            // Only the exact answer "y" proceeds; "Y", " y" or anything else ends the program
            // without touching the database.
            if(response == "y")
            {
                string checkExistQry = "Select count(*) from sys.databases where name = 'brilaVik'";

                string updateAdminPasswordQry = checkPasswordValidity(m_encryptor.ComputeHash("Admin", "SHA512",null));

                SqlCommand sqlDBCountCmd = new SqlCommand(checkExistQry, m_conn);
                SqlCommand sqlUpdateAdminPasswordCmd = new SqlCommand(String.Format(Queries.ResetAdminPassword, updateAdminPasswordQry), m_conn);

                try
                {
                    m_conn.Open();

                    object dbCountObj = sqlDBCountCmd.ExecuteScalar();

                    // The update runs only when the database exists.
                    if (Convert.ToInt32(dbCountObj) > 0)
                    {
                        
                        sqlUpdateAdminPasswordCmd.ExecuteNonQuery();
    
                        Console.WriteLine("The Admin Password has been reset, the new Password is: 'Admin'");
                        Console.WriteLine("Press any key to continue");
                        Console.ReadKey();
                    }
                }
                catch(Exception e)
                {
                    throw new Exception("Reset admin password failed, " + e.Message);
                }
            }
        }

    private string checkPasswordValidity(string password)
    {
        string validatePassword = password;

        // Doubling each single quote keeps the value inside a SQL string literal, e.g. a'b becomes
        // a''b; null or empty input is returned unchanged.
        if (password != null && password != "")
        {
            try
            {
                validatePassword = password.Replace("'", "''");
            }
            catch (Exception e)
            {
                throw new Exception("The replace failed, " + e.Message);
            }
        }

        return validatePassword;
    }


    }
}
