// Stand-in for the suite's report runner (LORVAVEX.MINETRA.WinForms.eBook): LoadRPT opens a
// Crystal report file with its parameters; PerformReport renders a catalogued report with its
// parameters (in the order of the report's questions) and shows it: a Crystal report as the PDF
// written to eFactTMP\RPT under the current directory, a SQL report as the grid of its rows.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;
using LORVAVEX.MINETRA.CoreFoundation;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;

namespace LORVAVEX.MINETRA.WinForms.eBook
{
    public class CLS_Report
    {
        public static ReportDocument LoadRPT(string ReportPath, Hashtable Parameters, string ConnectionString)
        {
            var report = new ReportDocument();
            report.Load(ReportPath);
            var connection = new DbConnectionStringBuilder { ConnectionString = ConnectionString ?? "" };
            report.SetDatabaseLogon(Value(connection, "Username"), Value(connection, "Password"), Value(connection, "Host"), Value(connection, "Database"));
            if (Parameters != null)
                foreach (DictionaryEntry parameter in Parameters)
                    report.SetParameterValue(Convert.ToString(parameter.Key), parameter.Value);
            return report;
        }

        private static string Value(DbConnectionStringBuilder connection, string key)
        {
            object value;
            return connection.TryGetValue(key, out value) ? Convert.ToString(value) : "";
        }

        public void PerformReport(int ReportId, ArrayList Parameters, int Destination)
        {
            var bal = new CLS_ReportBAL();
            CLS_ReportInfo info = bal.GetReport(ReportId);
            if (info == null) throw new Exception(string.Format("No se ha encontrado el reporte [{0}].", ReportId));
            List<CLS_ReportQuestionInfo> questions = bal.GetReportQuestions(ReportId);
            var values = new List<object>();
            for (int i = 0; i < questions.Count; i++)
                values.AddRange(new[] { questions[i].FilterName.Trim(), Parameters != null && i < Parameters.Count ? Parameters[i] : questions[i].DefaultValue });
            using (var form = new Form { Text = info.Description ?? info.Name, Size = new Size(800, 500), StartPosition = FormStartPosition.CenterScreen })
            {
                if (info.ReportType == CLS_ReportInfo.eReportType.Rpt)
                {
                    string folder = Path.Combine(Environment.CurrentDirectory, "eFactTMP", "RPT");
                    var table = new Hashtable();
                    for (int i = 0; i < values.Count; i += 2) table[values[i]] = values[i + 1];
                    string pdf = Path.Combine(folder, info.Name + ".pdf");
                    using (ReportDocument report = LoadRPT(bal.GetRPTFilePath(folder, ReportId), table, Data.ConnectionString))
                    {
                        report.ExportToDisk(ExportFormatType.PortableDocFormat, pdf);
                        report.Close();
                    }
                    form.Controls.Add(new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, Text = string.Format("{0}{1}{2}", info.Name, Environment.NewLine, pdf) });
                }
                else
                    form.Controls.Add(new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, DataSource = Data.Table(info.SQLStatement, values.ToArray()) });
                form.ShowDialog();
            }
        }
    }
}
