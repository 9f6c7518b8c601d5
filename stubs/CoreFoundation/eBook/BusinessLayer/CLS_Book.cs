// Stand-in for the suite framework's books registry access (LORVAVEX.MINETRA.CoreFoundation
// eBook): books are rows of dbconf_bloq (cve_bloq = id, des_bloq = name, fol_act = next
// document number, estatus); DBMAESTRA.TAB_ENC names each book's header table.
using System.Collections.Generic;
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;

namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
{
    public class CLS_Book
    {
        /// The book id (cve_bloq) of the named book, 0 when it is not registered.
        public int GetId(string BookName)
        {
            return Data.ToInt(Data.Scalar("select cve_bloq from dbconf_bloq where des_bloq = @des_bloq", "@des_bloq", BookName));
        }

        /// The named book; its Id is 0 when it is not registered.
        public CLS_BookInfo GetBook(string BookName)
        {
            return new CLS_BookInfo { Id = GetId(BookName), Name = BookName };
        }

        public string GetBookName(int BookId)
        {
            return Data.Scalar("select des_bloq from dbconf_bloq where cve_bloq = @cve_bloq", "@cve_bloq", BookId) as string;
        }

        public string GetTableName(int BookId)
        {
            return Data.Scalar("select tab_enc from dbmaestra where cve_bloq = @cve_bloq", "@cve_bloq", BookId) as string ?? "DBENC" + BookId;
        }

        /// Lower-case column names of a table (none when it doesn't exist).
        internal static List<string> GetColumns(string table)
        {
            return Data.Table("select column_name from information_schema.columns where lower(table_name) = lower(@table_name)", "@table_name", table)
                .Rows.Cast<DataRow>().Select(r => ((string)r[0]).ToLower()).ToList();
        }
    }
}
