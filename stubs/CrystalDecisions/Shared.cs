// Stand-in for the Crystal Reports runtime's CrystalDecisions.Shared types (export options,
// formats, destinations, request context). Plain stand-in: see ReportDocument.
namespace CrystalDecisions.Shared
{
    public enum ExportFormatType { NoFormat, WordForWindows, PortableDocFormat }

    public enum ExportDestinationType { NoDestination, DiskFile }

    public interface IExportFormatOptions { }

    public class PdfRtfWordFormatOptions : IExportFormatOptions
    {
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
