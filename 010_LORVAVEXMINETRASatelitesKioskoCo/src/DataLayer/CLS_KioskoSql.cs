using System;
using System.Data;
using System.Data.SqlClient;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer
{
    /// <summary>
    /// Parameterised SQL of the kiosk's data layer: each call opens its own connection; the
    /// arguments go in pairs of parameter name and value (null goes as NULL).
    /// </summary>
    internal static class CLS_KioskoSql
    {
        public static DataTable Table(string ConnectionString, string Sql, params object[] Args)
        {
            return Run(ConnectionString, Sql, Args, cmd =>
            {
                DataTable dt = new DataTable();
                using (SqlDataAdapter adapter = new SqlDataAdapter(cmd))
                    adapter.Fill(dt);
                return dt;
            });
        }

        public static int Execute(string ConnectionString, string Sql, params object[] Args)
        {
            return Run(ConnectionString, Sql, Args, cmd => cmd.ExecuteNonQuery());
        }

        private static T Run<T>(string ConnectionString, string Sql, object[] Args, Func<SqlCommand, T> Work)
        {
            using (SqlConnection cn = new SqlConnection(ConnectionString))
            using (SqlCommand cmd = new SqlCommand(Sql, cn))
            {
                for (int i = 0; i + 1 < Args.Length; i += 2)
                    cmd.Parameters.AddWithValue((string)Args[i], Args[i + 1] ?? DBNull.Value);
                cn.Open();
                return Work(cmd);
            }
        }
    }
}
