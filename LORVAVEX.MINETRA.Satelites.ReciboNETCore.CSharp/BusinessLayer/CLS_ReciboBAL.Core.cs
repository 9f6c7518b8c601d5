/*
 * Business rules for payroll receipts kept in the eRecibos book. It declares the book's columns,
 * turns a receipt's rows into a Nómina 1.2 complement object, and passes queries, updates and
 * cancellations to CLS_ReciboDAL, whose connection string it exposes. The long-running operations
 * report through a CLS_BackgroundCallBack in the order INIT, then LOADDATA or ERROR, then
 * FINISHED. They catch their own exceptions, so the caller sees a failure only as an ERROR event.
 * CreateQrCodesxDates and GetRecibosTimbrados also use the Facturak comprobante and QR components
 * and the report component.
 */
using System;
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
using LORVAVEX.EVRERA.BackgroundTask;
using CFDLib.Entities.Complementos.Nomina12;

namespace LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
{
    /// <summary>
    /// Reglas de negocio de los recibos de nómina (book eRecibos)
    /// </summary>
    public partial class CLS_ReciboBAL
    {
        #region Declaraciones
        public const string m_BookName = "eRecibos";
        public const string m_BookDescription = "Recibos de nómina";
        public const string m_Version = "4.4.7.10";
        private DataLayer.CLS_ReciboDAL m_ReciboDAL;
        private global::LORVAVEX.MINETRA.Satelites.Facturak.CLS_ComprobanteDAO m_ComprobanteDAO;
        #endregion

        #region Propiedades
        /// <summary>
        /// Passes straight through to the DAL, so setting it redirects every later query made
        /// through m_ReciboDAL; CreateQrCodesxDates also hands it to the QR component.
        /// </summary>
        public string ConnectionString
        {
            get { return m_ReciboDAL.ConnectionString; }
            set { m_ReciboDAL.ConnectionString = value; }
        }
        #endregion

        #region Constructores
        public CLS_ReciboBAL()
        {
            m_ReciboDAL = new DataLayer.CLS_ReciboDAL();
        }
        #endregion

        /// <summary>
        /// Pantalla de espera para el envío a Guardata
        /// </summary>
        private DevExpress.XtraSplashScreen.SplashScreenManager SplashScreenManager1()
        {
            // A new manager is built on each call, with no parent form and WaitForm1 as its wait
            // form.
            return new DevExpress.XtraSplashScreen.SplashScreenManager(null, typeof(LORVAVEX.MINETRA.WinForms.WaitForm1), false, false);
        }

        /// <summary>
        /// Estructura del book eRecibos: los campos que llenan los layouts de importación (un renglón
        /// por línea de detalle del recibo) y los del proceso de timbrado
        /// </summary>
        public CLS_BookStructure GetBookStructure(string AssemblyName)
        {
            // TableName is set to the book name, so the eRecibos book and its table share one
            // name.
            CLS_BookStructure oBookStructure = new CLS_BookStructure(m_BookName, m_BookDescription, AssemblyName) { TableName = m_BookName };
            oBookStructure.AddField("IdBitacora", "int").AddField("ClaveNomina", "varchar(100)").AddField("ErrorMessage", "text").AddField("Version", "varchar(10)").AddField("TipoRegistro", "varchar(2)").AddField("UUID", "varchar(50)").AddField("XML", "text");
            // Columns are added in groups by SQL type: free text is varchar(300), the four dates
            // are datetime, amounts are decimal(18,6) and counts are int. GetNominaEntity and
            // CLS_ReciboDAL read these columns by the same names.
            foreach (string sField in "Serie,Sucursal,Moneda,NoControl,MetodoPago,CondicionPago,FormaPago,RFC,RazonSocial,Calle,NoExterior,NoInterior,Referencia,Colonia,Localidad,Municipio,Estado,Pais,CodigoPostal,Email,ConceptoPago,TipoNomina,EmisorCurp,RegistroPatronal,RfcPatronOrigen,OrigenRecurso,Curp,NumSeguridadSocial,Antiguedad,TipoContrato,Sindicalizado,TipoJornada,TipoRegimen,NumEmpleado,Departamento,Puesto,RiesgoPuesto,PeriodicidadPago,Banco,CuentaBancaria,ClaveEntFed,SubContratacionRfcLabora,TipoPercepcion_Deduccion,Clave,Concepto,TipoHorasExtras,TipoIncapacidad".Split(','))
                oBookStructure.AddField(sField, "varchar(300)");
            foreach (string sField in "FechaPago,FechaInicialPago,FechaFinalPago,FechaInicioRelLaboral".Split(','))
                oBookStructure.AddField(sField, "datetime");
            foreach (string sField in "TipodeCambio,Subtotal,IVAImporte,Total,NumDiasPagados,MontoRecursoPropio,SalarioBaseCotApor,SalarioDiarioIntegrado,SubContratacionPorcentajeTiempo,ImporteGravado,ImporteExento,Importe,AccionValorMercado,AccionPrecioAlOtorgarse,HorasExtrasImportePagado,TotalUnaExhibicion,TotalParcialidad,MontoDiario,IngresoAcumulable,IngresoNoAcumulable,TotalPagado,UltimoSueldoMensOrd,SubsidioCausado,SaldoAFavor,RemanenteSalFav,ImporteMonetario".Split(','))
                oBookStructure.AddField(sField, "decimal(18,6)");
            foreach (string sField in "HorasExtrasDias,HorasExtras,NumAniosServicio,Anio,DiasIncapacidad".Split(','))
                oBookStructure.AddField(sField, "int");
            // Campos del proceso de timbrado
            oBookStructure.AddField("procesado", "bit").AddField("ComprobanteId", "int").AddField("ComprobanteBookId", "int").AddField("Series_Folios", "varchar(300)").AddField("IsCanceled", "bit").AddField("Usuario", "varchar(300)");
            return oBookStructure;
        }

        /// <summary>
        /// El complemento Nómina 1.2 de un recibo a partir de sus renglones de eRecibos: los campos de
        /// encabezado se repiten en cada renglón y cada renglón es una línea de detalle (DD deducción,
        /// DO otro pago, con su subsidio causado y su compensación de saldos a favor, las demás percepción)
        /// </summary>
        public NominaEntity GetNominaEntity(DataRow[] Rows)
        {
            // Header fields come from the first row only, and an empty array throws here, so
            // callers must pass at least one row.
            DataRow oRow = Rows[0];
            Func<DataRow, string, string> Text = (r, f) => Convert.ToString(r[f]);
            // Amount maps DBNull to 0, and Text yields an empty string for DBNull through
            // Convert.ToString. NumDiasPagados and Total below use neither helper and throw when
            // null.
            Func<DataRow, string, decimal> Amount = (r, f) => r[f] is DBNull ? 0m : Convert.ToDecimal(r[f]);
            NominaEntity oNomina = new NominaEntity
            {
                TipoNomina = Text(oRow, "TipoNomina"), FechaPago = ParceDateNomina(Text(oRow, "FechaPago")), FechaInicialPago = ParceDateNomina(Text(oRow, "FechaInicialPago")),
                FechaFinalPago = ParceDateNomina(Text(oRow, "FechaFinalPago")), NumDiasPagados = Convert.ToDecimal(oRow["NumDiasPagados"]), Total = Convert.ToDecimal(oRow["Total"])
            };
            oNomina.Emisor.RegistroPatronal = Text(oRow, "RegistroPatronal");
            oNomina.Receptor = new ReceptorEntity
            {
                Curp = Text(oRow, "Curp"), NumSeguridadSocial = Text(oRow, "NumSeguridadSocial"), FechaInicioRelLaboral = oRow["FechaInicioRelLaboral"] is DBNull ? "" : ParceDateNomina(Text(oRow, "FechaInicioRelLaboral")),
                Antiguedad = Text(oRow, "Antiguedad"), TipoContrato = Text(oRow, "TipoContrato"), Sindicalizado = Text(oRow, "Sindicalizado"), TipoJornada = Text(oRow, "TipoJornada"), TipoRegimen = Text(oRow, "TipoRegimen"),
                NumEmpleado = Text(oRow, "NumEmpleado"), Departamento = Text(oRow, "Departamento"), Puesto = Text(oRow, "Puesto"), RiesgoPuesto = Text(oRow, "RiesgoPuesto"),
                PeriodicidadPago = Text(oRow, "PeriodicidadPago"), Banco = Text(oRow, "Banco"), CuentaBancaria = Text(oRow, "CuentaBancaria"),
                SalarioBaseCotApor = Amount(oRow, "SalarioBaseCotApor"), SalarioDiarioIntegrado = Amount(oRow, "SalarioDiarioIntegrado"), ClaveEntFed = Text(oRow, "ClaveEntFed")
            };
            // Every row, the first included, becomes one detail line, so the row that supplied the
            // header also adds its own percepción, deducción or otro pago.
            foreach (DataRow oLine in Rows)
            {
                switch (Text(oLine, "TipoRegistro"))
                {
                    case "DD":
                        // When Importe is null the deduction amount is ImporteGravado plus
                        // ImporteExento, so 100 + 20 gives 120; a present Importe is used as it
                        // is.
                        oNomina.Deducciones.Deducciones.Add(new DeduccionEntity { TipoDeduccion = Text(oLine, "TipoPercepcion_Deduccion"), Clave = Text(oLine, "Clave"), Concepto = Text(oLine, "Concepto"),
                            Importe = oLine["Importe"] is DBNull ? Amount(oLine, "ImporteGravado") + Amount(oLine, "ImporteExento") : Amount(oLine, "Importe") });
                        break;
                    case "DO":
                        // Each optional node is created only when its driving column is non-null:
                        // no SubsidioCausado gives no SubsidioAlEmpleo, and no SaldoAFavor gives
                        // no CompensacionSaldosAFavor. Anio is truncated from decimal to short.
                        oNomina.OtrosPagos.Add(new OtroPagoEntity { TipoOtroPago = Text(oLine, "TipoPercepcion_Deduccion"), Clave = Text(oLine, "Clave"), Concepto = Text(oLine, "Concepto"), Importe = Amount(oLine, "Importe"),
                            SubsidioAlEmpleo = oLine["SubsidioCausado"] is DBNull ? null : new SubsidioAlEmpleoEntity { SubsidioCausado = Amount(oLine, "SubsidioCausado") },
                            CompensacionSaldosAFavor = oLine["SaldoAFavor"] is DBNull ? null : new CompensacionSaldosAFavorEntity { SaldoAFavor = Amount(oLine, "SaldoAFavor"), Anio = (short)Amount(oLine, "Anio"), RemanenteSalFav = Amount(oLine, "RemanenteSalFav") } });
                        break;
                    // Any other TipoRegistro, the empty string included, is treated as a
                    // percepción.
                    default:
                        oNomina.Percepciones.Percepciones.Add(new PercepcionEntity { TipoPercepcion = Text(oLine, "TipoPercepcion_Deduccion"), Clave = Text(oLine, "Clave"), Concepto = Text(oLine, "Concepto"),
                            ImporteGravado = Amount(oLine, "ImporteGravado"), ImporteExento = Amount(oLine, "ImporteExento") });
                        break;
                }
            }
            return oNomina;
        }

        /// <summary>
        /// Recibos timbrados del mes (book eFact_Cfds{yyyyMM})
        /// </summary>
        public DataTable GetRecibosGenerated(int Month, int Year)
        {
            // Day 0 makes the DAL select by the month's eFact_Cfds book rather than by payment
            // date.
            return m_ReciboDAL.GetRecibosGenerated(0, Month, Year);
        }

        /// <summary>
        /// Recibos timbrados de un día con fecha de pago dada
        /// </summary>
        public DataTable GetRecibosGenerated(int Day, int Month, int Year)
        {
            return m_ReciboDAL.GetRecibosGenerated(Day, Month, Year);
        }

        /// <summary>
        /// Años que tienen recibos timbrados (columna Anio)
        /// </summary>
        public DataTable GetAnio()
        {
            return m_ReciboDAL.GetAnio();
        }

        public DataTable GETYearRecibo()
        {
            // Runs the same query as GetAnio.
            return m_ReciboDAL.GetAnio();
        }

        /// <summary>
        /// Ejecuta el reporte GetRecibosTimbrados que registra la instalación con sus ocho filtros
        /// </summary>
        public DataTable GetRecibosTimbrados(string Tipo, string Empresa, string Sucursal, string TipoNomina, string Periodo, string FechaInicio, string FechaFinal, string Origen)
        {
            // The SQL text is stored as a registered report and looked up by name; without that
            // report nothing runs.
            CLS_ReportInfo oReportInfo = new CLS_ReportBAL().GetReport("GetRecibosTimbrados");
            if (oReportInfo == null) throw new Exception("No existe el reporte GetRecibosTimbrados.");
            // The dates arrive as text and are parsed with the current culture. Text that cannot
            // be parsed throws FormatException to the caller, because this method has no catch.
            return m_ReciboDAL.GetRecibosTimbrados(oReportInfo.SQLStatement, Tipo, Empresa, Sucursal, TipoNomina, Periodo, Convert.ToDateTime(FechaInicio), Convert.ToDateTime(FechaFinal), Origen);
        }

        /// <summary>
        /// Recibos del mes cancelados en la base de datos remota (Cancelanet) y vigentes en la local
        /// </summary>
        public void GETRecibos(CLS_BackgroundCallBack CallBack, int Year, int Month, string ConnectionString)
        {
            // INIT is raised before the try, so the listener opens its wait state even when the
            // connection string is missing.
            CallBack.RaiseGralCallBack("INIT", "Consultando recibos", "Cancelados en el proyecto");
            try
            {
                if (string.IsNullOrEmpty(ConnectionString)) throw new Exception("No fue posible conectarse a la base de datos del proyecto.");
                // The remote rows are delivered through the callback, not returned.
                CallBack.RaiseGralCallBack("LOADDATA", TableValue: m_ReciboDAL.GetRecibosCanceladosRemotos(Year, Month, ConnectionString));
            }
            catch (Exception ex)
            {
                CallBack.RaiseGralCallBack("ERROR", MssgError: string.Format("GETRecibos: {0}", ex.Message));
            }
            // FINISHED follows success or error alike, because the catch does not rethrow.
            CallBack.RaiseGralCallBack("FINISHED");
        }

        /// <summary>
        /// Marca cancelados los comprobantes del mes cuyos UUID se reciben (''U1'',''U2'')
        /// </summary>
        public void UpdateComprobante(CLS_BackgroundCallBack CallBack, int Year, int Month, string UUIDs)
        {
            CallBack.RaiseGralCallBack("INIT", "Sincronizando", "Cancelando los recibos seleccionados");
            try
            {
                // Accepts the quoted list format: "'U1', 'U2'" is split on commas, then spaces and
                // single quotes are trimmed, giving U1 and U2. Empty entries are dropped, so a
                // trailing comma is harmless. A null UUIDs string throws and is reported as ERROR.
                string[] sUUIDs = UUIDs.Split(',').Select(u => u.Trim().Trim('\'')).Where(u => u.Length > 0).ToArray();
                // No LOADDATA follows; the count of updated comprobantes is discarded and only
                // ERROR or FINISHED is raised.
                m_ReciboDAL.UpdateComprobanteCancelado(Year, Month, sUUIDs);
            }
            catch (Exception ex)
            {
                CallBack.RaiseGralCallBack("ERROR", MssgError: string.Format("UpdateComprobante: {0}", ex.Message));
            }
            CallBack.RaiseGralCallBack("FINISHED");
        }

        public void GetRePortImpuestos(CLS_BackgroundCallBack CallBack, int Anio)
        {
            CallBack.RaiseGralCallBack("INIT", "Consultando impuestos", string.Format("Año {0}", Anio));
            try
            {
                // The DAL groups this report per employee and month over every eFact_Cfds book of
                // the year.
                CallBack.RaiseGralCallBack("LOADDATA", TableValue: m_ReciboDAL.GetRePortImpuestos(Anio));
            }
            catch (Exception ex)
            {
                CallBack.RaiseGralCallBack("ERROR", MssgError: string.Format("GetRePortImpuestos: {0}", ex.Message));
            }
            CallBack.RaiseGralCallBack("FINISHED");
        }

        public int UpdateEmail(int ComprobanteId, int ComprobanteBookId, string Email)
        {
            // Updates every line of the receipt, so the result counts erecibos rows, not receipts.
            return m_ReciboDAL.UpdateEmail(ComprobanteId, ComprobanteBookId, Email);
        }

        public int SetCancelledRecibo(int ComprobanteId, int ComprobanteBookId, string Rfc)
        {
            // Returns 0 when the RFC is not the one on the receipt's rows.
            return m_ReciboDAL.SetCancelledRecibo(ComprobanteId, ComprobanteBookId, Rfc);
        }

        /// <summary>
        /// Genera el código QR de cada recibo timbrado con fecha de pago entre las dos fechas
        /// </summary>
        public void CreateQrCodesxDates(string FechaInicial, string FechaFinal)
        {
            var oComprobanteBAL = new global::LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL();
            // The QR component writes with this instance's connection string; the comprobante
            // component is not given one here.
            var oQRCodeBAL = new global::LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_QRCodeBAL() { ConnectionString = ConnectionString };
            foreach (DataRow oRow in m_ReciboDAL.GetRecibosxFechas(Convert.ToDateTime(FechaInicial), Convert.ToDateTime(FechaFinal)).Rows)
            {
                // Only the two keys are filled, and GetComprobante loads the full comprobante from
                // them. A null result is skipped, so a missing comprobante gets no QR code.
                var oComprobanteInfo = new global::LORVAVEX.MINETRA.Satelites.Facturak.CLS_ComprobanteInfo() { Id = Convert.ToInt32(oRow["ComprobanteId"]), ComprobanteBookId = Convert.ToInt32(oRow["ComprobanteBookId"]) };
                oComprobanteInfo = oComprobanteBAL.GetComprobante(oComprobanteInfo);
                if (oComprobanteInfo != null) oQRCodeBAL.BuildAndInsertQRCode(oComprobanteInfo);
            }
        }

        /// <summary>
        /// Elimina los recibos no procesados; False cuando no había ninguno
        /// </summary>
        public bool DepurateTable()
        {
            // True only when at least one row was deleted.
            return m_ReciboDAL.DepurateTable() > 0;
        }
    }
}
