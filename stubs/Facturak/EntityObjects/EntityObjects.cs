// Stand-in for Facturak's EntityObjects: the SAT status answer (CLS_CfdiStatusInfo) and the
// CFDI 3.2 / 3.3 readers (cfdv3_2 / cfdv3_3 Comprobante.LoadFromFile: the document's taxes) used by
// the Guardata import.
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
{
    public class CLS_CfdiStatusInfo
    {
        public string CodigoEstatus { get; set; } = "";
        public string Estado { get; set; } = "";
        public string EsCancelable { get; set; } = "";
        public string EstatusCancelacion { get; set; } = "";
    }

    /// The document-level taxes of a CFDI: the tax code of each transferred and withheld tax.
    public class CLS_CfdiImpuestos
    {
        public List<string> Traslados { get; set; } = new List<string>();
        public List<string> Retenciones { get; set; } = new List<string>();

        internal static CLS_CfdiImpuestos Load(string FileName)
        {
            var taxes = new CLS_CfdiImpuestos();
            XElement impuestos = XDocument.Load(FileName).Root.Elements().FirstOrDefault(e => e.Name.LocalName == "Impuestos");
            if (impuestos == null) return taxes;
            foreach (XElement tax in impuestos.Elements().Elements())
                (tax.Name.LocalName == "Traslado" ? taxes.Traslados : taxes.Retenciones).Add((string)tax.Attribute("Impuesto") ?? (string)tax.Attribute("impuesto"));
            return taxes;
        }
    }
}

namespace LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.cfdv3_3
{
    public class Comprobante
    {
        public CLS_CfdiImpuestos Impuestos { get; set; } = new CLS_CfdiImpuestos();
        public static Comprobante LoadFromFile(string FileName) { return new Comprobante { Impuestos = CLS_CfdiImpuestos.Load(FileName) }; }
    }
}

namespace LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.cfdv3_2
{
    public class Comprobante
    {
        public CLS_CfdiImpuestos Impuestos { get; set; } = new CLS_CfdiImpuestos();
        public static Comprobante LoadFromFile(string FileName) { return new Comprobante { Impuestos = CLS_CfdiImpuestos.Load(FileName) }; }
    }
}
