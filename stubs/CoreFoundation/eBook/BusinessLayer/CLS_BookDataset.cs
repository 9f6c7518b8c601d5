// Stand-in for the suite framework's book dataset (LORVAVEX.MINETRA.CoreFoundation eBook): the
// records of one book. HeaderTable holds the rows of the book's header table that match the
// filter (a SQL condition as the callers write it); Save writes the added, changed and deleted
// rows back. An added row without NUM_DOC gets the book's next document number (fol_act).
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
{
    public class CLS_BookDataset
    {
        public CLS_BookDataset(string BookName) : this(BookName, null)
        {
        }

        /// HeaderTable stays Nothing when the book is not registered.
        public CLS_BookDataset(string BookName, string Filter)
        {
            this.BookName = BookName;
            BookId = new CLS_Book().GetId(BookName);
            if (BookId <= 0) return;
            TableName = new CLS_Book().GetTableName(BookId);
            HeaderTable = Data.Table(string.Format("select * from {0}{1} order by cve_enc", TableName, string.IsNullOrWhiteSpace(Filter) ? "" : " where " + Filter));
            HeaderTable.TableName = BookName;
            HeaderTable.PrimaryKey = new DataColumn[0];
            HeaderTable.Constraints.Clear();
            foreach (DataColumn column in HeaderTable.Columns)
            {
                column.AllowDBNull = true;
                column.ReadOnly = false;
            }
        }

        public int BookId { get; private set; }
        public string BookName { get; private set; }
        public string TableName { get; private set; }
        public DataTable HeaderTable { get; set; }

        /// Writes the pending changes of HeaderTable (only its columns that the table has) and
        /// returns the number of rows written.
        public int Save()
        {
            if (HeaderTable == null) throw new InvalidOperationException(string.Format("El book [{0}] no existe.", BookName));
            List<string> columns = CLS_Book.GetColumns(TableName);
            List<DataColumn> fields = HeaderTable.Columns.Cast<DataColumn>()
                .Where(c => columns.Contains(c.ColumnName.ToLower()) && !string.Equals(c.ColumnName, "cve_enc", StringComparison.OrdinalIgnoreCase)).ToList();
            DataColumn numDoc = HeaderTable.Columns["num_doc"];
            DataColumn cveEnc = HeaderTable.Columns["cve_enc"];
            int count = 0;
            foreach (DataRow row in HeaderTable.Rows.Cast<DataRow>().ToList())
            {
                var parameters = new List<object>();
                switch (row.RowState)
                {
                    case DataRowState.Added:
                        if (numDoc != null && Data.ToInt(row[numDoc]) <= 0) row[numDoc] = NextFolio();
                        foreach (DataColumn c in fields) parameters.AddRange(new[] { "@" + c.ColumnName, row[c] });
                        Data.NonQuery(string.Format("insert into {0} ({1}) values ({2})", TableName,
                            string.Join(", ", fields.Select(c => c.ColumnName)), string.Join(", ", fields.Select(c => "@" + c.ColumnName))), parameters.ToArray());
                        if (cveEnc != null && numDoc != null)
                            row[cveEnc] = Data.Scalar(string.Format("select max(cve_enc) from {0} where num_doc = @num_doc", TableName), "@num_doc", row[numDoc]);
                        break;
                    case DataRowState.Modified:
                        foreach (DataColumn c in fields) parameters.AddRange(new[] { "@" + c.ColumnName, row[c] });
                        parameters.AddRange(new[] { "@cve_enc_original", row[cveEnc, DataRowVersion.Original] });
                        Data.NonQuery(string.Format("update {0} set {1} where cve_enc = @cve_enc_original", TableName,
                            string.Join(", ", fields.Select(c => c.ColumnName + " = @" + c.ColumnName))), parameters.ToArray());
                        break;
                    case DataRowState.Deleted:
                        Data.NonQuery(string.Format("delete from {0} where cve_enc = @cve_enc", TableName), "@cve_enc", row[cveEnc, DataRowVersion.Original]);
                        break;
                    default:
                        continue;
                }
                count++;
            }
            HeaderTable.AcceptChanges();
            return count;
        }

        private int NextFolio()
        {
            int folio = Data.ToInt(Data.Scalar("select fol_act from dbconf_bloq where cve_bloq = @cve_bloq", "@cve_bloq", BookId));
            if (folio <= 0) folio = 1;
            Data.NonQuery("update dbconf_bloq set fol_act = @fol_act where cve_bloq = @cve_bloq", "@fol_act", folio + 1, "@cve_bloq", BookId);
            return folio;
        }
    }
}
