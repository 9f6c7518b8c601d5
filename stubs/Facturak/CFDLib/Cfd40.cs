// Stand-in for CFDLib's CFDI 4.0 entities (CFDLib.Entities.Cfd40): the receipt document that
// CLS_ReciboBAL.Convert2ComprobanteNomina12V40 builds and the stand-in PAC stamps.
using System;
using System.Collections.Generic;

namespace CFDLib.Entities.Cfd40
{
    public class Comprobante
    {
        public string Version { get; set; }
        public string Serie { get; set; }
        public string Folio { get; set; }
        public string ExportacionSAT { get; set; }
        public DateTime Fecha { get; set; }
        public decimal SubTotal { get; set; }
        public decimal Descuento { get; set; }
        public decimal Total { get; set; }
        public string FormaPago { get; set; }
        public string MetodoPago { get; set; }
        public string TipoDeComprobante { get; set; }
        public string LugarExpedicion { get; set; }
        public string Moneda { get; set; }
        public Conceptos Conceptos { get; set; }
        public Emisor Emisor { get; set; }
        public Receptor Receptor { get; set; }
        public Complemento Complemento { get; set; }
        public CfdiRelacionados CfdiRelacionados { get; set; }
    }

    public class Conceptos
    {
        public List<Concepto> Concepto { get; set; } = new List<Concepto>();
    }

    public class Concepto
    {
        public decimal Cantidad { get; set; }
        public string Descripcion { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal Importe { get; set; }
        public decimal Descuento { get; set; }
        public string ClaveUnidad { get; set; }
        public string ClaveProdServ { get; set; }
        public string ObjetoImpuesto { get; set; }
    }

    public class Emisor
    {
        public string Rfc { get; set; }
        public string Nombre { get; set; }
        public string RegimenFiscal { get; set; }
    }

    public class Receptor
    {
        public string Rfc { get; set; }
        public string Nombre { get; set; }
        public string DomicilioFiscalReceptor { get; set; }
        public string UsoCFDI { get; set; }
        public string RegimenFiscalReceptor { get; set; }
    }

    public class Complemento
    {
        public List<CFDLib.Entities.Complementos.Nomina12.NominaEntity> NominaEntity12 { get; set; }
    }

    public class CfdiRelacionados
    {
        public string TipoRelacion { get; set; }
        public List<CfdiRelacionado> CfdiRelacionado { get; set; }
    }

    public class CfdiRelacionado
    {
        public string UUID { get; set; }
    }
}
