// Stand-in for Facturak's global module MOD_General: the loaded e-invoicing configuration and
// the module's folders, shared by the screens and the receipt generation.
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Facturak;

namespace LORVAVEX.MINETRA.Satelites.Facturak
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class MOD_General
    {
        public static CLS_GeneralConfigInfo gGeneralConfig = new CLS_GeneralConfigInfo();
        /// The folders as the module's screens set them (CLS_Invoices, xFEC750010): the working folder and its eFactTMP.
        public static CLS_SystemConfigInfo gSystemConfig = new CLS_SystemConfigInfo
        {
            ModuleName = "eFact", ApplicationDirectory = System.Environment.CurrentDirectory + "\\", TempDirectory = System.Environment.CurrentDirectory + "\\eFactTMP\\"
        };
    }

    public class CLS_SystemConfigInfo
    {
        public string ModuleName { get; set; }
        public string ApplicationDirectory { get; set; }
        public string TempDirectory { get; set; }
    }
}
