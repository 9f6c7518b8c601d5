// Stand-in for the LORVAVEX framework's GLOBAL.CONFIG and GLOBAL.gUsuario (LORVAVEX.EVRERA.GLOBAL and
// LORVAVEX.PROCNASA.GLOBAL): the connection strings and project values, filled from the appSettings of the
// running program's config file (keys named as the properties). PROCNASA's CONFIG forwards to EVRERA's.
using System.Configuration;
using Microsoft.VisualBasic.CompilerServices;

namespace LORVAVEX.EVRERA.GLOBAL
{
    public class CONFIG
    {
        public static string SystemConnectionString { get; set; } = ConfigurationManager.AppSettings["SystemConnectionString"];
        public static string EstuderConnectionString { get; set; } = ConfigurationManager.AppSettings["EstuderConnectionString"];
        public static string PassConnectionString { get; set; } = ConfigurationManager.AppSettings["PassConnectionString"];
        public static string CONN_STRING_SIST { get; set; } = ConfigurationManager.AppSettings["CONN_STRING_SIST"];
        public static string CONN_STRING_PASS { get; set; } = ConfigurationManager.AppSettings["CONN_STRING_PASS"];
        public static string CONN_STRING_BOOK { get; set; } = ConfigurationManager.AppSettings["CONN_STRING_BOOK"];
        public static string ProjectCode { get; set; } = ConfigurationManager.AppSettings["ProjectCode"];
        public static string ProjectName { get; set; } = ConfigurationManager.AppSettings["ProjectName"];
        public static string LicenseSerial { get; set; } = ConfigurationManager.AppSettings["LicenseSerial"];
        public static string LicenseObjectId { get; set; } = ConfigurationManager.AppSettings["LicenseObjectId"];
    }

    public class CLS_Usuario
    {
        public string Login { get; set; }
    }

    [StandardModule]
    public static class MOD_Global
    {
        public static CLS_Usuario gUsuario { get; set; } = new CLS_Usuario();
    }
}

namespace LORVAVEX.PROCNASA.GLOBAL
{
    [StandardModule]
    public static class CONFIG
    {
        public static string SystemConnectionString { get => EVRERA.GLOBAL.CONFIG.SystemConnectionString; set => EVRERA.GLOBAL.CONFIG.SystemConnectionString = value; }
        public static string ProjectCode { get => EVRERA.GLOBAL.CONFIG.ProjectCode; set => EVRERA.GLOBAL.CONFIG.ProjectCode = value; }
    }
}
