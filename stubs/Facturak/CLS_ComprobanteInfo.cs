// Stand-in for Facturak's CLS_ComprobanteInfo: one stored CFDI (a document of an eFact_Cfds{yyyyMM} book).
using System;

namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    public class CLS_ComprobanteInfo
    {
        public enum eEstatusCancelacion { Nulo = 0, EnProceso = 1, Cancelado = 2, SolicitudRechazada = 3, PlazoVencido = 4, CanceladoSinAceptacion = 5, CanceladoConAceptacion = 6 }
        public enum eEsCancelable { Nulo = 0, CancelableSinAceptacion = 1, CancelableConAceptacion = 2, NoCancelable = 3 }

        public int Id { get; set; }
        public int ComprobanteBookId { get; set; }
        public int OperationBookId { get; set; }
        public int OperationId { get; set; }
        public int OperationType { get; set; }
        public string Version { get; set; } = "";
        public string FolioSeries { get; set; } = "";
        public int FolioNumber { get; set; }
        public DateTime InvoiceDate { get; set; }
        public DateTime FechaTimbrado { get; set; }
        public string EmisorRFC { get; set; } = "";
        public string ReceptorRfc { get; set; } = "";
        public string ReceptorName { get; set; } = "";
        public string Email { get; set; } = "";
        public decimal SubTotal { get; set; }
        public decimal Iva { get; set; }
        public decimal Total { get; set; }
        public decimal Paridad { get; set; }
        public string TotalEnLetras { get; set; } = "";
        public string UUID { get; set; } = "";
        public string CertificadoSAT { get; set; } = "";
        public string TimbreDigital { get; set; } = "";
        public string CFDXML { get; set; } = "";
        public string PDFFile { get; set; } = "";
        public bool IsCancelled { get; set; }
        public DateTime CancelledOn { get; set; }
        public bool isCancelledSAT { get; set; }
        public DateTime CancelledOnSAT { get; set; }
        public string MotivoSAT { get; set; } = "";
        public string FolioSustitucion { get; set; } = "";
        public bool SendToHub { get; set; }
        public DateTime FechaActualizacionSAT { get; set; }
        public eEsCancelable EsCancelable { get; set; }
        public eEstatusCancelacion EstatusCancelacion { get; set; }
    }
}
