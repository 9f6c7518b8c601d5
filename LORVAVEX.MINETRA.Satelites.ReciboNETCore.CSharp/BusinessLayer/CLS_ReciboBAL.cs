/*
 * Business rules for payroll receipts, built on the class's m_ReciboDAL, m_ComprobanteDAO and
 * ConnectionString. The code checks payroll keys, reports progress to a splash screen, and sums
 * the totals of a Nomina 1.2 complement. It then builds a CFDI 4.0 Comprobante from those totals,
 * so CalcularTotales must run on each NominaEntity before Convert2ComprobanteNomina12V40. It marks
 * receipts as cancelled and syncs their status with a Guardata database, whose connection string
 * comes from the general configuration, the local project list or the license service. Some
 * methods drop their exceptions and others wrap and rethrow them, so callers must check which one
 * they call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer;
using LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer;
using LORVAVEX.PROCNASA.DataAccess;
using LORVAVEX.MINETRA.Satelites.Facturak;
using CFDLib.Entities.Cfd40;


namespace LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
{
    public partial class CLS_ReciboBAL
    {
        /// <summary>
        /// Returns true only when the data layer reports that the key is not yet stored, so a
        /// duplicate key gives false.
        /// </summary>
        public bool IsValid2Continue(string ClaveNomina)
        {
            return !m_ReciboDAL.ClaveNominaExists(ClaveNomina);
        }

        /// <summary>
        /// Muestra en la pantalla de espera el avance de la generación de recibos
        /// </summary>
        /// <param name="SplashScreen"></param>
        /// <param name="RFCs"></param>
        /// <param name="RecibosGenerados"></param>
        /// <param name="ErrorInvoices"></param>
        public void SetTiempoRestante(ref DevExpress.XtraSplashScreen.SplashScreenManager SplashScreen, string[] RFCs, string RecibosGenerados, int ErrorInvoices)
        {
            int iInvoicesGenerated = Convert.ToInt32(Math.Round(Conversions.ToDouble(RecibosGenerados) + 1));
            // The failure count is added on a second caption line only when it is above zero.
            if (ErrorInvoices > 0)
                SplashScreen.SetWaitFormCaption(string.Format("Generando recibo {0} de {1}{2}Sin generar :{3}", iInvoicesGenerated, RFCs.Length, "\r\n", ErrorInvoices));
            else
                SplashScreen.SetWaitFormCaption(string.Format("Generando recibo {0} de {1}", iInvoicesGenerated, RFCs.Length));
        }
        //==================================================================
        // Método que envía el recibo a Guardata
        //==================================================================

        public void SendRecibo2Guardata(string UUID)
        {
            // Every failure, whether from the config, the license service or the import, is caught
            // and dropped, so the caller gets no sign of whether the receipt was sent.
            try
            {
                CLS_GeneralConfigBAL oGeneralConfigBAL = new CLS_GeneralConfigBAL();
                CLS_GeneralConfigInfo oGeneralConfigInfo = oGeneralConfigBAL.GetGeneralConfig();
                if (oGeneralConfigInfo != null)
                {
                    // Sends only when a Guardata project id is set and automatic sending is on;
                    // otherwise the method does nothing.
                    if (oGeneralConfigInfo.IdGuardataProject > 0 && oGeneralConfigInfo.IsAutomaticSending2Guardata)
                    {
                        CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy oLicenseServiceProxy = new CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy();
                        // The license service is activated before the project is requested from
                        // it.
                        oLicenseServiceProxy.LicenseServiceActive();
                        CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo oProjectInfo = oLicenseServiceProxy.GetProject(oGeneralConfigInfo.IdGuardataProject);
                        // The SQL connection string is built from the project's Ebook server,
                        // user, password and database.
                        string sConnectionString = SqlHelper.BuildSQLConnectionString(oProjectInfo.EbookServer, oProjectInfo.EbookUser, oProjectInfo.EbookPassword, oProjectInfo.EbookDatabase);
                        new Facturak.Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore().StartImportation(UUID, sConnectionString, "Clientes");
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        #region Nómina
        /// <summary>
        /// Realiza la suma de los Totales de Percepciones y Deducciones
        /// </summary>
        /// <param name="Nomina"></param>
        public void CalcularTotales(CFDLib.Entities.Complementos.Nomina12.NominaEntity Nomina)
        {
            // Perceptions are summed only when the list exists and has items, so a missing list
            // leaves every perception total as it was.
            if (Nomina.Percepciones != null && Nomina.Percepciones.Percepciones != null && Nomina.Percepciones.Percepciones.Count > 0)
            {
                foreach (CFDLib.Entities.Complementos.Nomina12.PercepcionEntity Percepcion in Nomina.Percepciones.Percepciones)
                {
                    string sTipoPercepcion = Percepcion.TipoPercepcion;
                    // Each perception adds gravado plus exento to exactly one bucket: codes 022,
                    // 023 and 025 go to separation, 039 and 044 go to retirement, and every other
                    // code goes to TotalSueldos.
                    switch (sTipoPercepcion)
                    {
                        case "022":
                        case "023":
                        case "025":
                            {
                                Nomina.Percepciones.TotalSeparacionIndemnizacion += Percepcion.ImporteGravado + Percepcion.ImporteExento;
                                break;
                            }
                        case "039":
                        case "044":
                            {
                                Nomina.Percepciones.TotalJubilacionPensionRetiro += Percepcion.ImporteGravado + Percepcion.ImporteExento;
                                break;
                            }
                        default:
                            {
                                Nomina.Percepciones.TotalSueldos += Percepcion.ImporteGravado + Percepcion.ImporteExento;
                                break;
                            }
                    }

                    // The gravado and exento totals count every perception, whatever bucket it
                    // went to.
                    Nomina.Percepciones.TotalGravado += Percepcion.ImporteGravado;
                    Nomina.Percepciones.TotalExento += Percepcion.ImporteExento;
                }

                // All totals here are added to rather than assigned, so the method expects them to
                // start at zero, and a second call on the same object doubles them. For example,
                // code 001 with 1000 gravado and 200 exento plus code 022 with 500 exento gives
                // TotalSueldos 1200, separation 500 and TotalPercepciones 1700.
                Nomina.TotalPercepciones += Nomina.Percepciones.TotalJubilacionPensionRetiro + Nomina.Percepciones.TotalSeparacionIndemnizacion + Nomina.Percepciones.TotalSueldos;
            }
            if (Nomina.Deducciones != null && Nomina.Deducciones.Deducciones != null && Nomina.Deducciones.Deducciones.Count > 0)
            {
                foreach (CFDLib.Entities.Complementos.Nomina12.DeduccionEntity Deduccion in Nomina.Deducciones.Deducciones)
                {
                    // Deductions with code 002 count as taxes withheld, and every other code
                    // counts as other deductions.
                    if (Deduccion.TipoDeduccion == "002")
                    {
                        Nomina.Deducciones.TotalImpuestosRetenidos += Deduccion.Importe;
                    }
                    else
                    {
                        Nomina.Deducciones.TotalOtrasDeducciones += Deduccion.Importe;
                    }
                }

                // The total is assigned from the two sums: 150 withheld plus 50 other gives
                // TotalDeducciones 200.
                Nomina.TotalDeducciones = Nomina.Deducciones.TotalImpuestosRetenidos + Nomina.Deducciones.TotalOtrasDeducciones;
            }
            // Other payments feed only TotalOtrosPagos, which Convert2ComprobanteNomina12V40 later
            // adds to the subtotal.
            if (Nomina.OtrosPagos != null && Nomina.OtrosPagos.Count > 0)
            {
                foreach (CFDLib.Entities.Complementos.Nomina12.OtroPagoEntity OtroPago in Nomina.OtrosPagos)
                {
                    Nomina.TotalOtrosPagos += OtroPago.Importe;
                }
            }
        }

        /// <summary>
        /// Convierte la fecha de la nómina para parsearla en el complemento del comprobante
        /// </summary>
        /// <param name="Fecha">Fecha a parsear</param>
        /// <returns>Fecha parseada</returns>
        private string ParceDateNomina(string Fecha)
        {
            string sResult = "";
            try
            {
                // Convert.ToDateTime parses with the current culture, so the same text can read as
                // a different day and month on another machine.
                DateTime oFechaPago = Convert.ToDateTime(Fecha);
                int iDiaPago = oFechaPago.Day;
                int iMesPago = oFechaPago.Month;
                int iAnoPago = oFechaPago.Year;
                // Month and day are zero-padded, so 5 March 2024 becomes "2024-03-05".
                sResult = string.Format("{0}-{1:00}-{2:00}", iAnoPago, iMesPago, iDiaPago);
            }
            catch (Exception ex)
            {
                // Any parse failure is thrown again as a new exception carrying only the method
                // name and the original message.
                throw new Exception(string.Format("ParceDateNomina:{0}", ex.Message));
            }
            return sResult;
        }

        #endregion

        /// <summary>
        /// Se cancela el comprobante dentro de la aplicación para mantener la referencia en la
        /// base de datos del comprobante
        /// </summary>
        /// <param name="ComprobanteInfo"></param>
        /// <returns></returns>
        public Int32 SetComprobanteEmitidoVigenteRecibos(global::LORVAVEX.MINETRA.Satelites.Facturak.CLS_ComprobanteInfo ComprobanteInfo)
        {
            Int32 iResult = 0;
            try
            {
                // A null receipt throws, and the catch below rethrows it to the caller.
                if (ComprobanteInfo != null)
                {
                    // The shared m_ComprobanteDAO field is replaced by a new DAO that uses this
                    // object's connection string.
                    m_ComprobanteDAO = new global::LORVAVEX.MINETRA.Satelites.Facturak.CLS_ComprobanteDAO() { ConnectionString = ConnectionString };
                    var oGeneralConfigBAL = new global::LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL() { ConnectionString = ConnectionString };
                    var oGeneralConfigInfo = oGeneralConfigBAL.LoadGeneralConfiguracion();
                    // When PDFs are saved in the database, PDFFile is blanked before the update;
                    // otherwise the stored path is kept.
                    ComprobanteInfo.PDFFile = oGeneralConfigInfo.SavePDFInDB ? "" : ComprobanteInfo.PDFFile;
                    iResult = m_ComprobanteDAO.UpdateStatusComprobante(ComprobanteInfo);
                }
                else
                    throw new Exception("No se encontró el recibo que intenta cancelar.");
            }
            catch (Exception ex) { throw ex; }
            return iResult;
        }

        /// <summary>
        /// Actualiza la factura en Guardata cuando esta se cancela
        /// </summary>
        /// <param name="ComprobanteInfo"></param>
        /// <returns></returns>
        public Int32 ActualizaEnGuardata(global::LORVAVEX.MINETRA.Satelites.Facturak.CLS_ComprobanteInfo ComprobanteInfo)
        {

            int iResult = default;
            var oGeneralConfigBAL = new global::LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL();
            var oGeneralConfigInfo = oGeneralConfigBAL.LoadGeneralConfiguracion();
            // Acts only when the configuration loads, has a Guardata project id above zero and has
            // automatic sending on.
            if (oGeneralConfigInfo != null && oGeneralConfigInfo.IdGuardataProject > 0 && oGeneralConfigInfo.IsAutomaticSending2Guardata)
            {
                // Looks in the local project list first and falls back to the license service only
                // when that gives no connection string.
                string sConnectionString = FindProjectSinfGuardata("Guardata");
                if (string.IsNullOrWhiteSpace(sConnectionString))
                {
                    var oLicenseServiceProxy = new CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy();
                    oLicenseServiceProxy.LicenseServiceActive();
                    // The fallback uses the id from MOD_General.gGeneralConfig rather than the
                    // configuration loaded above, and asks the license service only when the local
                    // system has no such project.
                    var oProjectInfo = new CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(MOD_General.gGeneralConfig.IdGuardataProject);
                    if (oProjectInfo == null)
                        oProjectInfo = oLicenseServiceProxy.GetProject(MOD_General.gGeneralConfig.IdGuardataProject);
                    sConnectionString = SqlHelper.BuildSQLConnectionString(oProjectInfo.EbookServer, oProjectInfo.EbookUser, oProjectInfo.EbookPassword, oProjectInfo.EbookDatabase);
                }
                Facturak.Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore oInterface2GuardataCore = new Facturak.Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore();
                Satelites.Facturak.eFacturasWinForms.CLS_Interface2Guardata oInterface2Guardata = new Satelites.Facturak.eFacturasWinForms.CLS_Interface2Guardata();
                int iRows = 0;

                try
                {
                    var oGMaestraBAL = new Facturak.Business.CLS_gMaestraBAL();
                    // Looks for a record with this UUID in Guardata; its ID above zero means the
                    // receipt was already imported.
                    var oGMaestraInfo = oGMaestraBAL.GetEntityObjectsByUUID(ComprobanteInfo.UUID, sConnectionString);
                    if (oGMaestraInfo != null && oGMaestraInfo.ID > 0)
                    {
                        // For an existing record, the SAT cancellation flag decides whether it is
                        // marked cancelled or valid again.
                        if (ComprobanteInfo.isCancelledSAT)
                        {
                            /// Actualiza la informacion en tabla this.Cancelado = true
                            oGMaestraInfo.Cancelado = true;
                            oGMaestraInfo.Informacion = "Cancelado";
                            oGMaestraBAL.Save(oGMaestraInfo, null, null, sConnectionString);
                            // The log entry names the document as Serie followed by Folio plus
                            // ".xml".
                            global::LORVAVEX.MINETRA.Satelites.Facturak.Business.CLS_BitacoraBAL.PushBitacora("Canceladas", string.Format("{0}{1}.xml", oGMaestraInfo.Serie, oGMaestraInfo.Folio), "", 0, "Cancelada OK", oGMaestraInfo.Origen, "");
                        }
                        else
                        {
                            // A receipt that is not cancelled is set back to valid, which undoes
                            // an earlier cancellation mark.
                            oGMaestraInfo.Cancelado = false;
                            oGMaestraInfo.Informacion = "Documento Valido.";
                            oGMaestraBAL.Save(oGMaestraInfo, null, null, sConnectionString);
                            global::LORVAVEX.MINETRA.Satelites.Facturak.Business.CLS_BitacoraBAL.PushBitacora("Envío a Guardata", string.Format("{0}{1}.xml", oGMaestraInfo.Serie, oGMaestraInfo.Folio), "", 0, "Válido", oGMaestraInfo.Origen, "");
                        }
                    }
                    else if (ComprobanteInfo.isCancelledSAT)
                        oInterface2Guardata.StartCancelacion(ComprobanteInfo.UUID, sConnectionString, SplashScreenManager1(), "Clientes", ref iRows);
                    else
                        oInterface2Guardata.StartImportation(ComprobanteInfo.UUID, sConnectionString, SplashScreenManager1(), "Clientes", ref iRows);
                }
                catch (Exception ex)
                {
                    // Errors from the lookup or the sync are shown in a message box and not
                    // thrown, so the method still returns normally.
                    MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }
            }
            return iResult;
        }

        /// <summary>
        /// Regresa la base de datos del Proyecto SINF o la cadena de conexión del Proyecto Guardata;
        /// en caso de no estar configurado busca el proyecto por el código del proyecto actual
        /// </summary>
        /// <param name="Proyecto"></param>
        /// <returns></returns>
        public string FindProjectSinfGuardata(string Proyecto)
        {
            // Null is returned when the project list is empty, when Proyecto is neither "Sinf" nor
            // "Guardata", when no project matches, or when anything throws.
            string sResult = null;
            try
            {
                var oProjectBAL = new CoreFoundation.Chk_Net.BusinessLayer.CLS_Project();
                var ollstProject = oProjectBAL.DeserializeProjects();
                if (ollstProject != null && ollstProject.Count > 0)
                {
                    // A null Proyecto becomes "" and matches no case.
                    switch (Proyecto ?? "")
                    {
                        case "Sinf":
                            {
                                foreach (CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo oProject in ollstProject)
                                {
                                    // With no SINF project set, the project whose Id equals the
                                    // numeric ProjectCode is chosen. The loop does not stop at a
                                    // match, so the last matching project wins.
                                    if (MOD_General.gGeneralConfig.IdSINFProject == 0)
                                    {
                                        if (oProject.Id == Conversions.ToDouble(LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode))
                                            sResult = oProject.EbookDatabase;
                                    }
                                    else if (oProject.Id == MOD_General.gGeneralConfig.IdSINFProject)
                                        sResult = oProject.EbookDatabase;
                                }
                                break;
                            }
                        case "Guardata":
                            {
                                foreach (CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo oProject in ollstProject)
                                {
                                    if (MOD_General.gGeneralConfig.IdGuardataProject == 0)
                                    {
                                        if (oProject.Id == Conversions.ToDouble(LORVAVEX.PROCNASA.GLOBAL.CONFIG.ProjectCode))
                                            sResult = SqlHelper.BuildSQLConnectionString(oProject.EbookServer, oProject.EbookUser, oProject.EbookPassword, oProject.EbookDatabase);
                                    }
                                    else if (oProject.Id == MOD_General.gGeneralConfig.IdGuardataProject)
                                        sResult = SqlHelper.BuildSQLConnectionString(oProject.EbookServer, oProject.EbookUser, oProject.EbookPassword, oProject.EbookDatabase);
                                }
                                break;
                            }
                    }
                }
            }
            catch (Exception)
            {
            }
            return sResult;
        }

        /// <summary>
        /// Actualiza el estatus del recibo cancelado
        /// </summary>
        /// <param name="ComprobanteBookId"></param>
        /// <param name="Id"></param>
        public Int32 UpdateStatusReciboCancelado(Int32 ComprobanteBookId, Int32 Id)
        {
            Int32 iResult = default;
            try
            {
                // Any data-layer exception is dropped, and the method then returns 0.
                iResult = m_ReciboDAL.ActualizarStatusRecibos(ComprobanteBookId, Id);
            }
            catch (Exception)
            {
            }
            return iResult;
        }

        /// <summary>
        /// Convierte la lista de <see cref="CFDLib.Entities.Complementos.Nomina12.NominaEntity"/> en un <see cref="CFDLib.Entities.Cfd40.Comprobante"/>
        /// </summary>
        /// <param name="OperacionInfo"></param>
        /// <param name="EmisorInfo"></param>
        /// <param name="ListaNomina"></param>
        /// <returns>
        /// Si todo es correcto regresa un objeto <see cref="CFDLib.Entities.Cfd40.Comprobante"/>
        /// </returns>
        public CFDLib.Entities.Cfd40.Comprobante Convert2ComprobanteNomina12V40(global::LORVAVEX.MINETRA.Satelites.Facturak.CLS_OperacionInfo OperacionInfo, CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo EmisorInfo, List<CFDLib.Entities.Complementos.Nomina12.NominaEntity> ListaNomina)
        {
            CFDLib.Entities.Cfd40.Comprobante oResult = null;
            try
            {
                // The list must be non-empty and already totalled by CalcularTotales, and
                // OperacionInfo.Detalle must have at least one line, or this throws.
                var ofacturaJava = new CFDLib.Entities.Cfd40.Comprobante() { Version = "4.0", ExportacionSAT = "01" };
                decimal iDescuentoNomina = 0;
                // Starts from the invoice date combined with the current time of day.
                ofacturaJava.Fecha = new DateTime(OperacionInfo.InvoiceDate.Year, OperacionInfo.InvoiceDate.Month, OperacionInfo.InvoiceDate.Day, DateAndTime.Now.Hour, DateAndTime.Now.Minute, DateAndTime.Now.Second);
                // FechaFactura is used as it is only when it lies within the last 72 hours and not
                // in the future. At 10:00 on day 10, 12:00 on day 8 is kept, but a time on day 6
                // is not.
                if (DateTime.Compare(OperacionInfo.FechaFactura, DateAndTime.Now) <= 0 && DateTime.Compare(OperacionInfo.FechaFactura, DateAndTime.Now.AddHours(-72)) >= 0) ofacturaJava.Fecha = OperacionInfo.FechaFactura;
                // A time of exactly midnight is replaced by the current time of day, and the date
                // is kept.
                if (ofacturaJava.Fecha.Hour == 0)
                {
                    if (ofacturaJava.Fecha.Minute == 0)
                    {
                        if (ofacturaJava.Fecha.Second == 0)
                        {
                            ofacturaJava.Fecha = new DateTime(ofacturaJava.Fecha.Year, ofacturaJava.Fecha.Month, ofacturaJava.Fecha.Day, DateAndTime.Now.Hour, DateAndTime.Now.Minute, DateAndTime.Now.Second);
                        }
                    }
                }

                //// Aprovechamos el ciclo para calcular el descuento
                foreach (CFDLib.Entities.Complementos.Nomina12.NominaEntity Nomina in ListaNomina)
                {
                    // Descuento becomes the sum of TotalDeducciones over the list, and
                    // iDescuentoNomina ends up equal to it for the concept below.
                    ofacturaJava.Descuento += Nomina.TotalDeducciones;
                    iDescuentoNomina = ofacturaJava.Descuento;
                }
                ofacturaJava.FormaPago = "99";
                ofacturaJava.MetodoPago = "PUE";
                foreach (CFDLib.Entities.Complementos.Nomina12.NominaEntity Nomina in ListaNomina)
                    ofacturaJava.SubTotal += Nomina.TotalPercepciones + Nomina.TotalOtrosPagos;
                // Only the first entry's Total is checked. With perceptions 1700, other payments 0
                // and deductions 200, that Total must be 1500, or the method throws with both sums
                // in the message.
                if (ListaNomina[0].Total != ofacturaJava.SubTotal - ofacturaJava.Descuento) throw new Exception("El atributo Total no coincide (Percepciones : " + Conversions.ToString(ofacturaJava.SubTotal) + "   Deducciones : " + Conversions.ToString(ofacturaJava.Descuento) + ")");
                ofacturaJava.Total = ofacturaJava.SubTotal - ofacturaJava.Descuento;
                ofacturaJava.TipoDeComprobante = "N";
                ofacturaJava.Conceptos = new CFDLib.Entities.Cfd40.Conceptos();
                ofacturaJava.Conceptos.Concepto = new List<CFDLib.Entities.Cfd40.Concepto>();
                // All payroll entries become one concept of quantity 1, whose unit value and
                // amount equal the subtotal.
                var ociConceptoJava = new CFDLib.Entities.Cfd40.Concepto { Cantidad = 1, Descripcion = "Pago de nómina" };
                foreach (CFDLib.Entities.Complementos.Nomina12.NominaEntity Nomina in ListaNomina)
                    ociConceptoJava.ValorUnitario += Nomina.TotalPercepciones + Nomina.TotalOtrosPagos;
                ociConceptoJava.Importe = ociConceptoJava.ValorUnitario;
                // The unit key, product key and tax object come from the first detail line of the
                // operation.
                ociConceptoJava.ClaveUnidad = OperacionInfo.Detalle[0].ClaveUnidad;
                ociConceptoJava.ClaveProdServ = OperacionInfo.Detalle[0].ClaveProdServ;
                ociConceptoJava.Descuento = iDescuentoNomina; ////Este lo agregué para que se mostrara en el CFDI
                ociConceptoJava.ObjetoImpuesto = OperacionInfo.Detalle[0].ObjetoImp;
                ofacturaJava.Conceptos.Concepto.Add(ociConceptoJava);
                ofacturaJava.Emisor = new CFDLib.Entities.Cfd40.Emisor();
                ofacturaJava.Emisor.Rfc = EmisorInfo.Rfc;
                ofacturaJava.Emisor.RegimenFiscal = MOD_General.gGeneralConfig.RegimenFiscal.Trim();
                ofacturaJava.Emisor.Nombre = EmisorInfo.RazonSocial;
                ofacturaJava.Receptor = new CFDLib.Entities.Cfd40.Receptor();
                ofacturaJava.Receptor.Rfc = OperacionInfo.Receptor.Rfc;
                ofacturaJava.Receptor.Nombre = OperacionInfo.Receptor.RazonSocial;
                ofacturaJava.LugarExpedicion = OperacionInfo.ExpedidoEn.CodigoPostal;
                ofacturaJava.Receptor.DomicilioFiscalReceptor = OperacionInfo.Receptor.DomicilioFical.CodigoPostal;
                ofacturaJava.Receptor.UsoCFDI = OperacionInfo.Receptor.UsoCFDI;
                ofacturaJava.Receptor.RegimenFiscalReceptor = OperacionInfo.Receptor.RegimenFiscalReceptor;
                ofacturaJava.Moneda = "MXN";
                ofacturaJava.Complemento = new CFDLib.Entities.Cfd40.Complemento();
                // The complement holds the same list object that was passed in.
                ofacturaJava.Complemento.NominaEntity12 = ListaNomina;
                // CfdiRelacionados is always created, but it is filled only when both the relation
                // type and the UUID text are non-empty.
                ofacturaJava.CfdiRelacionados = new CFDLib.Entities.Cfd40.CfdiRelacionados();
                if (!string.IsNullOrEmpty(OperacionInfo.TipoRelacionCFDIRelacionado) && !string.IsNullOrEmpty(OperacionInfo.UUIDCFDIRelacionado))
                {
                    ofacturaJava.CfdiRelacionados.TipoRelacion = OperacionInfo.TipoRelacionCFDIRelacionado.Trim();
                    if (OperacionInfo.UUIDCFDIRelacionado is object)
                    {
                        var relaciones = new List<CFDLib.Entities.Cfd40.CfdiRelacionado>();
                        // The UUIDs are split on commas and each piece is trimmed, so "a, b" gives
                        // two entries. An empty piece, such as one after a trailing comma, becomes
                        // an empty UUID.
                        var folioUUIDsRelacionados = OperacionInfo.UUIDCFDIRelacionado.Split(new[] { ',' }).ToList();
                        foreach (var relacionado in folioUUIDsRelacionados)
                            relaciones.Add(new CFDLib.Entities.Cfd40.CfdiRelacionado
                            {
                                UUID = relacionado.Trim()
                            });
                        ofacturaJava.CfdiRelacionados.CfdiRelacionado = relaciones;
                    }
                }
                oResult = ofacturaJava;
            }
            catch (Exception ex)
            {
                // Any failure is written to the console and thrown again with this prefix and the
                // original message.
                var message = $"CLS_OperacionBAL.Convert2Comprobante: {ex.Message}";
                Console.WriteLine(message);
                throw new Exception(message);
            }
            return oResult;
        }

    }
}
