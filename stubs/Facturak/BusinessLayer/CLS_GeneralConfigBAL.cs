// Stand-in for Facturak's BusinessLayer.CLS_GeneralConfigBAL: the e-invoicing configuration
// (book eFact_GeneralConfig), loaded into MOD_General.gGeneralConfig.
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Facturak;

namespace LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
{
    public class CLS_GeneralConfigBAL
    {
        public string ConnectionString { get; set; } = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;

        public CLS_BookStructure GetBookStructure(string Owner)
        {
            return Db.Book("eFact_GeneralConfig", "Configuración general de facturación", Owner, "CFDVersion", "int", "SavePDFInDB", "bit",
                "IdGuardataProject", "int", "IdSINFProject", "int", "IsAutomaticSending2Guardata", "bit", "RegimenFiscal", "varchar(10)");
        }

        /// The saved configuration (the first row), or CFD 4.0 with nothing else set when none is saved.
        public CLS_GeneralConfigInfo LoadGeneralConfiguracion()
        {
            DataTable table = Db.Table("select * from efact_generalconfig order by cve_enc", ConnectionString);
            var info = new CLS_GeneralConfigInfo { CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.vers4_0, RegimenFiscal = "" };
            if (table.Rows.Count > 0)
            {
                DataRow row = table.Rows[0];
                info.Id = Db.Int(row, "num_doc");
                if (Db.Int(row, "CFDVersion") > 0) info.CFDVersion = (CLS_GeneralConfigInfo.eCFDVersion)Db.Int(row, "CFDVersion");
                info.SavePDFInDB = Db.Int(row, "SavePDFInDB") != 0;
                info.IdGuardataProject = Db.Int(row, "IdGuardataProject");
                info.IdSINFProject = Db.Int(row, "IdSINFProject");
                info.IsAutomaticSending2Guardata = Db.Int(row, "IsAutomaticSending2Guardata") != 0;
                info.RegimenFiscal = Db.Text(row, "RegimenFiscal");
            }
            MOD_General.gGeneralConfig = info;
            return info;
        }
    }
}
