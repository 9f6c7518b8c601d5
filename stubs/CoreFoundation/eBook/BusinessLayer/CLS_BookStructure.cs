// Stand-in for the suite framework's book declaration (LORVAVEX.MINETRA.CoreFoundation eBook):
// a book is a name registered in the books registry dbconf_bloq (its cve_bloq is the book id)
// with a header table: dbENC{cve_bloq} for a suite document book, or the plain table named in
// TableName for a module book (e.g. eRecibos). Every header table has CVE_ENC (identity) and
// NUM_DOC (document number taken from dbconf_bloq.fol_act) besides the declared fields.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
{
    public class CLS_BookFieldInfo
    {
        public CLS_BookFieldInfo(string name, string sqlType)
        {
            Name = name;
            SqlType = sqlType;
        }

        public string Name { get; set; }
        /// T-SQL type as written for SQL Server: int, bit, varchar(n), nvarchar(n), decimal(p,s),
        /// float, money, datetime, text, image, varbinary(max).
        public string SqlType { get; set; }
    }

    public class CLS_BookStructure
    {
        public CLS_BookStructure(string name, string description, string owner)
        {
            Name = name;
            Description = description;
            Owner = owner;
        }

        public string Name { get; set; }
        public string Description { get; set; }
        public string Owner { get; set; }
        /// Plain table of a module book; empty for a suite document book (dbENC{cve_bloq}).
        public string TableName { get; set; }
        public List<CLS_BookFieldInfo> Fields { get; } = new List<CLS_BookFieldInfo>();

        public CLS_BookStructure AddField(string name, string sqlType)
        {
            Fields.Add(new CLS_BookFieldInfo(name, sqlType));
            return this;
        }

        /// Registers the book in dbconf_bloq and DBMAESTRA when missing, then creates its header
        /// table or adds the declared fields it lacks. Returns the book id (cve_bloq).
        public int Create()
        {
            int id = new CLS_Book().GetId(Name);
            if (id <= 0)
            {
                id = Data.ToInt(Data.Scalar("select max(cve_bloq) from dbconf_bloq")) + 1;
                Data.NonQuery("insert into dbconf_bloq (cve_bloq, des_bloq, fol_act, estatus, descripcion, propietario) values (@cve_bloq, @des_bloq, 1, 'A', @descripcion, @propietario)",
                    "@cve_bloq", id, "@des_bloq", Name, "@descripcion", Description, "@propietario", Owner);
                Data.NonQuery("insert into dbmaestra (cve_bloq, tab_enc) values (@cve_bloq, @tab_enc)",
                    "@cve_bloq", id, "@tab_enc", string.IsNullOrEmpty(TableName) ? "DBENC" + id : TableName);
            }
            string table = new CLS_Book().GetTableName(id);
            List<string> columns = CLS_Book.GetColumns(table);
            if (columns.Count == 0)
            {
                var definitions = new List<string> { "cve_enc serial primary key", "num_doc int" };
                definitions.AddRange(Fields.Where(f => !IsHeaderColumn(f.Name)).Select(f => f.Name + " " + ToServerType(f.SqlType)));
                Data.NonQuery(string.Format("create table {0} ({1})", table, string.Join(", ", definitions)));
            }
            else
            {
                foreach (CLS_BookFieldInfo field in Fields.Where(f => !columns.Contains(f.Name.ToLower())))
                    Data.NonQuery(string.Format("alter table {0} add {1} {2}", table, field.Name, ToServerType(field.SqlType)));
            }
            return id;
        }

        private static bool IsHeaderColumn(string name)
        {
            return string.Equals(name, "cve_enc", StringComparison.OrdinalIgnoreCase) || string.Equals(name, "num_doc", StringComparison.OrdinalIgnoreCase);
        }

        /// The stand-in server is PostgreSQL: the T-SQL-only types get their equivalents.
        private static string ToServerType(string sqlType)
        {
            string type = sqlType.Trim().ToLower();
            if (type == "bit" || type == "tinyint") return "int";
            if (type == "datetime" || type == "smalldatetime" || type == "datetime2") return "timestamp";
            if (type == "money") return "numeric(19,4)";
            if (type == "image" || type.StartsWith("varbinary")) return "bytea";
            if (type == "ntext" || type == "nvarchar(max)" || type == "varchar(max)") return "text";
            if (type == "uniqueidentifier") return "varchar(36)";
            return Regex.Replace(type, @"^n(var)?char", "$1char");
        }
    }
}
