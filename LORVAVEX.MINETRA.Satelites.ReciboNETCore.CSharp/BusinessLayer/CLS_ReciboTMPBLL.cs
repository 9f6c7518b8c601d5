/*
 * Business rules for the temporary receipt, which pass each call on to a CLS_ReciboTMPDAL object
 * created in the constructor. ConnectionString reads and writes straight through to that object,
 * and GetRecibo and DeleteFile return or run the data layer's result unchanged.
 */
using System.Data;
using LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
{
    /// <summary>
    /// Reglas de negocio para Recibos TMP
    /// </summary>
    public class CLS_ReciboTMPBLL
    {
        #region Declaraciones
        public const string m_BookName = "eRecibos";
        public const string m_BookDescription = "";
        public const string m_Version = "4.4.7.10";
        private DataLayer.CLS_ReciboTMPDAL m_ReciboTMPDAL;
        #endregion

        #region Propiedades
        /// <summary>
        /// The property has no storage of its own, so a value set here lives only in the data-layer
        /// object.
        /// </summary>
        public string ConnectionString
        {
            get { return m_ReciboTMPDAL.ConnectionString; }
            set { m_ReciboTMPDAL.ConnectionString = value; }
        }
        #endregion

        #region Constructores
        public CLS_ReciboTMPBLL()
        {
            m_ReciboTMPDAL = new DataLayer.CLS_ReciboTMPDAL();
        }
        #endregion

        /// <summary>
        /// Obtiene el recibo temporal
        /// </summary>
        /// <returns>Table</returns>
        public DataTable GetRecibo()
        {
            return m_ReciboTMPDAL.GetRecibo();
        }

        public void DeleteFile()
        {
            m_ReciboTMPDAL.DeleteFile();
        }
    }
}
