// Stand-in for Facturak's CLS_OperacionBAL: the operation (payment form and method) a stored CFDI
// was issued from, read back from the CFDI's XML.
using System.Xml.Linq;
using LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    public class CLS_OperacionBAL
    {
        /// The operation of the series' CFDI with that id (folio), or Nothing.
        public CLS_OperacionInfo GetOperacion(CLS_SerieInfo Serie, int OperationId)
        {
            var rows = Db.Table("select cve_bloq from dbconf_bloq where des_bloq like @name order by cve_bloq desc", null, "@name", CLS_ComprobanteDAO.BookName + "%");
            foreach (System.Data.DataRow book in rows.Rows)
            {
                var table = Db.Table(string.Format("select cfdxml, invoicedate from {0} where folioseries = @serie and folionumber = @folio", CLS_ComprobanteDAO.GetTableName(Db.Int(book, "cve_bloq"))),
                    null, "@serie", Serie.Serie, "@folio", OperationId);
                if (table.Rows.Count == 0) continue;
                XElement root = XDocument.Parse(Db.Text(table.Rows[0], "cfdxml").Trim()).Root;
                return new CLS_OperacionInfo { Id = OperationId, InvoiceDate = Db.Date(table.Rows[0], "invoicedate"), FormaPago = CLS_CfdiXml.Attribute(root, "FormaPago"), MetodoPago = CLS_CfdiXml.Attribute(root, "MetodoPago") };
            }
            return null;
        }
    }
}
