// Stand-in for Facturak's CLS_CancelacionCFDI: the cancellation values of the SAT status query as
// CLS_ComprobanteInfo's enumerations, and the cancellation fields of the CFDI books.
using System.Data;
using System.Globalization;
using System.Linq;
using System.Text;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_CancelacionCFDI
    {
        private static string Plain(string Text)
        {
            string decomposed = (Text ?? "").Normalize(NormalizationForm.FormD);
            return new string(decomposed.Where(c => char.IsLetter(c) && CharUnicodeInfo.GetUnicodeCategory(c) != UnicodeCategory.NonSpacingMark).ToArray()).ToLower();
        }

        public static CLS_ComprobanteInfo.eEsCancelable GetEnumEsCancelable(string EsCancelable)
        {
            switch (Plain(EsCancelable))
            {
                case "cancelablesinaceptacion": return CLS_ComprobanteInfo.eEsCancelable.CancelableSinAceptacion;
                case "cancelableconaceptacion": return CLS_ComprobanteInfo.eEsCancelable.CancelableConAceptacion;
                case "nocancelable": return CLS_ComprobanteInfo.eEsCancelable.NoCancelable;
                default: return CLS_ComprobanteInfo.eEsCancelable.Nulo;
            }
        }

        public static CLS_ComprobanteInfo.eEstatusCancelacion GetEnumEstatusCancelacion(string EstatusCancelacion)
        {
            switch (Plain(EstatusCancelacion))
            {
                case "enproceso": return CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso;
                case "cancelado": return CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado;
                case "solicitudrechazada": return CLS_ComprobanteInfo.eEstatusCancelacion.SolicitudRechazada;
                case "plazovencido": return CLS_ComprobanteInfo.eEstatusCancelacion.PlazoVencido;
                case "canceladosinaceptacion": return CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoSinAceptacion;
                case "canceladoconaceptacion": return CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoConAceptacion;
                default: return CLS_ComprobanteInfo.eEstatusCancelacion.Nulo;
            }
        }

        /// Every monthly book of issued CFDIs has the cancellation fields.
        public static void VerifySeriesCancelacionEmitidas()
        {
            DataTable books = Db.Table("select des_bloq from dbconf_bloq where des_bloq like @name", null, "@name", CLS_ComprobanteDAO.BookName + "%");
            foreach (DataRow book in books.Rows) CLS_ComprobanteDAO.GetCfdiBookStructure(Db.Text(book, "des_bloq")).Create();
        }
    }
}
