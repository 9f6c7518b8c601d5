// Stand-in for the suite framework's reports catalogue (LORVAVEX.MINETRA.CoreFoundation eBook):
// reports are rows of ereports, their questions rows of ereportquestions.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;

namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
{
    public class CLS_ReportBAL
    {
        /// The named report, Nothing when there is none.
        public CLS_ReportInfo GetReport(string ReportName)
        {
            return ToInfo(Data.Table("select * from ereports where name = @name", "@name", ReportName));
        }

        public CLS_ReportInfo GetReport(int ReportId)
        {
            return ToInfo(Data.Table("select * from ereports where id = @id", "@id", ReportId));
        }

        public List<CLS_ReportQuestionInfo> GetReportQuestions(int ReportId)
        {
            return Data.Table("select * from ereportquestions where reportid = @reportid order by orden", "@reportid", ReportId).Rows.Cast<DataRow>()
                .Select(r => new CLS_ReportQuestionInfo
                {
                    FilterName = r["filtername"] as string,
                    FilterPrompt = r["filterprompt"] as string,
                    FieldType = r["fieldtype"] as string,
                    CompareOperator = r["compareoperator"] as string,
                    DefaultValue = r["defaultvalue"] as string,
                    Obligatorio = Data.ToInt(r["obligatorio"]) != 0
                }).ToList();
        }

        /// Inserts or updates the report and, when Questions is given, replaces its questions.
        /// Returns the report id.
        public int Save(CLS_ReportInfo ReportInfo, List<CLS_ReportQuestionInfo> Questions)
        {
            object[] values =
            {
                "@name", ReportInfo.Name, "@description", ReportInfo.Description, "@reporttype", (int)ReportInfo.ReportType,
                "@sqlstatement", ReportInfo.SQLStatement, "@reportfile", ReportInfo.ReportFile, "@actualizarporchk", ReportInfo.ActualizarPorChk ? 1 : 0, "@id", ReportInfo.Id
            };
            if (ReportInfo.Id > 0)
                Data.NonQuery("update ereports set name = @name, description = @description, reporttype = @reporttype, sqlstatement = @sqlstatement, reportfile = @reportfile, actualizarporchk = @actualizarporchk where id = @id", values);
            else
            {
                Data.NonQuery("insert into ereports (name, description, reporttype, sqlstatement, reportfile, actualizarporchk) values (@name, @description, @reporttype, @sqlstatement, @reportfile, @actualizarporchk)", values);
                ReportInfo.Id = Data.ToInt(Data.Scalar("select max(id) from ereports where name = @name", "@name", ReportInfo.Name));
            }
            if (Questions != null)
            {
                Data.NonQuery("delete from ereportquestions where reportid = @reportid", "@reportid", ReportInfo.Id);
                for (int i = 0; i < Questions.Count; i++)
                    Data.NonQuery("insert into ereportquestions (reportid, orden, filtername, filterprompt, fieldtype, compareoperator, defaultvalue, obligatorio) values (@reportid, @orden, @filtername, @filterprompt, @fieldtype, @compareoperator, @defaultvalue, @obligatorio)",
                        "@reportid", ReportInfo.Id, "@orden", i, "@filtername", Questions[i].FilterName, "@filterprompt", Questions[i].FilterPrompt, "@fieldtype", Questions[i].FieldType,
                        "@compareoperator", Questions[i].CompareOperator, "@defaultvalue", Questions[i].DefaultValue, "@obligatorio", Questions[i].Obligatorio ? 1 : 0);
            }
            return ReportInfo.Id;
        }

        /// Writes the report's Crystal file into Folder (named after the report) and returns its path.
        public string GetRPTFilePath(string Folder, int ReportId)
        {
            CLS_ReportInfo info = GetReport(ReportId);
            if (info == null || info.ReportFile == null) throw new Exception(string.Format("El reporte [{0}] no tiene archivo rpt.", ReportId));
            Directory.CreateDirectory(Folder);
            string path = Path.Combine(Folder, info.Name + ".rpt");
            File.WriteAllBytes(path, info.ReportFile);
            return path;
        }

        private static CLS_ReportInfo ToInfo(DataTable table)
        {
            if (table.Rows.Count == 0) return null;
            DataRow r = table.Rows[0];
            return new CLS_ReportInfo
            {
                Id = Data.ToInt(r["id"]),
                Name = r["name"] as string,
                Description = r["description"] as string,
                ReportType = (CLS_ReportInfo.eReportType)Data.ToInt(r["reporttype"]),
                SQLStatement = r["sqlstatement"] as string,
                ReportFile = r["reportfile"] as byte[],
                ActualizarPorChk = Data.ToInt(r["actualizarporchk"]) != 0
            };
        }
    }
}
