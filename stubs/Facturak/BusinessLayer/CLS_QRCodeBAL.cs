// Stand-in for Facturak's CLS_QRCodeBAL: the CFDI verification QR image (made with QRCoder),
// stored in book eFact_QRCode (where the receipt report reads it) and as a PNG in eFactTMP.
using System;
using System.Globalization;
using System.IO;
using System.Xml.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using QRCoder;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_QRCodeBAL
    {
        public string ConnectionString { get; set; } = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;

        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_QRCode", "Códigos QR de los comprobantes", Owner, "ComprobanteId", "int", "ComprobanteBookId", "int", "UUID", "varchar(36)", "QRCode", "image");
        }

        public static void AlterTableFieldQRCode()
        {
            new CLS_QRCodeBAL().GetBookStructure("Facturak").Create();
        }

        public void VerifyQRCodeProcedure()
        {
            GetBookStructure("Facturak").Create();
        }

        private static string GetFileName(CLS_ComprobanteInfo ComprobanteInfo)
        {
            return Path.Combine(Environment.CurrentDirectory, "eFactTMP", string.Format("QR_{0}_{1}.png", ComprobanteInfo.ComprobanteBookId, ComprobanteInfo.Id));
        }

        /// Builds the SAT verification QR of the CFDI, stores it for the report and returns the PNG's path.
        public string BuildAndInsertQRCode(CLS_ComprobanteInfo ComprobanteInfo)
        {
            if (string.IsNullOrEmpty(ComprobanteInfo.UUID)) throw new Exception("El comprobante no está timbrado.");
            string sello = "";
            if (!string.IsNullOrWhiteSpace(ComprobanteInfo.CFDXML))
                sello = CLS_CfdiXml.Attribute(XDocument.Parse(ComprobanteInfo.CFDXML.Trim()).Root, "Sello");
            string url = string.Format("https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx?id={0}&re={1}&rr={2}&tt={3}&fe={4}",
                ComprobanteInfo.UUID, ComprobanteInfo.EmisorRFC, ComprobanteInfo.ReceptorRfc, ComprobanteInfo.Total.ToString("0.000000", CultureInfo.InvariantCulture),
                sello.Length > 8 ? sello.Substring(sello.Length - 8) : sello);
            byte[] image;
            using (var generator = new QRCodeGenerator())
            using (QRCodeData data = generator.CreateQrCode(url, QRCodeGenerator.ECCLevel.Q))
                image = new PngByteQRCode(data).GetGraphic(4);
            DeleteQRCode(ComprobanteInfo);
            Db.NonQuery("insert into efact_qrcode (num_doc, ComprobanteId, ComprobanteBookId, UUID, QRCode) values (@Id, @Id, @BookId, @UUID, @QRCode)", ConnectionString,
                "@Id", ComprobanteInfo.Id, "@BookId", ComprobanteInfo.ComprobanteBookId, "@UUID", ComprobanteInfo.UUID, "@QRCode", image);
            string fileName = GetFileName(ComprobanteInfo);
            Directory.CreateDirectory(Path.GetDirectoryName(fileName));
            File.WriteAllBytes(fileName, image);
            return fileName;
        }

        public void DeleteQRCode(CLS_ComprobanteInfo ComprobanteInfo)
        {
            Db.NonQuery("delete from efact_qrcode where ComprobanteId = @Id and ComprobanteBookId = @BookId", ConnectionString,
                "@Id", ComprobanteInfo.Id, "@BookId", ComprobanteInfo.ComprobanteBookId);
            string fileName = GetFileName(ComprobanteInfo);
            if (File.Exists(fileName)) File.Delete(fileName);
        }
    }
}
