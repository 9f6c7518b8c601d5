// Stand-in for the Crystal Reports runtime's CrystalDecisions.Shared types (export options,
// formats, destinations, request context). Plain stand-in: see ReportDocument.
namespace CrystalDecisions.Shared
{
    public enum ExportFormatType { NoFormat, CrystalReport, RichText, WordForWindows, Excel, PortableDocFormat }

    public enum ExportDestinationType { NoDestination, DiskFile, ExchangeFolder, MicrosoftMail }

    public interface IExportFormatOptions { }

    public class PdfRtfWordFormatOptions : IExportFormatOptions
    {
        public int FirstPageNumber { get; set; }
        public int LastPageNumber { get; set; }
        public bool UsePageRange { get; set; }
    }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    public class ExportOptions
    {
        public ExportDestinationType ExportDestinationType { get; set; }
        public ExportFormatType ExportFormatType { get; set; }
        public IExportFormatOptions ExportFormatOptions { get; set; }
        public object DestinationOptions { get; set; }
    }

    public class RequestContext { }
}
