using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer;

namespace LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
{
    /// <summary>
    /// Reglas de negocio de la configuración general de ReciboNET
    /// </summary>
    public class CLS_GeneralConfigBAL
    {
        #region Declaraciones
        public const string m_BookName = "eRecibosConfig";
        public const string m_BookDescription = "Configuración general de ReciboNET";
        private DataLayer.CLS_GeneralConfigDAL m_GeneralConfigDAL;
        #endregion

        #region Constructores
        public CLS_GeneralConfigBAL()
        {
            m_GeneralConfigDAL = new DataLayer.CLS_GeneralConfigDAL();
        }
        #endregion

        /// <summary>
        /// Regresa la configuración guardada, o null cuando no hay ninguna
        /// </summary>
        public CLS_GeneralConfigInfo GetGeneralConfig()
        {
            return m_GeneralConfigDAL.GetGeneralConfig();
        }

        /// <summary>
        /// Guarda la configuración: actualiza la de su Id, o la agrega cuando el Id es 0 y le asigna el nuevo
        /// </summary>
        public int Save(CLS_GeneralConfigInfo GeneralConfigInfo)
        {
            return m_GeneralConfigDAL.Save(GeneralConfigInfo);
        }

        /// <summary>
        /// Completa con sus valores por omisión los parámetros que una configuración guardada dejó vacíos
        /// </summary>
        public void UpdateParams()
        {
            m_GeneralConfigDAL.UpdateParams();
        }

        public CLS_BookStructure GetBookStructure(string AssemblyName)
        {
            CLS_BookStructure oBookStructure = new CLS_BookStructure(m_BookName, m_BookDescription, AssemblyName) { TableName = m_BookName };
            oBookStructure.AddField("Version", "int").AddField("TipoInterfaz", "int").AddField("IdGuardataProject", "int").AddField("IsAutomaticSending2Guardata", "bit");
            oBookStructure.AddField("PrintOrderPrincipal", "varchar(50)").AddField("PrintOrderSecondary", "varchar(50)");
            return oBookStructure;
        }
    }
}
