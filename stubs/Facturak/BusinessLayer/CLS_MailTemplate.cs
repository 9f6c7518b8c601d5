// Stand-in for Facturak's mail templates (CLS_MailTemplateBAL / CLS_MailTemplateInfo): one template
// per operation type (book eFact_MailTemplates).
using System.Collections.Generic;
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_MailTemplateInfo
    {
        public int Id { get; set; }
        public int OperationType { get; set; }
        public string DisplayName { get; set; }
        public string Subject { get; set; }
        public string Body { get; set; }
    }

    public class CLS_MailTemplateBAL
    {
        public CLS_BookStructure GetEmailBookStructure(string Owner)
        {
            return Db.Book("eFact_MailTemplates", "Plantillas de correo", Owner, "OperationType", "int", "DisplayName", "varchar(100)", "Subject", "varchar(300)", "Body", "text");
        }

        /// Every operation type (book eFact_OperType) gets a template when it has none.
        public static void VerifyDefaultTemplatesCfg()
        {
            var operationTypes = new CLS_BookDataset("eFact_OperType");
            var templates = new CLS_BookDataset("eFact_MailTemplates");
            foreach (DataRow operationType in operationTypes.HeaderTable.Rows)
            {
                int id = Db.Int(operationType, "num_doc");
                if (templates.HeaderTable.Rows.Cast<DataRow>().Any(t => Db.Int(t, "OperationType") == id)) continue;
                DataRow row = templates.HeaderTable.NewRow();
                row["OperationType"] = id;
                row["DisplayName"] = "Facturak";
                row["Subject"] = Db.Text(operationType, "TypeDescription");
                row["Body"] = "Se adjunta su comprobante fiscal digital (PDF y XML).";
                templates.HeaderTable.Rows.Add(row);
            }
            templates.Save();
        }

        public List<CLS_MailTemplateInfo> GetMailTemplates()
        {
            var templates = new CLS_BookDataset("eFact_MailTemplates");
            if (templates.HeaderTable == null) return new List<CLS_MailTemplateInfo>();
            return templates.HeaderTable.Rows.Cast<DataRow>().Select(r => new CLS_MailTemplateInfo
            {
                Id = Db.Int(r, "num_doc"), OperationType = Db.Int(r, "OperationType"), DisplayName = Db.Text(r, "DisplayName"), Subject = Db.Text(r, "Subject"), Body = Db.Text(r, "Body")
            }).ToList();
        }

        public int Save(CLS_MailTemplateInfo MailTemplateInfo)
        {
            return Db.NonQuery("update efact_mailtemplates set operationtype = @type, displayname = @name, subject = @subject, body = @body where num_doc = @id", null,
                "@type", MailTemplateInfo.OperationType, "@name", MailTemplateInfo.DisplayName, "@subject", MailTemplateInfo.Subject, "@body", MailTemplateInfo.Body, "@id", MailTemplateInfo.Id);
        }
    }
}
