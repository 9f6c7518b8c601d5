// Stand-in for the LORVAVEX framework's data layer (LORVAVEX.EVRERA.DataAccess / LORVAVEX.PROCNASA.DataAccess):
// SqlHelper runs the given statements on the local PostgreSQL (the stand-in for SQL Server) through Npgsql.
// It drops T-SQL [ ] identifier quotes; a T-SQL batch (IF … BEGIN … END, a table variable, DECLARE/SET/EXEC)
// runs through TSqlBatch, which translates the batch forms of the given statements and no others; nothing else
// is rewritten. While CHKConnections is set, every call of that flow (a batch too) runs on its connection and transaction.
// The PROCNASA class derives from the EVRERA one: one body, one shared state.
//
// New SQL passes its values as parameters: @name placeholders in the statement and a dictionary of values,
//   SqlHelper.ExecuteDatatable("select * from erecibos where num_doc = @p1", cs, New Dictionary(Of String, Object) From {{"@p1", 5}})
// (ExecuteNonQuery and ExecuteScalar take the same third argument).
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using System.Text.RegularExpressions;
using Npgsql;

namespace LORVAVEX.EVRERA.DataAccess
{
    public class SqlHelper
    {
        protected SqlHelper() { }

        // Set by the flow that opens the transaction (and seen by threads it starts), not by others running meanwhile.
        private static readonly System.Threading.AsyncLocal<Clases.CLS_CHKConnections> m_CHKConnections = new System.Threading.AsyncLocal<Clases.CLS_CHKConnections>();
        public static Clases.CLS_CHKConnections CHKConnections { get => m_CHKConnections.Value; set => m_CHKConnections.Value = value; }

        public static int ExecuteNonQuery(string sql, string connectionString) => ExecuteNonQuery(sql, connectionString, 30);
        public static int ExecuteNonQuery(string sql, string connectionString, int timeout) => Run(sql, connectionString, timeout, null, c => c.ExecuteNonQuery());
        public static int ExecuteNonQuery(string sql, string connectionString, IDictionary<string, object> parameters) => Run(sql, connectionString, 30, parameters, c => c.ExecuteNonQuery());

        public static DataTable ExecuteDatatable(string sql, string connectionString) => ExecuteDatatable(sql, connectionString, 30);
        public static DataTable ExecuteDatatable(string sql, string connectionString, int timeout) => Run(sql, connectionString, timeout, null, Fill);
        public static DataTable ExecuteDatatable(string sql, string connectionString, IDictionary<string, object> parameters) => Run(sql, connectionString, 30, parameters, Fill);

        public static object ExecuteScalar(string sql, string connectionString) => ExecuteScalar(sql, connectionString, 30);
        public static object ExecuteScalar(string sql, string connectionString, int timeout) => Run(sql, connectionString, timeout, null, c => c.ExecuteScalar());
        public static object ExecuteScalar(string sql, string connectionString, IDictionary<string, object> parameters) => Run(sql, connectionString, 30, parameters, c => c.ExecuteScalar());

        public static bool StoreProcedureExists(string name)
        {
            var parameters = new Dictionary<string, object> { { "@name", name } };
            return Convert.ToInt64(ExecuteScalar("select count(*) from pg_proc where lower(proname) = lower(@name)", GLOBAL.CONFIG.SystemConnectionString, parameters)) > 0;
        }

        public static bool VerifyDatabaseConnection(string connectionString)
        {
            try
            {
                using (var cn = new NpgsqlConnection(connectionString)) cn.Open();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        public static string BuildSQLConnectionString(string server, string user, string password, string database)
        {
            return new NpgsqlConnectionStringBuilder { Host = server, Username = user, Password = password, Database = database }.ConnectionString;
        }

        private static DataTable Fill(NpgsqlCommand command)
        {
            var table = new DataTable();
            using (var adapter = new NpgsqlDataAdapter(command)) adapter.Fill(table);
            return table;
        }

        private static T Run<T>(string sql, string connectionString, int timeout, IDictionary<string, object> parameters, Func<NpgsqlCommand, T> execute)
        {
            var chk = CHKConnections;
            NpgsqlConnection cn = chk != null ? chk.Connection : new NpgsqlConnection(connectionString);
            try
            {
                if (chk == null) cn.Open();
                // As on SQL Server, a failing statement inside the transaction undoes only itself.
                else chk.Transaction.Save("sqlhelper");
                Func<string, NpgsqlCommand> newCommand = text =>
                {
                    var command = new NpgsqlCommand(DropBrackets(text), cn, chk?.Transaction) { CommandTimeout = timeout };
                    if (parameters != null)
                        foreach (var p in parameters)
                            command.Parameters.AddWithValue(p.Key.TrimStart('@', ':'), p.Value ?? DBNull.Value);
                    return command;
                };
                T result;
                if (TSqlBatch.IsBatch(sql)) result = TSqlBatch.Run(sql, newCommand, execute);
                else using (var command = newCommand(sql)) result = execute(command);
                chk?.Transaction.Release("sqlhelper");
                return result;
            }
            catch (PostgresException) when (chk != null)
            {
                chk.Transaction.Rollback("sqlhelper");
                throw;
            }
            finally
            {
                if (chk == null) cn.Dispose();
            }
        }

        // Drops the [ ] quotes of T-SQL identifiers outside string literals and $$ bodies
        // (a [ right after a name or a bracket is an array subscript and stays).
        private static string DropBrackets(string sql)
        {
            var bodies = sql.Split(new[] { "$$" }, StringSplitOptions.None);
            for (int b = 0; b < bodies.Length; b += 2)
            {
                var parts = bodies[b].Split('\'');
                for (int i = 0; i < parts.Length; i += 2)
                    parts[i] = Regex.Replace(parts[i], @"(?<![\w\)\]])\[([A-Za-z_][\w ]*)\]", "$1");
                bodies[b] = string.Join("'", parts);
            }
            return string.Join("$$", bodies);
        }
    }

    public class CLS_SqlCommandWithTransaction : IDisposable
    {
        public NpgsqlConnection Connection { get; }
        public NpgsqlTransaction Transaction { get; }
        public NpgsqlCommand Command { get; }

        public CLS_SqlCommandWithTransaction(string connectionString)
        {
            Connection = new NpgsqlConnection(connectionString);
            Connection.Open();
            Transaction = Connection.BeginTransaction();
            Command = new NpgsqlCommand { Connection = Connection, Transaction = Transaction };
        }

        public void CommitTransaction() => Transaction.Commit();

        public void RollBackTransaction()
        {
            if (!Transaction.IsCompleted) Transaction.Rollback();
        }

        public void Dispose()
        {
            Command.Dispose();
            Transaction.Dispose();
            Connection.Dispose();
        }
    }
}

namespace LORVAVEX.PROCNASA.DataAccess
{
    public class SqlHelper : EVRERA.DataAccess.SqlHelper
    {
        protected SqlHelper() { }
    }
}
