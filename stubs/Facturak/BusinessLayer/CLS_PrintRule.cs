// Stand-in for Facturak's print rules (CLS_PrintRuleBAL / CLS_PrintRuleInfo, book eFact_PrintRules)
// and print templates (CLS_PrintTemplateBAL, book eFact_PrintTemplates).
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_PrintRuleInfo
    {
        public int Id { get; set; }
        public string ReportType { get; set; }
    }

    public class CLS_PrintRuleBAL
    {
        public CLS_BookStructure GetPrintRulesBookStructure(string Owner)
        {
            return Db.Book("eFact_PrintRules", "Reglas de impresión", Owner, "OperationType", "int", "Serie", "varchar(25)", "ReportType", "varchar(20)");
        }
    }

    public class CLS_PrintTemplateBAL
    {
        public CLS_BookStructure GetPrintTemplatesBookStructure(string Owner)
        {
            return Db.Book("eFact_PrintTemplates", "Formatos de impresión", Owner, "Name", "varchar(100)", "OperationType", "int");
        }

        public void AlterTableFieldTemplate()
        {
            GetPrintTemplatesBookStructure("Facturak").AddField("Template", "image").Create();
        }
    }
}
