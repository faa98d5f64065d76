// Stand-in for the engine server (not part of the product): its reads and writes of the product
// database, through SqlClient to the SQL Server stand-in; values go as parameters @p0, @p1, ...
using System.Configuration;
using System.Data;
using System.Data.SqlClient;

namespace EngineStandIn
{
    static class Db
    {
        static string ConnectionString
        {
            get { return ConfigurationManager.AppSettings["ConnectionString"]; }
        }

        static SqlCommand Command(SqlConnection connection, string sql, object[] values)
        {
            SqlCommand command = new SqlCommand(sql, connection);
            for (int i = 0; i < values.Length; i++)
                command.Parameters.AddWithValue("@p" + i, values[i] ?? System.DBNull.Value);
            return command;
        }

        public static DataTable Query(string sql, params object[] values)
        {
            using (SqlConnection connection = new SqlConnection(ConnectionString))
            using (SqlDataAdapter adapter = new SqlDataAdapter(Command(connection, sql, values)))
            {
                DataTable table = new DataTable();
                adapter.Fill(table);
                return table;
            }
        }

        public static int Execute(string sql, params object[] values)
        {
            using (SqlConnection connection = new SqlConnection(ConnectionString))
            using (SqlCommand command = Command(connection, sql, values))
            {
                connection.Open();
                return command.ExecuteNonQuery();
            }
        }

        public static object Scalar(string sql, params object[] values)
        {
            using (SqlConnection connection = new SqlConnection(ConnectionString))
            using (SqlCommand command = Command(connection, sql, values))
            {
                connection.Open();
                return command.ExecuteScalar();
            }
        }

        public static int Int(object value)
        {
            // a whole number, also from an average (SQL Server's AVG of an int column is an int; the stand-in's a real)
            double number;
            return value == null || value == System.DBNull.Value || !double.TryParse(value.ToString(), out number) ? 0 : (int)number;
        }
    }
}
