// Stand-in for the suite's licensing (Chk_Net) project entity (LORVAVEX.MINETRA.CoreFoundation).
// The namespace keeps the casing the C# caller writes (CHK_NET.EntityObjects); VB reaches it
// as Chk_Net.EntityObjects too.
namespace LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
{
    public class CLS_ProjectInfo
    {
        public int Id { get; set; }
        public int IdSerial { get; set; }
        public string ConfigurationName { get; set; }
        public string LicenseSerial { get; set; }
        public string LicenseObjectId { get; set; }
        public string EbookServer { get; set; }
        public string EbookUser { get; set; }
        public string EbookPassword { get; set; }
        public string EbookDatabase { get; set; }
        public string EstuderServer { get; set; }
        public string EstuderUser { get; set; }
        public string EstuderPassword { get; set; }
        public string EstuderDatabase { get; set; }
        public string PasswordServer { get; set; }
        public string PasswordUser { get; set; }
        public string PasswordPassword { get; set; }
        public string PasswordDatabase { get; set; }
    }

    /// A module (satellite) of the suite registered by its install (table esatelites).
    public class CLS_SatelliteInfo
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public string Url { get; set; }
    }
}
