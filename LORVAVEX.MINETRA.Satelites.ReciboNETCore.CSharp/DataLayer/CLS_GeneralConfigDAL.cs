/*
 * Reads and writes the ReciboNET general configuration stored as header rows of the eRecibosConfig
 * book, mapping columns to CLS_GeneralConfigInfo. ToInt turns null or DBNull into 0 throughout.
 * Save updates the row whose NUM_DOC equals the Id or appends a new one. UpdateParams backfills
 * empty print-order columns in every row.
 */
using System;
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer;

namespace LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer
{
    /// <summary>
    /// Acceso a datos de la configuración general (book eRecibosConfig; NUM_DOC es su Id)
    /// </summary>
    public class CLS_GeneralConfigDAL
    {
        private const string m_BookName = BusinessLayer.CLS_GeneralConfigBAL.m_BookName;

        public CLS_GeneralConfigInfo GetGeneralConfig()
        {
            DataTable oTable = new CLS_BookDataset(m_BookName).HeaderTable;
            // A missing table or an empty one gives null; otherwise only the first header row is
            // read.
            if (oTable == null || oTable.Rows.Count == 0) return null;
            DataRow oRow = oTable.Rows[0];
            return new CLS_GeneralConfigInfo
            {
                Id = ToInt(oRow["NUM_DOC"]),
                Version = (CLS_GeneralConfigInfo.eVersion)ToInt(oRow["Version"]),
                TipoInterfaz = (CLS_GeneralConfigInfo.InterfaceType)ToInt(oRow["TipoInterfaz"]),
                IdGuardataProject = ToInt(oRow["IdGuardataProject"]),
                IsAutomaticSending2Guardata = ToInt(oRow["IsAutomaticSending2Guardata"]) != 0,
                PrintOrderPrincipal = oRow["PrintOrderPrincipal"] as string,
                PrintOrderSecondary = oRow["PrintOrderSecondary"] as string
            };
        }

        public int Save(CLS_GeneralConfigInfo GeneralConfigInfo)
        {
            CLS_BookDataset oBookDataset = new CLS_BookDataset(m_BookName);
            // The Id > 0 test inside the predicate means an Id of 0 never matches, so that case
            // always appends a new row.
            DataRow oRow = oBookDataset.HeaderTable.Rows.Cast<DataRow>().FirstOrDefault(r => GeneralConfigInfo.Id > 0 && ToInt(r["NUM_DOC"]) == GeneralConfigInfo.Id);
            if (oRow == null)
            {
                oRow = oBookDataset.HeaderTable.NewRow();
                oBookDataset.HeaderTable.Rows.Add(oRow);
            }
            oRow["Version"] = (int)GeneralConfigInfo.Version;
            oRow["TipoInterfaz"] = (int)GeneralConfigInfo.TipoInterfaz;
            oRow["IdGuardataProject"] = GeneralConfigInfo.IdGuardataProject;
            oRow["IsAutomaticSending2Guardata"] = GeneralConfigInfo.IsAutomaticSending2Guardata ? 1 : 0;
            // A null string is stored as DBNull.Value.
            oRow["PrintOrderPrincipal"] = (object)GeneralConfigInfo.PrintOrderPrincipal ?? DBNull.Value;
            oRow["PrintOrderSecondary"] = (object)GeneralConfigInfo.PrintOrderSecondary ?? DBNull.Value;
            oBookDataset.Save();
            // NUM_DOC is read only after Save, so a new row reports the value the dataset gave it;
            // a DBNull there gives 0.
            GeneralConfigInfo.Id = ToInt(oRow["NUM_DOC"]);
            return GeneralConfigInfo.Id;
        }

        /// <summary>
        /// El orden de impresión vacío toma los dos primeros de la lista de xRNC120010 (Departamento, NumEmpleado)
        /// </summary>
        public void UpdateParams()
        {
            CLS_BookDataset oBookDataset = new CLS_BookDataset(m_BookName);
            foreach (DataRow oRow in oBookDataset.HeaderTable.Rows)
            {
                if (string.IsNullOrEmpty(oRow["PrintOrderPrincipal"] as string)) oRow["PrintOrderPrincipal"] = "Departamento";
                if (string.IsNullOrEmpty(oRow["PrintOrderSecondary"] as string)) oRow["PrintOrderSecondary"] = "NumEmpleado";
            }
            // One Save writes the whole book after every row has been filled.
            oBookDataset.Save();
        }

        private static int ToInt(object Value)
        {
            // Convert.ToInt32 also accepts a bit column read as bool, with true giving 1.
            return Value == null || Value is DBNull ? 0 : Convert.ToInt32(Value);
        }
    }
}
