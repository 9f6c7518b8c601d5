// Stand-in for Facturak's CFD types (CLS_TipoComprobanteBAL / CLS_TipoComprobanteInfo, book
// eFact_CFDTypes): the document types (the payroll receipt "N") and the report type each prints with.
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    public class CLS_TipoComprobanteInfo
    {
        public int Id { get; set; }
        public string Description { get; set; }
        public string TipoDeComprobante { get; set; }
        public string ReportType { get; set; }
    }

    public class CLS_TipoComprobanteBAL
    {
        public CLS_BookStructure GetTipoOperacionBookStructure()
        {
            return Db.Book("eFact_CFDTypes", "Tipos de comprobante", "Facturak", "Description", "varchar(100)", "TipoDeComprobante", "varchar(5)");
        }

        /// The report type field of the CFD types.
        public void AlterTableFieldReport()
        {
            GetTipoOperacionBookStructure().AddField("ReportType", "varchar(20)").Create();
        }

        /// The payroll receipt type "N" (printed with a Crystal report) exists.
        public void VerifyReciboNEtCFDTypes()
        {
            var types = new CLS_BookDataset("eFact_CFDTypes");
            if (types.HeaderTable.Rows.Cast<DataRow>().Any(r => Db.Text(r, "TipoDeComprobante") == "N")) return;
            DataRow row = types.HeaderTable.NewRow();
            row["Description"] = "RECIBO DE NOMINA";
            row["TipoDeComprobante"] = "N";
            row["ReportType"] = "Rpt";
            types.HeaderTable.Rows.Add(row);
            types.Save();
        }

        /// The CFD type with that id, or Nothing.
        public CLS_TipoComprobanteInfo GetTipoComprobante(int Id)
        {
            DataTable table = Db.Table("select * from efact_cfdtypes where num_doc = @id", null, "@id", Id);
            if (table.Rows.Count == 0) return null;
            DataRow row = table.Rows[0];
            return new CLS_TipoComprobanteInfo { Id = Id, Description = Db.Text(row, "Description"), TipoDeComprobante = Db.Text(row, "TipoDeComprobante"), ReportType = Db.Text(row, "ReportType") };
        }
    }
}
