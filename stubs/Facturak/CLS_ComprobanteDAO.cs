// Stand-in for Facturak's CLS_ComprobanteDAO: the stored CFDIs, documents of the monthly books
// eFact_Cfds{yyyyMM} (suite document tables dbENC{n}), and their status updates.
using System;
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    public class CLS_ComprobanteDAO
    {
        public const string BookName = "eFact_Cfds";

        public string ConnectionString { get; set; } = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;

        internal static CLS_BookStructure GetCfdiBookStructure(string Name)
        {
            var structure = new CLS_BookStructure(Name, "Comprobantes fiscales digitales emitidos", "Facturak");
            string[] fields = { "Version", "varchar(10)", "FolioSeries", "varchar(25)", "FolioNumber", "int", "InvoiceDate", "datetime", "FechaTimbrado", "datetime",
                "EmisorRFC", "varchar(13)", "EmisorName", "varchar(300)", "ReceptorRFC", "varchar(13)", "ReceptorName", "varchar(300)", "Email", "varchar(300)",
                "SubTotal", "decimal(18,6)", "Descuento", "decimal(18,6)", "Iva", "decimal(18,6)", "Total", "decimal(18,6)", "Paridad", "decimal(18,6)",
                "UUID", "varchar(36)", "CertificadoSAT", "varchar(20)", "TimbreDigital", "text", "TotalEnLetras", "varchar(500)", "CFDXML", "text", "PDFFile", "text",
                "OperationType", "int", "OperationBookId", "int", "OperationId", "int",
                "IsCancelled", "bit", "CancelledOn", "datetime", "IsCancelledSAT", "bit", "CancelledOnSAT", "datetime", "MotivoSAT", "varchar(5)", "FolioSustitucion", "varchar(36)",
                "EsCancelable", "int", "EstatusCancelacion", "int", "FechaActualizacionSAT", "datetime" };
            for (int i = 0; i < fields.Length; i += 2) structure.AddField(fields[i], fields[i + 1]);
            return structure;
        }

        internal static string GetTableName(int ComprobanteBookId)
        {
            string table = new CLS_Book().GetTableName(ComprobanteBookId);
            if (string.IsNullOrEmpty(table)) throw new Exception(string.Format("No existe el book de comprobantes [{0}].", ComprobanteBookId));
            return table;
        }

        internal static CLS_ComprobanteInfo ToInfo(DataRow Row, int ComprobanteBookId)
        {
            return new CLS_ComprobanteInfo
            {
                Id = Db.Int(Row, "num_doc"), ComprobanteBookId = ComprobanteBookId, Version = Db.Text(Row, "Version"), FolioSeries = Db.Text(Row, "FolioSeries"),
                FolioNumber = Db.Int(Row, "FolioNumber"), InvoiceDate = Db.Date(Row, "InvoiceDate"), FechaTimbrado = Db.Date(Row, "FechaTimbrado"),
                EmisorRFC = Db.Text(Row, "EmisorRFC"), ReceptorRfc = Db.Text(Row, "ReceptorRFC"), ReceptorName = Db.Text(Row, "ReceptorName"), Email = Db.Text(Row, "Email"),
                SubTotal = Db.Dec(Row, "SubTotal"), Iva = Db.Dec(Row, "Iva"), Total = Db.Dec(Row, "Total"), Paridad = Db.Dec(Row, "Paridad"), UUID = Db.Text(Row, "UUID"),
                CertificadoSAT = Db.Text(Row, "CertificadoSAT"), TimbreDigital = Db.Text(Row, "TimbreDigital"), TotalEnLetras = Db.Text(Row, "TotalEnLetras"),
                CFDXML = Db.Text(Row, "CFDXML"), PDFFile = Db.Text(Row, "PDFFile"), OperationType = Db.Int(Row, "OperationType"),
                OperationBookId = Db.Int(Row, "OperationBookId"), OperationId = Db.Int(Row, "OperationId"),
                IsCancelled = Db.Int(Row, "IsCancelled") != 0, CancelledOn = Db.Date(Row, "CancelledOn"), isCancelledSAT = Db.Int(Row, "IsCancelledSAT") != 0,
                CancelledOnSAT = Db.Date(Row, "CancelledOnSAT"), MotivoSAT = Db.Text(Row, "MotivoSAT"), FolioSustitucion = Db.Text(Row, "FolioSustitucion"),
                EsCancelable = (CLS_ComprobanteInfo.eEsCancelable)Db.Int(Row, "EsCancelable"),
                EstatusCancelacion = (CLS_ComprobanteInfo.eEstatusCancelacion)Db.Int(Row, "EstatusCancelacion"), FechaActualizacionSAT = Db.Date(Row, "FechaActualizacionSAT")
            };
        }

        /// Writes the status the SAT query gave (vigente or cancelled, dated now when not dated yet) and the PDF file field.
        public int UpdateStatusComprobante(CLS_ComprobanteInfo ComprobanteInfo)
        {
            if (ComprobanteInfo.isCancelledSAT && ComprobanteInfo.CancelledOnSAT == DateTime.MinValue) ComprobanteInfo.CancelledOnSAT = DateTime.Now;
            return Db.NonQuery(string.Format("update {0} set IsCancelled = @IsCancelled, CancelledOn = @CancelledOn, IsCancelledSAT = @IsCancelledSAT, CancelledOnSAT = @CancelledOnSAT, " +
                "EsCancelable = @EsCancelable, EstatusCancelacion = @EstatusCancelacion, FechaActualizacionSAT = @FechaActualizacionSAT, PDFFile = @PDFFile where num_doc = @Id",
                GetTableName(ComprobanteInfo.ComprobanteBookId)), ConnectionString,
                "@IsCancelled", ComprobanteInfo.IsCancelled ? 1 : 0, "@CancelledOn", Db.DateOrNull(ComprobanteInfo.CancelledOn),
                "@IsCancelledSAT", ComprobanteInfo.isCancelledSAT ? 1 : 0, "@CancelledOnSAT", Db.DateOrNull(ComprobanteInfo.CancelledOnSAT),
                "@EsCancelable", (int)ComprobanteInfo.EsCancelable, "@EstatusCancelacion", (int)ComprobanteInfo.EstatusCancelacion,
                "@FechaActualizacionSAT", Db.DateOrNull(ComprobanteInfo.FechaActualizacionSAT), "@PDFFile", ComprobanteInfo.PDFFile ?? "", "@Id", ComprobanteInfo.Id);
        }

        /// Marks the CFDI cancelled in the system, with the motive and substitute UUID given to the SAT.
        public int UpdateStatusCancelado(CLS_ComprobanteInfo ComprobanteInfo)
        {
            return Db.NonQuery(string.Format("update {0} set IsCancelled = @IsCancelled, CancelledOn = @CancelledOn, MotivoSAT = @MotivoSAT, FolioSustitucion = @FolioSustitucion where num_doc = @Id",
                GetTableName(ComprobanteInfo.ComprobanteBookId)), ConnectionString,
                "@IsCancelled", ComprobanteInfo.IsCancelled ? 1 : 0, "@CancelledOn", Db.DateOrNull(ComprobanteInfo.CancelledOn),
                "@MotivoSAT", ComprobanteInfo.MotivoSAT ?? "", "@FolioSustitucion", ComprobanteInfo.FolioSustitucion ?? "", "@Id", ComprobanteInfo.Id);
        }

        /// Marks the CFDI cancelled at the SAT.
        public int UpdateStatusCanceladoOnSATCFDI(CLS_ComprobanteInfo ComprobanteInfo)
        {
            return Db.NonQuery(string.Format("update {0} set IsCancelledSAT = @IsCancelledSAT, CancelledOnSAT = @CancelledOnSAT where num_doc = @Id",
                GetTableName(ComprobanteInfo.ComprobanteBookId)), ConnectionString,
                "@IsCancelledSAT", ComprobanteInfo.isCancelledSAT ? 1 : 0, "@CancelledOnSAT", Db.DateOrNull(ComprobanteInfo.CancelledOnSAT), "@Id", ComprobanteInfo.Id);
        }

        /// Completes the fields of a registered CFDI book; returns its id, or 0 when the book does not exist.
        public int CheckFields(string BookName)
        {
            if (new CLS_Book().GetId(BookName) <= 0) return 0;
            return GetCfdiBookStructure(BookName).Create();
        }
    }
}
