// Stand-in for the suite framework's report entities (LORVAVEX.MINETRA.CoreFoundation eBook):
// a report (table ereports) and its questions (table ereportquestions, in parameter order).
using System.Collections.Generic;

namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
{
    public class CLS_ReportInfo
    {
        public enum eReportType
        {
            Sql = 0,
            eFactReporteTSQL = 1,
            Rpt = 2
        }

        public int Id { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public eReportType ReportType { get; set; }
        public string SQLStatement { get; set; }
        /// The Crystal report file of an Rpt report.
        public byte[] ReportFile { get; set; }
        /// Whether the module's table check (CHK) may write this report; a new report may.
        public bool ActualizarPorChk { get; set; } = true;
    }

    public class CLS_ReportQuestionInfo
    {
        public string FilterName { get; set; }
        public string FilterPrompt { get; set; }
        public string FieldType { get; set; }
        public string CompareOperator { get; set; }
        public string DefaultValue { get; set; }
        public bool Obligatorio { get; set; }
    }
}
