// Stand-in helper of the suite framework stand-in (LORVAVEX.MINETRA.CoreFoundation): every
// statement of the CoreFoundation classes goes through the framework's SqlHelper on the system
// connection string (inside the install's transaction when SqlHelper.CHKConnections is set),
// with its values as @parameters given as name, value pairs.
using System;
using System.Collections.Generic;
using System.Data;
using System.Text.RegularExpressions;
using LORVAVEX.PROCNASA.DataAccess;

namespace LORVAVEX.MINETRA.CoreFoundation
{
    internal static class Data
    {
        internal static string ConnectionString
        {
            get { return LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString; }
        }

        internal static DataTable Table(string sql, params object[] parameters)
        {
            return SqlHelper.ExecuteDatatable(sql, ConnectionString, Parameters(sql, parameters));
        }

        internal static int NonQuery(string sql, params object[] parameters)
        {
            return SqlHelper.ExecuteNonQuery(sql, ConnectionString, Parameters(sql, parameters));
        }

        internal static object Scalar(string sql, params object[] parameters)
        {
            return SqlHelper.ExecuteScalar(sql, ConnectionString, Parameters(sql, parameters));
        }

        internal static int ToInt(object value)
        {
            return value == null || value is DBNull ? 0 : Convert.ToInt32(value);
        }

        /// The name, value pairs whose @name the statement uses.
        private static Dictionary<string, object> Parameters(string sql, object[] pairs)
        {
            var parameters = new Dictionary<string, object>();
            for (int i = 0; i < pairs.Length; i += 2)
                if (Regex.IsMatch(sql, Regex.Escape((string)pairs[i]) + @"\b", RegexOptions.IgnoreCase))
                    parameters[(string)pairs[i]] = pairs[i + 1];
            return parameters;
        }
    }
}
