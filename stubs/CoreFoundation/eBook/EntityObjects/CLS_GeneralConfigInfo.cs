// Stand-in for the suite framework's e-invoicing configuration entity
// (LORVAVEX.MINETRA.CoreFoundation eBook, Facturak): read by Facturak's
// CLS_GeneralConfigBAL.LoadGeneralConfiguracion.
namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Facturak
{
    public class CLS_GeneralConfigInfo
    {
        /// CFDI version; the callers name version 4.0 both vers4_0 and v4_0.
        public enum eCFDVersion
        {
            vers3_0 = 30,
            vers3_2 = 32,
            vers3_3 = 33,
            vers4_0 = 40,
            v4_0 = vers4_0,
            v4_0_1 = 401
        }

        public int Id { get; set; }
        public eCFDVersion CFDVersion { get; set; }
        public int IdGuardataProject { get; set; }
        public int IdSINFProject { get; set; }
        public string RegimenFiscal { get; set; }
        public bool IsAutomaticSending2Guardata { get; set; }
        public bool SavePDFInDB { get; set; }
    }
}
