// Stand-in for the Crystal Reports engine (CrystalDecisions.CrystalReports.Engine): a plain
// renderer. Load remembers the report file, SetParameterValue collects the values, and Export /
// ExportToDisk write a small valid PDF naming the report and listing its parameter values.
// PrintToPrinter is routed like an export: the PDF goes to the folder "Printer" under the
// current directory, named after the printer and the report.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Text;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class PrintOptions
    {
        public string PrinterName { get; set; }
    }

    public class ReportDocument : Component
    {
        private readonly List<KeyValuePair<string, object>> m_Parameters = new List<KeyValuePair<string, object>>();
        private string m_FileName;

        public ExportOptions ExportOptions { get; } = new ExportOptions();
        public PrintOptions PrintOptions { get; } = new PrintOptions();

        public virtual void Load(string filename)
        {
            if (!File.Exists(filename)) throw new FileNotFoundException("No se encontró el reporte.", filename);
            m_FileName = filename;
        }

        public void SetParameterValue(string name, object val)
        {
            m_Parameters.RemoveAll(p => p.Key == name);
            m_Parameters.Add(new KeyValuePair<string, object>(name, val));
        }

        /// <summary>
        /// Logon details are ignored in this stub, unlike Crystal Reports, which applies them to
        /// the report's database connections.
        /// </summary>
        public void SetDatabaseLogon(string user, string password, string server, string database)
        {
        }

        public void Export()
        {
            var options = ExportOptions.DestinationOptions as DiskFileDestinationOptions;
            if (ExportOptions.ExportDestinationType != ExportDestinationType.DiskFile || options == null || string.IsNullOrEmpty(options.DiskFileName))
                throw new InvalidOperationException("Export: falta el archivo de destino.");
            ExportToDisk(ExportOptions.ExportFormatType, options.DiskFileName);
        }

        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            // Any format other than PDF throws here, whereas Crystal Reports also exports to other
            // formats such as Word.
            if (formatType != ExportFormatType.PortableDocFormat)
                throw new NotSupportedException("Export: solo se escribe PDF.");
            WritePdf(fileName, new List<string>());
        }

        /// <summary>
        /// The collated flag and the page range are ignored here, and nCopies only appears as a
        /// line of text, whereas Crystal Reports uses them when it prints.
        /// </summary>
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            string folder = Path.Combine(Environment.CurrentDirectory, "Printer");
            Directory.CreateDirectory(folder);
            string printer = PrintOptions.PrinterName ?? "";
            foreach (char c in Path.GetInvalidFileNameChars()) printer = printer.Replace(c, '_');
            string file = Path.Combine(folder, string.Format("{0}_{1}_{2:yyyyMMddHHmmssfff}.pdf", printer, ReportName, DateTime.Now));
            WritePdf(file, new List<string> { "Impresora: " + PrintOptions.PrinterName, "Copias: " + nCopies });
        }

        public void Close()
        {
            m_FileName = null;
            m_Parameters.Clear();
        }

        private string ReportName
        {
            get { return m_FileName != null ? Path.GetFileNameWithoutExtension(m_FileName) : GetType().Name; }
        }

        private void WritePdf(string fileName, List<string> lines)
        {
            lines.Insert(0, "Reporte: " + ReportName);
            foreach (var p in m_Parameters)
                lines.Add(string.Format("{0} = {1}", p.Key, Convert.ToString(p.Value)));

            var content = new StringBuilder("BT /F1 11 Tf 50 800 Td 14 TL\n");
            foreach (string line in lines)
                content.Append("(").Append(line.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") '\n");
            content.Append("ET");
            Encoding latin = Encoding.GetEncoding("ISO-8859-1");
            string stream = content.ToString();
            string[] objects =
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 842] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
                "<< /Length " + latin.GetByteCount(stream) + " >>\nstream\n" + stream + "\nendstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"
            };
            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            foreach (string obj in objects)
            {
                offsets.Add(latin.GetByteCount(pdf.ToString()));
                pdf.Append(offsets.Count).Append(" 0 obj\n").Append(obj).Append("\nendobj\n");
            }
            int xref = latin.GetByteCount(pdf.ToString());
            pdf.Append("xref\n0 ").Append(objects.Length + 1).Append("\n0000000000 65535 f \n");
            foreach (int offset in offsets) pdf.Append(offset.ToString("0000000000")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objects.Length + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            string folder = Path.GetDirectoryName(Path.GetFullPath(fileName));
            Directory.CreateDirectory(folder);
            File.WriteAllBytes(fileName, latin.GetBytes(pdf.ToString()));
        }
    }

    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; }
        public virtual bool NewGenerator { get; set; }
        public virtual string FullResourceName { get; set; }
    }
}
