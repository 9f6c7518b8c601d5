// Stand-in for Facturak's BusinessLayer.CLS_ComprobanteBAL: stored CFDIs (documents of the monthly
// books eFact_Cfds{yyyyMM}), their stamping and cancellation through the PAC stand-in and the SAT
// status query (both on table pac_cfdi), the report data and the e-mail of a receipt (.eml files
// written by SmtpClient to the pickup folder {CurrentDirectory}\Mail, PDF and XML attached).
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Linq;
using System.Net.Mail;
using System.Security.Cryptography;
using System.Text;
using System.Xml.Linq;
using CrystalDecisions.Shared;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects;
using LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects;
using GeneralConfigInfo = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Facturak.CLS_GeneralConfigInfo;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_ComprobanteBAL
    {
        private const string NoCertificadoSAT = "00001000000000000001";
        private const string RfcProvCertif = "AAA010101AAA";

        public string ConnectionString { get; set; } = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;

        /// The CFDI with the Id and ComprobanteBookId given, or Nothing when it is not there.
        public CLS_ComprobanteInfo GetComprobante(CLS_ComprobanteInfo ComprobanteInfo)
        {
            DataTable table = Db.Table(string.Format("select * from {0} where num_doc = @Id", CLS_ComprobanteDAO.GetTableName(ComprobanteInfo.ComprobanteBookId)),
                ConnectionString, "@Id", ComprobanteInfo.Id);
            return table.Rows.Count == 0 ? null : CLS_ComprobanteDAO.ToInfo(table.Rows[0], ComprobanteInfo.ComprobanteBookId);
        }

        /// The CFDI with that UUID in any eFact_Cfds{yyyyMM} book, or Nothing.
        public CLS_ComprobanteInfo GetComprobante(string UUID)
        {
            DataTable books = Db.Table("select cve_bloq from dbconf_bloq where des_bloq like @name order by cve_bloq desc", ConnectionString, "@name", CLS_ComprobanteDAO.BookName + "%");
            foreach (DataRow book in books.Rows)
            {
                int bookId = Db.Int(book, "cve_bloq");
                DataTable table = Db.Table(string.Format("select * from {0} where uuid = @UUID", CLS_ComprobanteDAO.GetTableName(bookId)), ConnectionString, "@UUID", UUID);
                if (table.Rows.Count > 0) return CLS_ComprobanteDAO.ToInfo(table.Rows[0], bookId);
            }
            return null;
        }

        /// Writes back the printable values (amount in words, SAT certificate and seal, e-mail) and,
        /// when CancelledOn is given, the cancellation date.
        public int Save(CLS_ComprobanteInfo ComprobanteInfo, DateTime CancelledOn)
        {
            if (CancelledOn != DateTime.MinValue) ComprobanteInfo.CancelledOn = CancelledOn;
            return Db.NonQuery(string.Format("update {0} set TotalEnLetras = @TotalEnLetras, CertificadoSAT = @CertificadoSAT, TimbreDigital = @TimbreDigital, Email = @Email, " +
                "CancelledOn = @CancelledOn where num_doc = @Id", CLS_ComprobanteDAO.GetTableName(ComprobanteInfo.ComprobanteBookId)), ConnectionString,
                "@TotalEnLetras", ComprobanteInfo.TotalEnLetras ?? "", "@CertificadoSAT", ComprobanteInfo.CertificadoSAT ?? "", "@TimbreDigital", ComprobanteInfo.TimbreDigital ?? "",
                "@Email", ComprobanteInfo.Email ?? "", "@CancelledOn", Db.DateOrNull(ComprobanteInfo.CancelledOn), "@Id", ComprobanteInfo.Id);
        }

        /// Takes the next folio of the series, writes the CFDI 4.0 XML, has the PAC stand-in stamp it
        /// and stores it in the book eFact_Cfds{yyyyMM} of its date.
        public CLS_ComprobanteInfo TimbrarComprobante(CFDLib.Entities.Cfd40.Comprobante Comprobante, string Serie)
        {
            int operationType = GetOperationTypeRecibos();
            Comprobante.Serie = Serie;
            Comprobante.Folio = new CLS_SerieBAL { ConnectionString = ConnectionString }.NextFolio(Serie, operationType).ToString();
            XDocument document = CLS_CfdiXml.Build(Comprobante);
            // The UUID comes from a local Guid.NewGuid here. Under the CFDI standard, the PAC
            // assigns the folio fiscal when it stamps the document.
            string uuid = Guid.NewGuid().ToString().ToUpper();
            DateTime fechaTimbrado = DateTime.Now;
            // The SAT seal is built locally: a SHA-256 hash, in Base64, of the UUID, the stamping
            // time, the issuer RFC and the total, joined by '|'. A real TimbreFiscalDigital
            // carries a SelloSAT signed with the SAT's certificate, so this value would not verify
            // as one.
            string selloSAT = Convert.ToBase64String(SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(string.Join("|", uuid, fechaTimbrado.ToString("s"), Comprobante.Emisor.Rfc, Comprobante.Total))));
            Db.NonQuery("insert into pac_cfdi (uuid, rfcemisor, rfcreceptor, total, fechatimbrado, nocertificadosat, sellosat, estado) values (@uuid, @emisor, @receptor, @total, @fecha, @cert, @sello, @estado)",
                ConnectionString, "@uuid", uuid, "@emisor", Comprobante.Emisor.Rfc, "@receptor", Comprobante.Receptor.Rfc, "@total", Comprobante.Total, "@fecha", fechaTimbrado,
                "@cert", NoCertificadoSAT, "@sello", selloSAT, "@estado", "Vigente");
            CLS_CfdiXml.AddTimbre(document, uuid, fechaTimbrado, NoCertificadoSAT, selloSAT, RfcProvCertif);
            return Store(document, operationType);
        }

        /// Stores a CFDI stamped elsewhere (an imported XML); its UUID is registered at the PAC stand-in when absent.
        public CLS_ComprobanteInfo GuardarComprobanteTimbrado(string StampedXml, string Serie)
        {
            XDocument document = XDocument.Parse(StampedXml.Trim());
            XElement timbre = CLS_CfdiXml.Timbre(document);
            if (timbre == null) throw new Exception("El xml no contiene el Timbre Fiscal Digital");
            string uuid = CLS_CfdiXml.Attribute(timbre, "UUID").ToUpper();
            if (GetComprobante(uuid) != null) throw new Exception(string.Format("El comprobante {0} ya está registrado.", uuid));
            if (Db.Table("select uuid from pac_cfdi where uuid = @uuid", ConnectionString, "@uuid", uuid).Rows.Count == 0)
                Db.NonQuery("insert into pac_cfdi (uuid, rfcemisor, rfcreceptor, total, fechatimbrado, nocertificadosat, sellosat, estado) values (@uuid, @emisor, @receptor, @total, @fecha, @cert, @sello, @estado)",
                    ConnectionString, "@uuid", uuid, "@emisor", CLS_CfdiXml.Attribute(CLS_CfdiXml.Child(document, "Emisor"), "Rfc"),
                    "@receptor", CLS_CfdiXml.Attribute(CLS_CfdiXml.Child(document, "Receptor"), "Rfc"), "@total", CLS_CfdiXml.Decimal(document.Root, "Total"),
                    "@fecha", DateTime.Parse(CLS_CfdiXml.Attribute(timbre, "FechaTimbrado")), "@cert", CLS_CfdiXml.Attribute(timbre, "NoCertificadoSAT"),
                    "@sello", CLS_CfdiXml.Attribute(timbre, "SelloSAT"), "@estado", "Vigente");
            if (string.IsNullOrEmpty(CLS_CfdiXml.Attribute(document.Root, "Serie")) && !string.IsNullOrEmpty(Serie)) document.Root.SetAttributeValue("Serie", Serie);
            return Store(document, GetOperationTypeRecibos());
        }

        private int GetOperationTypeRecibos()
        {
            var operationTypes = new CLS_BookDataset("eFact_OperType");
            DataRow row = operationTypes.HeaderTable == null ? null : operationTypes.HeaderTable.Select("TypeDescription = 'RECIBOS DE NOMINA'").FirstOrDefault();
            return row == null ? 0 : Db.Int(row, "num_doc");
        }

        private CLS_ComprobanteInfo Store(XDocument Document, int OperationType)
        {
            XElement root = Document.Root, timbre = CLS_CfdiXml.Timbre(Document);
            DateTime fecha = DateTime.Parse(CLS_CfdiXml.Attribute(root, "Fecha"));
            string bookName = string.Format("{0}{1:yyyyMM}", CLS_ComprobanteDAO.BookName, fecha);
            int bookId = CLS_ComprobanteDAO.GetCfdiBookStructure(bookName).Create();
            var book = new CLS_BookDataset(bookName, "1 = 0");
            DataRow row = book.HeaderTable.NewRow();
            int folio;
            int.TryParse(CLS_CfdiXml.Attribute(root, "Folio"), out folio);
            row["Version"] = CLS_CfdiXml.Attribute(root, "Version");
            row["FolioSeries"] = CLS_CfdiXml.Attribute(root, "Serie");
            row["FolioNumber"] = folio;
            row["InvoiceDate"] = fecha;
            row["FechaTimbrado"] = DateTime.Parse(CLS_CfdiXml.Attribute(timbre, "FechaTimbrado"));
            row["EmisorRFC"] = CLS_CfdiXml.Attribute(CLS_CfdiXml.Child(Document, "Emisor"), "Rfc");
            row["EmisorName"] = CLS_CfdiXml.Attribute(CLS_CfdiXml.Child(Document, "Emisor"), "Nombre");
            row["ReceptorRFC"] = CLS_CfdiXml.Attribute(CLS_CfdiXml.Child(Document, "Receptor"), "Rfc");
            row["ReceptorName"] = CLS_CfdiXml.Attribute(CLS_CfdiXml.Child(Document, "Receptor"), "Nombre");
            row["SubTotal"] = CLS_CfdiXml.Decimal(root, "SubTotal");
            row["Descuento"] = CLS_CfdiXml.Decimal(root, "Descuento");
            row["Iva"] = 0m;
            row["Total"] = CLS_CfdiXml.Decimal(root, "Total");
            row["Paridad"] = 1m;
            row["UUID"] = CLS_CfdiXml.Attribute(timbre, "UUID").ToUpper();
            row["CertificadoSAT"] = CLS_CfdiXml.Attribute(timbre, "NoCertificadoSAT");
            row["TimbreDigital"] = CLS_CfdiXml.Attribute(timbre, "SelloSAT");
            row["TotalEnLetras"] = Functions.NumeroALetra(Convert.ToDouble(row["Total"]));
            row["CFDXML"] = Document.Declaration + Environment.NewLine + root.ToString(SaveOptions.DisableFormatting);
            row["OperationType"] = OperationType;
            row["OperationId"] = folio;
            row["IsCancelled"] = 0;
            row["IsCancelledSAT"] = 0;
            book.HeaderTable.Rows.Add(row);
            book.Save();
            return CLS_ComprobanteDAO.ToInfo(row, bookId);
        }

        /// The report data of the CFDI: one table per element of the CFDI (Comprobante, Emisor,
        /// Receptor, Concepto, …, TimbreFiscalDigital) with its attributes as columns.
        public DataSet GetReportDataSource(CLS_ComprobanteInfo ComprobanteInfo, CLS_SerieInfo SerieInfo)
        {
            var data = new DataSet("Comprobante");
            XDocument document = XDocument.Parse(ComprobanteInfo.CFDXML.Trim());
            foreach (XElement element in document.Root.DescendantsAndSelf().Where(e => e.Name.Namespace == CLS_CfdiXml.Cfdi || e.Name.Namespace == CLS_CfdiXml.Tfd))
            {
                DataTable table = data.Tables.Contains(element.Name.LocalName) ? data.Tables[element.Name.LocalName] : data.Tables.Add(element.Name.LocalName);
                foreach (XAttribute attribute in element.Attributes().Where(a => !a.IsNamespaceDeclaration))
                    if (!table.Columns.Contains(attribute.Name.LocalName)) table.Columns.Add(attribute.Name.LocalName);
                DataRow row = table.NewRow();
                foreach (XAttribute attribute in element.Attributes().Where(a => !a.IsNamespaceDeclaration)) row[attribute.Name.LocalName] = attribute.Value;
                table.Rows.Add(row);
            }
            if (SerieInfo != null) data.Tables.Add("Serie").Columns.Add("Serie");
            if (SerieInfo != null) data.Tables["Serie"].Rows.Add(SerieInfo.Serie);
            return data;
        }

        /// The print rule of the CFDI's operation type (book eFact_PrintRules), or Nothing.
        public CLS_PrintRuleInfo GetComprobantePrintRule(CLS_ComprobanteInfo ComprobanteInfo)
        {
            DataTable table = Db.Table("select * from efact_printrules where operationtype = @type order by cve_enc", ConnectionString, "@type", ComprobanteInfo.OperationType);
            return table.Rows.Count == 0 ? null : new CLS_PrintRuleInfo { Id = Db.Int(table.Rows[0], "num_doc"), ReportType = Db.Text(table.Rows[0], "ReportType") };
        }

        public int SendByMail(CLS_ComprobanteInfo ComprobanteInfo, CLS_ClientConfigurationInfo ClientConfig, CLS_PrintRuleInfo PrintRule)
        {
            return SendReciboNomina(ComprobanteInfo, ClientConfig, PrintRule, null);
        }

        /// Mails the receipt to ComprobanteInfo.Email with its PDF (report "ReciboNomina") and XML
        /// attached, using the mail template of its operation type when none is given. Returns 1.
        public int SendReciboNomina(CLS_ComprobanteInfo ComprobanteInfo, CLS_ClientConfigurationInfo ClientConfig, CLS_PrintRuleInfo PrintRule, CLS_MailTemplateInfo MailTemplate)
        {
            if (string.IsNullOrWhiteSpace(ComprobanteInfo.Email)) throw new Exception("El recibo no tiene correo electrónico.");
            if (MailTemplate == null) MailTemplate = new CLS_MailTemplateBAL().GetMailTemplates().FirstOrDefault(t => t.OperationType == ComprobanteInfo.OperationType);
            string folder = Path.Combine(Environment.CurrentDirectory, "eFactTMP");
            Directory.CreateDirectory(folder);
            string name = string.Format("{0}_{1}{2}", ComprobanteInfo.EmisorRFC, ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber);
            string pdfFile = Path.Combine(folder, name + ".pdf"), xmlFile = Path.Combine(folder, name + ".xml");
            File.WriteAllText(xmlFile, ComprobanteInfo.CFDXML.Trim(), new UTF8Encoding(false));
            ExportPDF(ComprobanteInfo, pdfFile);
            string pickup = Path.Combine(Environment.CurrentDirectory, "Mail");
            Directory.CreateDirectory(pickup);
            using (var message = new MailMessage())
            using (var smtp = new SmtpClient { DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, PickupDirectoryLocation = pickup })
            {
                message.From = new MailAddress(string.Format("recibos@{0}.local", ComprobanteInfo.EmisorRFC.ToLower()), MailTemplate != null ? MailTemplate.DisplayName : "ReciboNET");
                foreach (string address in ComprobanteInfo.Email.Split(new[] { ';', ',' }, StringSplitOptions.RemoveEmptyEntries)) message.To.Add(address.Trim());
                message.Subject = MailTemplate != null && !string.IsNullOrEmpty(MailTemplate.Subject) ? MailTemplate.Subject : "Recibo Electronico";
                message.Body = MailTemplate != null && !string.IsNullOrEmpty(MailTemplate.Body) ? MailTemplate.Body
                    : string.Format("Recibo {0}{1} (UUID {2}).", ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber, ComprobanteInfo.UUID);
                message.Attachments.Add(new Attachment(pdfFile));
                message.Attachments.Add(new Attachment(xmlFile));
                smtp.Send(message);
            }
            File.Delete(pdfFile);
            File.Delete(xmlFile);
            return 1;
        }

        /// The receipt's PDF: report "ReciboNomina" with the CFDI's QR code in place.
        private void ExportPDF(CLS_ComprobanteInfo ComprobanteInfo, string FileName)
        {
            var reportBAL = new CLS_ReportBAL();
            var reportInfo = reportBAL.GetReport("ReciboNomina");
            if (reportInfo == null) throw new Exception("No se ha encontrado el reporte.");
            string folder = Path.Combine(Environment.CurrentDirectory, "eFactTMP", "RPT");
            Directory.CreateDirectory(folder);
            var parameters = new Hashtable { { "@ComprobanteId", ComprobanteInfo.Id.ToString() }, { "@ComprobanteBookId", ComprobanteInfo.ComprobanteBookId }, { "@Direction", 0 } };
            var qrCodeBAL = new CLS_QRCodeBAL { ConnectionString = ConnectionString };
            qrCodeBAL.BuildAndInsertQRCode(ComprobanteInfo);
            try
            {
                using (var report = LORVAVEX.MINETRA.WinForms.eBook.CLS_Report.LoadRPT(reportBAL.GetRPTFilePath(Path.Combine(Environment.CurrentDirectory, "eFactTMP") + "\\", reportInfo.Id), parameters, ConnectionString))
                    report.ExportToDisk(ExportFormatType.PortableDocFormat, FileName);
            }
            finally
            {
                qrCodeBAL.DeleteQRCode(ComprobanteInfo);
            }
        }

        /// Cancels the CFDI at the PAC stand-in and returns the acknowledgement (acuse) XML, also kept
        /// in book eFact_FacturasCancelacion. Motive 01 needs the substitute UUID.
        public string CancelaCFDI(CLS_ComprobanteInfo ComprobanteInfo, GeneralConfigInfo GeneralConfig, string MotivoCancelacion, string FolioSustitucion, bool Reintento)
        {
            if (string.IsNullOrWhiteSpace(MotivoCancelacion)) throw new Exception("No se especificó el motivo de cancelación.");
            if (MotivoCancelacion == "01" && string.IsNullOrWhiteSpace(FolioSustitucion)) throw new Exception("El motivo 01 requiere el folio fiscal que sustituye al comprobante.");
            DataTable stamped = Db.Table("select * from pac_cfdi where uuid = @uuid", ConnectionString, "@uuid", ComprobanteInfo.UUID.ToUpper());
            if (stamped.Rows.Count == 0) throw new Exception(string.Format("205 - UUID no existe: {0}", ComprobanteInfo.UUID));
            if (Db.Text(stamped.Rows[0], "estado") == "Cancelado" && !Reintento) throw new Exception(string.Format("202 - UUID previamente cancelado: {0}", ComprobanteInfo.UUID));
            DateTime fecha = DateTime.Now;
            string acuse = new XElement("Acuse", new XAttribute("Fecha", fecha.ToString("s")), new XAttribute("RfcEmisor", ComprobanteInfo.EmisorRFC),
                new XElement("Folios", new XElement("UUID", ComprobanteInfo.UUID.ToUpper()), new XElement("EstatusUUID", "201"), new XElement("Motivo", MotivoCancelacion),
                    new XElement("FolioSustitucion", FolioSustitucion ?? ""))).ToString();
            // Every cancellation is marked 'Cancelado sin aceptación' at once, and the acuse
            // reports status 201, whatever the motive or the CFDI. At the SAT, some CFDIs need the
            // receiver's acceptance and can stay in process or be rejected. This path never yields
            // either of those outcomes.
            Db.NonQuery("update pac_cfdi set estado = @estado, estatuscancelacion = @estatus, motivo = @motivo, foliosustitucion = @sustitucion, fechacancelacion = @fecha, acuse = @acuse where uuid = @uuid",
                ConnectionString, "@estado", "Cancelado", "@estatus", "Cancelado sin aceptación", "@motivo", MotivoCancelacion, "@sustitucion", FolioSustitucion ?? "",
                "@fecha", fecha, "@acuse", acuse, "@uuid", ComprobanteInfo.UUID.ToUpper());
            var cancellations = new CLS_BookDataset("eFact_FacturasCancelacion", "1 = 0");
            if (cancellations.HeaderTable != null)
            {
                DataRow row = cancellations.HeaderTable.NewRow();
                row["UUID"] = ComprobanteInfo.UUID.ToUpper(); row["MotivoCancelacion"] = MotivoCancelacion; row["FolioSustitucion"] = FolioSustitucion ?? "";
                row["Acuse"] = acuse; row["FechaCancelacion"] = fecha;
                cancellations.HeaderTable.Rows.Add(row);
                cancellations.Save();
            }
            return acuse;
        }

        /// Sends again to the PAC a CFDI already cancelled in the system and marks it cancelled at the SAT.
        public int CancelaCFDIRetry(CLS_ComprobanteInfo ComprobanteInfo, string MotivoCancelacion, string FolioSustitucion, bool ShowMessages)
        {
            try
            {
                CancelaCFDI(ComprobanteInfo, new CLS_GeneralConfigBAL { ConnectionString = ConnectionString }.LoadGeneralConfiguracion(), MotivoCancelacion, FolioSustitucion, true);
                ComprobanteInfo.isCancelledSAT = true;
                ComprobanteInfo.CancelledOnSAT = DateTime.Now;
                ComprobanteInfo.MotivoSAT = MotivoCancelacion;
                ComprobanteInfo.FolioSustitucion = FolioSustitucion;
                var dao = new CLS_ComprobanteDAO { ConnectionString = ConnectionString };
                dao.UpdateStatusCancelado(ComprobanteInfo);
                return dao.UpdateStatusCanceladoOnSATCFDI(ComprobanteInfo);
            }
            catch (Exception ex)
            {
                if (ShowMessages) System.Windows.Forms.MessageBox.Show(ex.Message, "CancelaCFDIRetry");
                return 0;
            }
        }

        /// The SAT status query (stand-in): the CFDI's state as the PAC stand-in left it; a UUID it
        /// never stamped, or one whose RFCs or total differ, reads "No Encontrado".
        public static CLS_CfdiStatusInfo GetCfdiStatus(string EmisorRFC, string ReceptorRFC, double Total, string UUID)
        {
            DataTable stamped = Db.Table("select * from pac_cfdi where uuid = @uuid", null, "@uuid", (UUID ?? "").ToUpper());
            if (stamped.Rows.Count == 0 || !string.Equals(Db.Text(stamped.Rows[0], "rfcemisor"), EmisorRFC, StringComparison.OrdinalIgnoreCase)
                || !string.Equals(Db.Text(stamped.Rows[0], "rfcreceptor"), ReceptorRFC, StringComparison.OrdinalIgnoreCase)
                || Math.Abs(Db.Dec(stamped.Rows[0], "total") - (decimal)Total) > 0.01m)
                return new CLS_CfdiStatusInfo { CodigoEstatus = "N - 602: Comprobante no encontrado.", Estado = "No Encontrado" };
            bool vigente = Db.Text(stamped.Rows[0], "estado") == "Vigente";
            return new CLS_CfdiStatusInfo
            {
                CodigoEstatus = "S - Comprobante obtenido satisfactoriamente.", Estado = Db.Text(stamped.Rows[0], "estado"),
                EsCancelable = vigente ? "Cancelable sin aceptación" : "", EstatusCancelacion = vigente ? "" : Db.Text(stamped.Rows[0], "estatuscancelacion")
            };
        }
    }
}
