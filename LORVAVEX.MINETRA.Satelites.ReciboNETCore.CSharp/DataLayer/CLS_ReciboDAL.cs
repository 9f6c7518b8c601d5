/*
 * Runs the SQL behind payroll receipts against the erecibos table and the monthly
 * eFact_Cfds{yyyyMM} books. A book's cve_bloq, looked up by des_bloq in dbconf_bloq, names its
 * dbENC{id} header table. Every query goes through the SqlHelper wrappers at the end, which take
 * parameters as alternating name and value arguments. Most wrappers use the instance
 * ConnectionString, but GetRecibosCanceladosRemotos and GetBookId can also reach a second database
 * passed in.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using LORVAVEX.PROCNASA.DataAccess;

namespace LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer
{
    /// <summary>
    /// Acceso a datos de los recibos de nómina (tabla erecibos: un renglón por línea de detalle; un
    /// recibo timbrado son los renglones con el mismo ComprobanteId y ComprobanteBookId)
    /// </summary>
    public class CLS_ReciboDAL
    {
        /// <summary>
        /// Columnas de un recibo (los campos de encabezado se repiten en sus renglones)
        /// </summary>
        private const string m_SelectRecibo = "select e.ComprobanteId as \"ComprobanteId\", e.ComprobanteBookId as \"ComprobanteBookId\", max(e.NumEmpleado) as \"NumEmpleado\", max(e.FechaPago) as \"FechaPago\", max(e.Sucursal) as \"Sucursal\", max(e.Email) as \"Email\", max(e.UUID) as \"UUID\", max(e.ClaveEntFed) as \"ClaveEntFed\", max(e.Departamento) as \"Departamento\", max(e.Serie) as \"Serie\", max(e.RFC) as \"RFC\", max(e.Total) as \"Total\", max(e.Usuario) as \"USUARIO\", max(e.NoControl) as \"NoControl\", max(e.Moneda) as \"Moneda\", max(e.TipodeCambio) as \"Paridad\", max(e.ConceptoPago) as \"ConceptoPago\", max(e.PeriodicidadPago) as \"PeriodicidadPago\", max(e.RazonSocial) as \"RazonSocial\", max(e.Series_Folios) as \"Series_Folios\", coalesce(max(e.IsCanceled), 0) as \"IsCanceled\", max(e.ClaveNomina) as \"ClaveNomina\" from erecibos e ";

        /// <summary>
        /// Defaults to the system connection string; NonQuery and Scalar always use this property.
        /// </summary>
        public string ConnectionString { get; set; } = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;

        /// <summary>
        /// La clave tal como la da el archivo ("Q01") o ya con el tipo de nómina ("Q01-QuincenalOrdinaria"),
        /// en recibos ya timbrados: los renglones pendientes son los de la corrida misma
        /// </summary>
        public bool ClaveNominaExists(string ClaveNomina)
        {
            // "Q01" matches a stored "Q01" or any "Q01-…" value through the LIKE pattern Q01-%,
            // and only rows with procesado = 1 are counted.
            return Convert.ToInt32(Scalar("select count(*) from erecibos where procesado = 1 and (ClaveNomina = @ClaveNomina or ClaveNomina like @ClaveNominaTipo)", "@ClaveNomina", ClaveNomina, "@ClaveNominaTipo", ClaveNomina + "-%")) > 0;
        }

        public int ActualizarStatusRecibos(int ComprobanteBookId, int Id)
        {
            // Marks every line of the receipt, so the result counts erecibos rows.
            return NonQuery("update erecibos set IsCanceled = 1 where ComprobanteBookId = @ComprobanteBookId and ComprobanteId = @ComprobanteId", "@ComprobanteBookId", ComprobanteBookId, "@ComprobanteId", Id);
        }

        /// <summary>
        /// Con Day = 0 los recibos timbrados en el book del mes (eFact_Cfds{yyyyMM}); si no, los de esa fecha de pago
        /// </summary>
        public DataTable GetRecibosGenerated(int Day, int Month, int Year)
        {
            // m_SelectRecibo ends at "from erecibos e " and leaves the join, filter and group by
            // to be appended. Its max() picks the header values repeated on each line, and
            // coalesce turns a null IsCanceled into 0.
            if (Day == 0)
                return Table(m_SelectRecibo + "inner join dbconf_bloq b on b.cve_bloq = e.ComprobanteBookId where e.procesado = 1 and b.des_bloq = @BookName group by e.ComprobanteId, e.ComprobanteBookId", "@BookName", string.Format("eFact_Cfds{0:0000}{1:00}", Year, Month));
            // An impossible date, such as day 31 of a 30-day month, throws
            // ArgumentOutOfRangeException.
            DateTime dFechaPago = new DateTime(Year, Month, Day);
            // The half-open range from midnight to the next midnight keeps every time of day on
            // that date.
            return Table(m_SelectRecibo + "where e.procesado = 1 and e.FechaPago >= @FechaPago and e.FechaPago < @FechaSiguiente group by e.ComprobanteId, e.ComprobanteBookId", "@FechaPago", dFechaPago, "@FechaSiguiente", dFechaPago.AddDays(1));
        }

        /// <summary>
        /// Años de los books eFact_Cfds{yyyyMM} que tienen recibos timbrados, el más reciente primero
        /// </summary>
        public DataTable GetAnio()
        {
            // "eFact_Cfds" has 10 characters, so the 1-based substring starting at 11 with length
            // 4 reads the yyyy part of the book name.
            return Table("select distinct cast(substring(b.des_bloq, 11, 4) as int) as \"Anio\" from erecibos e inner join dbconf_bloq b on b.cve_bloq = e.ComprobanteBookId where e.procesado = 1 order by 1 desc");
        }

        public int UpdateEmail(int ComprobanteId, int ComprobanteBookId, string Email)
        {
            return NonQuery("update erecibos set Email = @Email where ComprobanteId = @ComprobanteId and ComprobanteBookId = @ComprobanteBookId", "@Email", Email, "@ComprobanteId", ComprobanteId, "@ComprobanteBookId", ComprobanteBookId);
        }

        public int SetCancelledRecibo(int ComprobanteId, int ComprobanteBookId, string Rfc)
        {
            // The extra RFC filter makes the update touch nothing, returning 0, when the RFC is
            // not the receipt's.
            return NonQuery("update erecibos set IsCanceled = 1 where ComprobanteId = @ComprobanteId and ComprobanteBookId = @ComprobanteBookId and RFC = @RFC", "@ComprobanteId", ComprobanteId, "@ComprobanteBookId", ComprobanteBookId, "@RFC", Rfc);
        }

        /// <summary>
        /// Elimina los renglones aún no procesados; regresa cuántos
        /// </summary>
        public int DepurateTable()
        {
            // procesado is null is tested explicitly because = 0 alone would not match NULL.
            return NonQuery("delete from erecibos where procesado is null or procesado = 0");
        }

        /// <summary>
        /// Recibos timbrados (procesados) con fecha de pago entre las dos fechas, un renglón por recibo
        /// </summary>
        public DataTable GetRecibosxFechas(DateTime FechaInicial, DateTime FechaFinal)
        {
            // FechaFinal becomes inclusive by comparing below the day after its date.
            // ComprobanteId > 0 skips lines with no comprobante.
            return Table("select distinct ComprobanteId as \"ComprobanteId\", ComprobanteBookId as \"ComprobanteBookId\" from erecibos where procesado = 1 and ComprobanteId > 0 and FechaPago >= @FechaInicial and FechaPago < @FechaFinal", "@FechaInicial", FechaInicial.Date, "@FechaFinal", FechaFinal.Date.AddDays(1));
        }

        /// <summary>
        /// Totales de impuestos por empleado y mes de timbrado de los recibos vigentes del año
        /// </summary>
        public DataTable GetRePortImpuestos(int Anio)
        {
            // These fragments become CASE conditions, so one grouped pass yields every total.
            // Percepciones are the five listed TipoRegistro codes.
            const string sPercepcion = "e.TipoRegistro in ('DP', 'DH', 'DI', 'DS', 'DJ')";
            const string sISR = "e.TipoRegistro = 'DD' and e.TipoPercepcion_Deduccion = '002'";
            const string sSubsidio = "e.TipoRegistro = 'DO' and e.TipoPercepcion_Deduccion = '002'";
            string sImpuesto = string.Format("sum(case when {0} then coalesce(e.Importe, 0) else 0 end)", sISR);
            string sSubsidioCausado = string.Format("sum(case when {0} then coalesce(e.SubsidioCausado, 0) else 0 end)", sSubsidio);
            // TOTALIMPUESTOCALCULADO combines the three sums below: with ISR 500, subsidio causado
            // 200 and subsidio pagado 150 it is 500 + 200 - 150 = 550.
            string sSubsidioPagado = string.Format("sum(case when {0} then coalesce(e.Importe, 0) else 0 end)", sSubsidio);
            // Position 15 with length 2 reads the MM part after eFact_Cfds and yyyy. Grouping uses
            // the same expression, so each employee gets one row per month, ordered by column 3
            // (MES). The LIKE pattern covers every month of the year, and canceled rows are left
            // out.
            return Table("select e.NumEmpleado as \"NumEmpleado\", e.ClaveEntFed as \"ClaveEntFed\", cast(substring(b.des_bloq, 15, 2) as int) as \"MES\", " +
                string.Format("sum(case when {0} then coalesce(e.ImporteGravado, 0) + coalesce(e.ImporteExento, 0) else 0 end) as \"TOTALPERCEPCIONES\", ", sPercepcion) +
                string.Format("sum(case when {0} then coalesce(e.ImporteGravado, 0) else 0 end) as \"TOTALGRAVADO\", ", sPercepcion) +
                string.Format("sum(case when {0} then coalesce(e.ImporteExento, 0) else 0 end) as \"TOTALEXENTO\", ", sPercepcion) +
                string.Format("{0} as \"TOTALIMPUESTO\", {1} as \"TOTALSUBSIDIOCALCULADO\", {2} as \"TOTALSUBSIDIOPAGADO\", ", sImpuesto, sSubsidioCausado, sSubsidioPagado) +
                // ISR determinado = ISR retenido + subsidio causado - subsidio entregado
                string.Format("{0} + {1} - {2} as \"TOTALIMPUESTOCALCULADO\" ", sImpuesto, sSubsidioCausado, sSubsidioPagado) +
                "from erecibos e inner join dbconf_bloq b on b.cve_bloq = e.ComprobanteBookId " +
                "where e.procesado = 1 and coalesce(e.IsCanceled, 0) = 0 and b.des_bloq like @Books " +
                "group by e.NumEmpleado, e.ClaveEntFed, substring(b.des_bloq, 15, 2) order by e.NumEmpleado, 3", "@Books", string.Format("eFact_Cfds{0:0000}%", Anio));
        }

        /// <summary>
        /// El SQL del reporte GetRecibosTimbrados con sus ocho filtros como parámetros
        /// </summary>
        public DataTable GetRecibosTimbrados(string Sql, string Tipo, string Empresa, string Sucursal, string TipoNomina, string Periodo, DateTime FechaInicio, DateTime FechaFinal, string Origen)
        {
            // The stored SQL must use exactly these parameter names; a null filter is sent as
            // DBNull by ToDictionary.
            return Table(Sql, "@Tipo", Tipo, "@Empresa", Empresa, "@Sucursal", Sucursal, "@TipoNomina", TipoNomina, "@Periodo", Periodo, "@FechaInicio", FechaInicio, "@FechaFinal", FechaFinal, "@ORIGEN", Origen);
        }

        /// <summary>
        /// Comprobantes del mes cancelados en la base de datos remota y vigentes en la local, con el
        /// Id y el book locales
        /// </summary>
        public DataTable GetRecibosCanceladosRemotos(int Year, int Month, string RemoteConnectionString)
        {
            string sBookName = string.Format("eFact_Cfds{0:0000}{1:00}", Year, Month);
            DataTable oResult = new DataTable("Recibos");
            foreach (string sColumn in new[] { "UUID", "XMLDOC", "FECHACANCELADO", "FECHATIMBRADO", "EmisorRFC", "EmisorName", "BookId", "ID", "RFCTRABAJADOR", "NOMBRETRABAJADOR" })
                oResult.Columns.Add(sColumn, sColumn == "BookId" || sColumn == "ID" ? typeof(int) : sColumn.StartsWith("FECHA") ? typeof(DateTime) : typeof(string));
            int iBookId = GetBookId(sBookName, ConnectionString);
            int iRemoteBookId = GetBookId(sBookName, RemoteConnectionString);
            // When the month's book is absent in either database, an empty table that still has
            // these columns is returned.
            if (iBookId <= 0 || iRemoteBookId <= 0) return oResult;
            // UUIDs are compared upper-cased and null ones are dropped. When the local table
            // repeats a UUID, the first NUM_DOC is kept.
            Dictionary<string, int> oVigentes = Table(string.Format("select NUM_DOC, UUID from dbENC{0} where coalesce(IsCancelled, 0) = 0", iBookId)).Rows.Cast<DataRow>()
                .Where(r => !(r["UUID"] is DBNull)).GroupBy(r => r["UUID"].ToString().ToUpper()).ToDictionary(g => g.Key, g => Convert.ToInt32(g.First()["NUM_DOC"]));
            // CancelledOnSAT falls back to CancelledOn when it is null.
            foreach (DataRow oRow in TableAt(RemoteConnectionString, string.Format("select UUID, CFDXML, coalesce(CancelledOnSAT, CancelledOn) as CancelledOnSAT, FechaTimbrado, EmisorRFC, EmisorName, ReceptorRFC, ReceptorName from dbENC{0} where IsCancelled = 1", iRemoteBookId)).Rows)
            {
                // Only remote cancellations that are still in force locally are kept.
                if (oRow["UUID"] is DBNull || !oVigentes.ContainsKey(oRow["UUID"].ToString().ToUpper())) continue;
                // BookId and ID are the local values, not the remote ones.
                oResult.Rows.Add(oRow["UUID"], oRow["CFDXML"], oRow["CancelledOnSAT"], oRow["FechaTimbrado"], oRow["EmisorRFC"], oRow["EmisorName"], iBookId, oVigentes[oRow["UUID"].ToString().ToUpper()], oRow["ReceptorRFC"], oRow["ReceptorName"]);
            }
            return oResult;
        }

        /// <summary>
        /// Marca cancelados en el book del mes (y en erecibos) los comprobantes de esos UUID
        /// </summary>
        public int UpdateComprobanteCancelado(int Year, int Month, string[] UUIDs)
        {
            int iBookId = GetBookId(string.Format("eFact_Cfds{0:0000}{1:00}", Year, Month), ConnectionString);
            // A missing book or an empty UUID list returns 0 without running either update.
            if (iBookId <= 0 || UUIDs.Length == 0) return 0;
            // For U1 and U2 this builds "@UUID0, @UUID1" and the pairs @UUID0=U1 and @UUID1=U2, so
            // the values travel as parameters.
            string sIn = string.Join(", ", UUIDs.Select((u, i) => "@UUID" + i));
            object[] oParameters = UUIDs.SelectMany((u, i) => new object[] { "@UUID" + i, u }).ToArray();
            // The book table is updated first and its count is returned; the erecibos count is
            // discarded. CancelledOnSAT takes the local clock time.
            int iResult = NonQuery(string.Format("update dbENC{0} set IsCancelled = 1, IsCancelledSAT = 1, CancelledOnSAT = @CancelledOnSAT where UUID in ({1})", iBookId, sIn),
                oParameters.Concat(new object[] { "@CancelledOnSAT", DateTime.Now }).ToArray());
            NonQuery(string.Format("update erecibos set IsCanceled = 1 where UUID in ({0})", sIn), oParameters);
            return iResult;
        }

        private int GetBookId(string BookName, string BookConnectionString)
        {
            DataTable oTable = TableAt(BookConnectionString, "select cve_bloq from dbconf_bloq where des_bloq = @BookName", "@BookName", BookName);
            // 0 means the book was not found, and callers test for it.
            return oTable.Rows.Count > 0 ? Convert.ToInt32(oTable.Rows[0][0]) : 0;
        }

        #region SqlHelper
        private DataTable Table(string Sql, params object[] Parameters)
        {
            return TableAt(ConnectionString, Sql, Parameters);
        }

        private static DataTable TableAt(string TableConnectionString, string Sql, params object[] Parameters)
        {
            // Static and given its connection string explicitly, unlike the other helpers, so it
            // can query the remote database.
            return SqlHelper.ExecuteDatatable(Sql, TableConnectionString, ToDictionary(Parameters));
        }

        private int NonQuery(string Sql, params object[] Parameters)
        {
            return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, ToDictionary(Parameters));
        }

        private object Scalar(string Sql, params object[] Parameters)
        {
            return SqlHelper.ExecuteScalar(Sql, ConnectionString, ToDictionary(Parameters));
        }

        /// <summary>
        /// Los parámetros en pares nombre, valor
        /// </summary>
        private static IDictionary<string, object> ToDictionary(object[] Parameters)
        {
            var oParameters = new Dictionary<string, object>();
            for (int i = 0; i < Parameters.Length; i += 2)
                oParameters[(string)Parameters[i]] = Parameters[i + 1] ?? DBNull.Value;
            return oParameters;
        }
        #endregion
    }
}
