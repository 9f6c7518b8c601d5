// Stand-in for the LORVAVEX framework's CLS_CHKConnections (LORVAVEX.EVRERA.Clases): one connection to the
// system database with an open transaction. Set as SqlHelper.CHKConnections, every SqlHelper call runs on it,
// so a set of steps commits or rolls back as one unit.
using Npgsql;

namespace LORVAVEX.EVRERA.Clases
{
    public class CLS_CHKConnections
    {
        public NpgsqlConnection Connection { get; private set; }
        public NpgsqlTransaction Transaction { get; private set; }

        public void StartConnectionsAndTransactions()
        {
            Connection = new NpgsqlConnection(GLOBAL.CONFIG.SystemConnectionString);
            Connection.Open();
            Transaction = Connection.BeginTransaction();
        }

        public void CloseWithCommit() => Close(true);

        public void CloseWithRollBack() => Close(false);

        private void Close(bool commit)
        {
            if (DataAccess.SqlHelper.CHKConnections == this) DataAccess.SqlHelper.CHKConnections = null;
            if (commit) Transaction.Commit(); else if (!Transaction.IsCompleted) Transaction.Rollback();
            Connection.Dispose();
        }
    }
}
