using System.Data;
using System.IO;

namespace LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer
{
    /// <summary>
    /// Acceso al recibo temporal (facturaPDF.xml de la carpeta eFactTMP que crea la instalación)
    /// </summary>
    public class CLS_ReciboTMPDAL
    {
        private const string m_FileName = @"C:\RenviNo\LORVAVEX\Minetra\eFactTMP\facturaPDF.xml";

        public string ConnectionString { get; set; } = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;

        /// <summary>
        /// Lee el recibo temporal; null cuando el archivo no existe
        /// </summary>
        public DataTable GetRecibo()
        {
            if (!File.Exists(m_FileName)) return null;
            DataSet oDataSet = new DataSet();
            oDataSet.ReadXml(m_FileName);
            return oDataSet.Tables.Count > 0 ? oDataSet.Tables[0] : null;
        }

        public void DeleteFile()
        {
            if (File.Exists(m_FileName)) File.Delete(m_FileName);
        }
    }
}
