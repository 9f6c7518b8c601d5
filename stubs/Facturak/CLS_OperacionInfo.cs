// Stand-in for Facturak's operation entities (CLS_OperacionInfo and its parts): the data of one
// document to issue, as the receipt generation fills it and Convert2ComprobanteNomina12V40 reads it.
using System;
using System.Collections.Generic;

namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    public class CLS_OperacionInfo
    {
        public int Id { get; set; }
        public DateTime InvoiceDate { get; set; }
        public DateTime FechaFactura { get; set; }
        public string FormaPago { get; set; }
        public string MetodoPago { get; set; }
        public CLS_OperacionReceptorInfo Receptor { get; set; } = new CLS_OperacionReceptorInfo();
        public CLS_DomicilioInfo ExpedidoEn { get; set; } = new CLS_DomicilioInfo();
        public List<CLS_OperacionDetalleInfo> Detalle { get; set; } = new List<CLS_OperacionDetalleInfo>();
        public string TipoRelacionCFDIRelacionado { get; set; }
        public string UUIDCFDIRelacionado { get; set; }
    }

    public class CLS_OperacionReceptorInfo
    {
        public string Rfc { get; set; }
        public string RazonSocial { get; set; }
        public string UsoCFDI { get; set; }
        public string RegimenFiscalReceptor { get; set; }
        public CLS_DomicilioInfo DomicilioFical { get; set; } = new CLS_DomicilioInfo();
    }

    public class CLS_DomicilioInfo
    {
        public string CodigoPostal { get; set; }
    }

    public class CLS_OperacionDetalleInfo
    {
        public string ClaveUnidad { get; set; }
        public string ClaveProdServ { get; set; }
        public string ObjetoImp { get; set; }
    }
}
