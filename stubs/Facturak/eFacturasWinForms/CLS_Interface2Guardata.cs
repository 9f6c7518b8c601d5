// Stand-in for Facturak's eFacturasWinForms.CLS_Interface2Guardata: sends CFDIs (UUIDs separated by
// ';'), or their cancellation, to the Guardata database given by the connection string.
using DevExpress.XtraSplashScreen;

namespace LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
{
    public class CLS_Interface2Guardata : Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
    {
        public void StartImportation(string UUID, string ConnectionString, SplashScreenManager SplashScreenManager, string Origen, ref int Counter)
        {
            foreach (string uuid in UUID.Split(';'))
            {
                if (SplashScreenManager != null) SplashScreenManager.SetWaitFormDescription(string.Format("Enviando {0}", uuid));
                Import(uuid.Trim(), ConnectionString, Origen, false);
                Counter++;
            }
        }

        public void StartCancelacion(string UUID, string ConnectionString, SplashScreenManager SplashScreenManager, string Origen, ref int Counter)
        {
            foreach (string uuid in UUID.Split(';'))
            {
                if (SplashScreenManager != null) SplashScreenManager.SetWaitFormDescription(string.Format("Cancelando {0}", uuid));
                Import(uuid.Trim(), ConnectionString, Origen, true);
                Counter++;
            }
        }
    }
}
