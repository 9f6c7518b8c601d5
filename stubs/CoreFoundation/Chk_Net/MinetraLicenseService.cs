// Stand-in for the suite's licence web service proxy (SOAP MinetraLicenseService). The service
// can't be had here: every call refuses.
using System;

namespace LORVAVEX.MINETRA.CoreFoundation.MinetraLicenseService
{
    public class AuthSoapHd
    {
        public string UserName { get; set; }
        public string Password { get; set; }
    }

    public class CLS_ProjectInfo
    {
        public int Id { get; set; }
        public string SerialKey { get; set; }
        public string LicenseObjectId { get; set; }
        public string EbookServer { get; set; }
        public string EbookUser { get; set; }
        public string EbookPassword { get; set; }
        public string EbookDatabase { get; set; }
    }

    public class Service : IDisposable
    {
        /// <summary>
        /// Unread here; a wsdl.exe proxy sends it as the SOAP header of calls declaring it.
        /// </summary>
        public AuthSoapHd AuthSoapHdValue { get; set; }

        public CLS_ProjectInfo GetProject(int ProjectId)
        {
            throw new InvalidOperationException(Chk_Net.BusinessLayer.CLS_LicenseServiceProxy.NotAvailable);
        }

        public void Dispose()
        {
        }
    }
}
