// Data access shared by the Facturak stand-in: parameterised calls of the framework's SqlHelper
// and the declaration of Facturak's books (created/registered by CoreFoundation's CLS_BookStructure).
using System;
using System.Collections.Generic;
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.PROCNASA.DataAccess;

namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    internal static class Db
    {
        private static Dictionary<string, object> Parameters(object[] NamesAndValues)
        {
            var parameters = new Dictionary<string, object>();
            for (int i = 0; i < NamesAndValues.Length; i += 2) parameters[(string)NamesAndValues[i]] = NamesAndValues[i + 1];
            return parameters;
        }

        private static string Cs(string ConnectionString)
        {
            return string.IsNullOrEmpty(ConnectionString) ? LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString : ConnectionString;
        }

        public static DataTable Table(string Sql, string ConnectionString, params object[] NamesAndValues)
        {
            return SqlHelper.ExecuteDatatable(Sql, Cs(ConnectionString), Parameters(NamesAndValues));
        }

        public static int NonQuery(string Sql, string ConnectionString, params object[] NamesAndValues)
        {
            return SqlHelper.ExecuteNonQuery(Sql, Cs(ConnectionString), Parameters(NamesAndValues));
        }

        public static object Scalar(string Sql, string ConnectionString, params object[] NamesAndValues)
        {
            return SqlHelper.ExecuteScalar(Sql, Cs(ConnectionString), Parameters(NamesAndValues));
        }

        /// A Facturak book kept in a plain table of the same name; Fields are name/type pairs.
        public static CLS_BookStructure Book(string Name, string Description, string Owner, params string[] Fields)
        {
            var structure = new CLS_BookStructure(Name, Description, Owner) { TableName = Name };
            for (int i = 0; i < Fields.Length; i += 2) structure.AddField(Fields[i], Fields[i + 1]);
            return structure;
        }

        public static string Text(DataRow Row, string Column)
        {
            return Row.Table.Columns.Contains(Column) && Row[Column] != DBNull.Value ? Convert.ToString(Row[Column]) : "";
        }

        public static int Int(DataRow Row, string Column)
        {
            return Row.Table.Columns.Contains(Column) && Row[Column] != DBNull.Value ? Convert.ToInt32(Row[Column]) : 0;
        }

        public static decimal Dec(DataRow Row, string Column)
        {
            return Row.Table.Columns.Contains(Column) && Row[Column] != DBNull.Value ? Convert.ToDecimal(Row[Column]) : 0m;
        }

        public static DateTime Date(DataRow Row, string Column)
        {
            return Row.Table.Columns.Contains(Column) && Row[Column] != DBNull.Value ? Convert.ToDateTime(Row[Column]) : DateTime.MinValue;
        }

        public static object DateOrNull(DateTime Value)
        {
            return Value == DateTime.MinValue ? (object)DBNull.Value : Value;
        }
    }
}
