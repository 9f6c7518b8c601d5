// Stand-in for Facturak's Guardata entities (Facturak.Entity): the rows of the Guardata database
// (gMaestra, gComprobante, gTraslados, gRetenciones, its log and its configuration).
using System;

namespace LORVAVEX.MINETRA.Satelites.Facturak.Entity
{
    public class CLS_gMaestraInfo
    {
        public int ID { get; set; }
        public string UUID { get; set; }
        public string Serie { get; set; }
        public string Folio { get; set; }
        public string Origen { get; set; }
        public string RFC { get; set; }
        public string Nombre { get; set; }
        public DateTime FechaFacturacion { get; set; }
        public DateTime FechaTimbrado { get; set; }
        public decimal Subtotal { get; set; }
        public decimal Iva { get; set; }
        public decimal Total { get; set; }
        public string FormaDePago { get; set; }
        public string MetodoDePago { get; set; }
        public bool Cancelado { get; set; }
        public string Informacion { get; set; }
        public string XML { get; set; }
    }

    public class CLS_gComprobanteInfo
    {
        public int IdgMaestra { get; set; }
        public string Version { get; set; }
        public string XML { get; set; }
    }

    public class CLS_gTrasladosInfo
    {
        public int IdgMaestra { get; set; }
        public string Impuesto { get; set; }
        public decimal Importe { get; set; }
    }

    public class CLS_gRetencionesInfo
    {
        public int IdgMaestra { get; set; }
        public string Impuesto { get; set; }
        public decimal Importe { get; set; }
    }

    public class CLS_BitacoraInfo
    {
        public int Id { get; set; }
        public string Evento { get; set; }
        public DateTime FechaDeEvento { get; set; }
        public DateTime FechaImportacion { get; set; }
        public string FileName { get; set; }
        public int IdgMaestra { get; set; }
        public string Origen { get; set; }
        public string Usuario { get; set; }
        public string XML { get; set; }
        public string Message { get; set; }
    }

    public class CLS_GeneralConfigInfo
    {
        public bool AutoImportClient { get; set; }
        public bool AutoImportSupplier { get; set; }
        public bool AutoImportTrabajador { get; set; }
        public bool AutoImportProducts { get; set; }
        public bool AutoImportSupplierProducts { get; set; }
        public bool AutoImportTrabajadorProducts { get; set; }
    }
}
