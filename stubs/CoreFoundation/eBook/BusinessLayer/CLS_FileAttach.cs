// Stand-in for the suite framework's attached files (LORVAVEX.MINETRA.CoreFoundation eBook):
// files attached to a module's operation type, rows of efileattach.
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;

namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
{
    public class CLS_FileAttach
    {
        public string ConnectionString { get; set; }

        /// The file attached to the module's operation type (FileName "" when there is none);
        /// its data only when IncludeData.
        public CLS_FileAttachInfo GetFileAttach(string Module, int OperationType, bool IncludeData)
        {
            DataTable table = Data.Table("select id, filename, filesize from efileattach where module = @module and operationtype = @operationtype", "@module", Module, "@operationtype", OperationType);
            var info = new CLS_FileAttachInfo { FileName = "" };
            if (table.Rows.Count > 0)
            {
                info.Id = Data.ToInt(table.Rows[0]["id"]);
                info.FileName = table.Rows[0]["filename"] as string ?? "";
                info.FileSize = Data.ToInt(table.Rows[0]["filesize"]);
                if (IncludeData) info.FileData = GetFileData(info.Id);
            }
            return info;
        }

        public byte[] GetFileData(int Id)
        {
            return Data.Scalar("select filedata from efileattach where id = @id", "@id", Id) as byte[];
        }
    }
}
