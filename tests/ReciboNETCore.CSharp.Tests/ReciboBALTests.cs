/*
 * Tests the payroll receipt business layer and its configuration. NominaTests need no database:
 * they build NominaEntity objects in memory and check CalcularTotales and the CFDI 4.0 conversion,
 * through the process-wide RegimenFiscal that Operacion sets. ReciboDatabaseTests run against the
 * system database. xUnit builds BooksFixture once for that class, so the eRecibos and
 * configuration books exist, and makes a new class instance for each test. Each test therefore
 * gets its own Clave, and Dispose deletes that test's rows afterwards. Tests of background methods
 * collect the steps raised through GralCallBack and read the returned table from the second step,
 * LOADDATA.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using CFDLib.Entities.Complementos.Nomina12;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.Facturak;
using LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer;
using LORVAVEX.PROCNASA.DataAccess;
using LORVAVEX.PROCNASA.GLOBAL;
using Xunit;

namespace ReciboNETCore.CSharp.Tests
{
    /// <summary>
    /// The receipt's totals and its CFDI 4.0 (issue 2): pure, no database.
    /// </summary>
    public class NominaTests
    {
        [Fact]
        public void CalcularTotales_SumsTheBucketsTheTaxAndTheOtherPayments()
        {
            var Nomina = new NominaEntity
            {
                Percepciones = new PercepcionesEntity { Percepciones = new List<PercepcionEntity> {
                    new PercepcionEntity { TipoPercepcion = "001", ImporteGravado = 1000m, ImporteExento = 0m },
                    new PercepcionEntity { TipoPercepcion = "022", ImporteGravado = 300m, ImporteExento = 200m },
                    new PercepcionEntity { TipoPercepcion = "039", ImporteGravado = 0m, ImporteExento = 400m } } },
                Deducciones = new DeduccionesEntity { Deducciones = new List<DeduccionEntity> {
                    new DeduccionEntity { TipoDeduccion = "002", Importe = 150m },
                    new DeduccionEntity { TipoDeduccion = "001", Importe = 50m } } },
                OtrosPagos = new List<OtroPagoEntity> { new OtroPagoEntity { Importe = 20m } }
            };
            new CLS_ReciboBAL().CalcularTotales(Nomina);
            // Each expected value traced: the 001 line alone gives TotalSueldos 1000, the 022 line
            // gives 300 + 200 = 500 and the 039 line gives 0 + 400 = 400. Gravado sums to 1000 +
            // 300 + 0 = 1300, exento to 0 + 200 + 400 = 600, and TotalPercepciones is 1300 + 600 =
            // 1900.
            Assert.Equal(new[] { 1000m, 500m, 400m, 1300m, 600m, 1900m }, new[] { Nomina.Percepciones.TotalSueldos, Nomina.Percepciones.TotalSeparacionIndemnizacion,
                Nomina.Percepciones.TotalJubilacionPensionRetiro, Nomina.Percepciones.TotalGravado, Nomina.Percepciones.TotalExento, Nomina.TotalPercepciones });
            // The 002 deduction (150) goes to TotalImpuestosRetenidos and the 001 one (50) to
            // TotalOtrasDeducciones. TotalDeducciones is 150 + 50 = 200, and the single other
            // payment gives 20.
            Assert.Equal(new[] { 150m, 50m, 200m, 20m }, new[] { Nomina.Deducciones.TotalImpuestosRetenidos, Nomina.Deducciones.TotalOtrasDeducciones, Nomina.TotalDeducciones, Nomina.TotalOtrosPagos });
        }

        /// <summary>
        /// Builds the minimal operation the conversion needs. It writes the process-wide
        /// gGeneralConfig, so every test that calls it leaves RegimenFiscal at this value.
        /// </summary>
        private static CLS_OperacionInfo Operacion()
        {
            // Given with a trailing space, while the conversion test expects 601 in
            // Comprobante.Emisor.RegimenFiscal, so the space must not reach the CFDI.
            MOD_General.gGeneralConfig.RegimenFiscal = "601 ";
            var Operacion = new CLS_OperacionInfo { InvoiceDate = DateTime.Today, FechaFactura = DateTime.Now };
            Operacion.Detalle.Add(new CLS_OperacionDetalleInfo { ClaveUnidad = "ACT", ClaveProdServ = "84111505", ObjetoImp = "01" });
            Operacion.Receptor.Rfc = "XAXX010101000";
            Operacion.Receptor.RazonSocial = "Empleado";
            Operacion.Receptor.DomicilioFical.CodigoPostal = "44100";
            // Differs from the receiver's postal code (44100), so the assertion on LugarExpedicion
            // shows that the value comes from ExpedidoEn.
            Operacion.ExpedidoEn.CodigoPostal = "44200";
            return Operacion;
        }

        private static readonly LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo Emisor =
            new LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo { Rfc = "EKU9003173C9", RazonSocial = "Empresa" };

        [Fact]
        public void Convert2ComprobanteNomina12V40_SumsTheReceiptsIntoOneConcept()
        {
            var Nominas = new List<NominaEntity> {
                new NominaEntity { TotalPercepciones = 1000m, TotalOtrosPagos = 50m, TotalDeducciones = 300m, Total = 750m },
                new NominaEntity { TotalPercepciones = 100m, TotalDeducciones = 100m, Total = 0m } };
            var Comprobante = new CLS_ReciboBAL().Convert2ComprobanteNomina12V40(Operacion(), Emisor, Nominas);
            var Concepto = Comprobante.Conceptos.Concepto.Single();
            // Two receipts fold into one concept. Percepciones 1000 + 100 plus other payments 50
            // give 1150, deductions 300 + 100 give the 400 discount, and 1150 − 400 = 750 matches
            // the summed totals 750 + 0.
            Assert.Equal(new[] { 1150m, 1150m, 400m }, new[] { Concepto.ValorUnitario, Concepto.Importe, Concepto.Descuento });
            Assert.Equal(new[] { 1150m, 400m, 750m }, new[] { Comprobante.SubTotal, Comprobante.Descuento, Comprobante.Total });
            Assert.Equal("N|601|XAXX010101000|44200", string.Join("|", Comprobante.TipoDeComprobante, Comprobante.Emisor.RegimenFiscal, Comprobante.Receptor.Rfc, Comprobante.LugarExpedicion));
            // Same rather than Equal: the complement must hold the very list passed in.
            Assert.Same(Nominas, Comprobante.Complemento.NominaEntity12);
        }

        [Fact]
        public void Convert2ComprobanteNomina12V40_RefusesATotalThatDoesNotMatch()
        {
            // 1000 − 300 = 700 disagrees with the stated Total of 800, so the conversion must
            // refuse it. Assert.Throws requires exactly System.Exception, not a derived type.
            var Nominas = new List<NominaEntity> { new NominaEntity { TotalPercepciones = 1000m, TotalDeducciones = 300m, Total = 800m } };
            var Error = Assert.Throws<Exception>(() => new CLS_ReciboBAL().Convert2ComprobanteNomina12V40(Operacion(), Emisor, Nominas));
            Assert.Contains("El atributo Total no coincide", Error.Message);
        }
    }

    /// <summary>
    /// Creates the module's eRecibos and configuration books through their book structures.
    /// </summary>
    public class BooksFixture
    {
        /// <summary>
        /// xUnit builds this once, before the first ReciboDatabaseTests test runs, so both books
        /// exist before any row is added.
        /// </summary>
        public BooksFixture()
        {
            new CLS_ReciboBAL().GetBookStructure("ReciboNET").Create();
            new CLS_GeneralConfigBAL().GetBookStructure("ReciboNET").Create();
        }
    }

    /// <summary>
    /// The receipts book and the configuration on the database (issue 8). Each test's rows carry
    /// its own payroll key and are deleted afterwards.
    /// </summary>
    public class ReciboDatabaseTests : IClassFixture<BooksFixture>, IDisposable
    {
        /// <summary>
        /// Twelve hex digits of a new GUID. Each test gets a new instance, so its rows carry a key
        /// no other test uses, and queries on Clave% see only them.
        /// </summary>
        private readonly string Clave = "T" + Guid.NewGuid().ToString("N").Substring(0, 12);

        public ReciboDatabaseTests(BooksFixture Fixture)
        {
        }

        public void Dispose()
        {
            // The trailing % makes like match every key built from Clave: both Clave itself and
            // Clave-QuincenalOrdinaria.
            SqlHelper.ExecuteNonQuery("delete from erecibos where ClaveNomina like @Clave", CONFIG.SystemConnectionString, new Dictionary<string, object> { { "@Clave", Clave + "%" } });
        }

        /// <summary>
        /// Adds one eRecibos row per line as the import and the generation leave them.
        /// </summary>
        private void AddRows(params object[][] Rows)
        {
            // The 1 = 0 filter selects no existing row, so the table starts empty and Save writes
            // only the rows added here.
            var Recibos = new CLS_BookDataset("eRecibos", "1 = 0");
            foreach (object[] Values in Rows)
            {
                DataRow Row = Recibos.HeaderTable.Rows.Add();
                Row["ClaveNomina"] = Clave + "-QuincenalOrdinaria";
                // Each line holds NumEmpleado, procesado, ComprobanteId, ComprobanteBookId and
                // FechaPago. For example, { "E1", 1, 7, BookId, Fecha } is a processed receipt
                // with CFDI 7 of that book.
                Row["NumEmpleado"] = Values[0];
                Row["procesado"] = Values[1];
                Row["ComprobanteId"] = Values[2];
                Row["ComprobanteBookId"] = Values[3];
                Row["FechaPago"] = Values[4];
                // RFC is built from the employee number, so E1's is RFCE1, the value
                // SetCancelledRecibo is matched against below.
                Row["RFC"] = "RFC" + Values[0];
                Row["Total"] = 750m;
            }
            Recibos.Save();
        }

        /// <summary>
        /// Ordered by NumEmpleado, so tests can compare the column against a sequence such as E1,
        /// E2, E3.
        /// </summary>
        private DataTable Rows()
        {
            return SqlHelper.ExecuteDatatable("select NumEmpleado, procesado, IsCanceled from erecibos where ClaveNomina like @Clave order by NumEmpleado", CONFIG.SystemConnectionString, new Dictionary<string, object> { { "@Clave", Clave + "%" } });
        }

        [Fact]
        public void GetRecibosGenerated_ReturnsOneRowPerStampedReceiptOfTheMonth()
        {
            int BookId = new CLS_BookStructure("eFact_Cfds209107", "", "ReciboNET").Create();
            int OtherBookId = new CLS_BookStructure("eFact_Cfds209108", "", "ReciboNET").Create();
            DateTime Fecha = new DateTime(2091, 7, 15);
            // E1 appears twice with the same CFDI and must come back once. E2 is unprocessed, and
            // E3 sits in the other book a month later, so of this test's rows only one E1 row is
            // expected for July 2091.
            AddRows(new object[] { "E1", 1, 7, BookId, Fecha }, new object[] { "E1", 1, 7, BookId, Fecha }, new object[] { "E2", 0, 0, 0, Fecha }, new object[] { "E3", 1, 8, OtherBookId, Fecha.AddMonths(1) });
            DataTable Recibos = new CLS_ReciboBAL().GetRecibosGenerated(7, 2091);
            // Only the presence of each column is checked, not its position.
            foreach (string Column in "ComprobanteId,ComprobanteBookId,NumEmpleado,FechaPago,Sucursal,Email,UUID,ClaveEntFed,Departamento,Serie,RFC,Total,USUARIO,NoControl,Moneda,Paridad,ConceptoPago,PeriodicidadPago,RazonSocial,Series_Folios,IsCanceled".Split(','))
                Assert.Contains(Column, Recibos.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
            DataRow Recibo = Recibos.Rows.Cast<DataRow>().Single(r => r["ClaveNomina"].ToString().StartsWith(Clave));
            Assert.Equal(new object[] { "E1", 7, BookId, 750m, 0 }, new[] { Recibo["NumEmpleado"], Recibo["ComprobanteId"], Recibo["ComprobanteBookId"], Recibo["Total"], Recibo["IsCanceled"] });
            // The overload that takes a day (15 July 2091) finds the same single E1 receipt.
            Assert.Equal(new object[] { "E1" }, new CLS_ReciboBAL().GetRecibosGenerated(15, 7, 2091).Rows.Cast<DataRow>().Where(r => r["ClaveNomina"].ToString().StartsWith(Clave)).Select(r => r["NumEmpleado"]));
        }

        [Fact]
        public void GetRePortImpuestos_TotalsTheTaxOfEachEmployeeAndMonth()
        {
            int BookId = new CLS_BookStructure("eFact_Cfds209107", "", "ReciboNET").Create();
            var Recibos = new CLS_BookDataset("eRecibos", "1 = 0");
            // Each line holds TipoRegistro, TipoPercepcion_Deduccion, ImporteGravado,
            // ImporteExento, Importe and SubsidioCausado. A null becomes DBNull.Value below,
            // because a DataRow column takes DBNull.Value, not null, for a missing value.
            foreach (object[] Line in new[] { new object[] { "DP", "001", 1000m, 100m, null, null }, new object[] { "DD", "002", null, null, 150m, null }, new object[] { "DD", "001", null, null, 70m, null }, new object[] { "DO", "002", null, null, 20m, 50m } })
            {
                DataRow Row = Recibos.HeaderTable.Rows.Add();
                Row["ClaveNomina"] = Clave;
                Row["NumEmpleado"] = Clave;
                Row["procesado"] = 1;
                Row["ComprobanteBookId"] = BookId;
                Row["TipoRegistro"] = Line[0];
                Row["TipoPercepcion_Deduccion"] = Line[1];
                Row["ImporteGravado"] = Line[2] ?? DBNull.Value;
                Row["ImporteExento"] = Line[3] ?? DBNull.Value;
                Row["Importe"] = Line[4] ?? DBNull.Value;
                Row["SubsidioCausado"] = Line[5] ?? DBNull.Value;
            }
            Recibos.Save();
            var Steps = new List<LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponse>();
            // Created on a pool thread, where SynchronizationContext.Current is null. The callback
            // therefore captures no context and raises each step directly on the thread that
            // reports it.
            var CallBack = System.Threading.Tasks.Task.Run(() => new LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundCallBack()).Result;
            CallBack.GralCallBack += (sender, e) => Steps.Add(e);
            new CLS_ReciboBAL().GetRePortImpuestos(CallBack, 2091);
            // The expected step sequence is INIT, then LOADDATA carrying the report table, then
            // FINISHED.
            Assert.Equal(new[] { "INIT", "LOADDATA", "FINISHED" }, Steps.Select(e => e.Response.StepCustom));
            DataRow Impuestos = Steps[1].Response.TableValue.Rows.Cast<DataRow>().Single(r => r["NumEmpleado"].Equals(Clave));
            // Traced from the four lines: MES is 7 for the book created above, and percepciones
            // are 1000 + 100 = 1100 (gravado 1000, exento 100). The tax is 150 from the 002
            // deduction, leaving out the 001 deduction of 70. The DO line gives subsidy caused 50
            // and paid 20, and the last value, 180, equals 150 + 50 − 20.
            Assert.Equal(new object[] { 7, 1100m, 1000m, 100m, 150m, 50m, 20m, 180m }, "MES,TOTALPERCEPCIONES,TOTALGRAVADO,TOTALEXENTO,TOTALIMPUESTO,TOTALSUBSIDIOCALCULADO,TOTALSUBSIDIOPAGADO,TOTALIMPUESTOCALCULADO".Split(',').Select(c => Impuestos[c]));
        }

        [Fact]
        public void GETRecibosAndUpdateComprobante_SynchronizeTheCancellationsOfTheProject()
        {
            // The first UUID is stored locally and cancelled remotely, the second is only stored
            // locally, and the third is only cancelled remotely.
            string[] UUIDs = { Guid.NewGuid().ToString(), Guid.NewGuid().ToString(), Guid.NewGuid().ToString() };
            // Adds the UUID and cancellation columns that GETRecibos and UpdateComprobante read
            // and write on this book.
            new CLS_BookStructure("eFact_Cfds209109", "", "ReciboNET").AddField("UUID", "varchar(36)").AddField("IsCancelled", "bit").AddField("IsCancelledSAT", "bit").AddField("CancelledOnSAT", "datetime").Create();
            var Cfds = new CLS_BookDataset("eFact_Cfds209109", "1 = 0");
            foreach (string UUID in UUIDs.Take(2)) { DataRow Cfd = Cfds.HeaderTable.Rows.Add(); Cfd["UUID"] = UUID; Cfd["IsCancelled"] = 0; }
            Cfds.Save();
            // The project's database (Cancelanet) has the same month's book, with the first and third CFDIs cancelled.
            string Remote = System.Text.RegularExpressions.Regex.Replace(CONFIG.SystemConnectionString, "Database=([^;]*)", "Database=$1_cancelanet");
            // Registers the book in the remote dbconf_bloq under the next free cve_bloq, and only
            // when no row names it yet, so reruns reuse the same entry.
            SqlHelper.ExecuteNonQuery("insert into dbconf_bloq (cve_bloq, des_bloq) select Id, 'eFact_Cfds209109' from (select coalesce(max(cve_bloq), 0) + 1 as Id from dbconf_bloq) b where not exists (select 1 from dbconf_bloq where des_bloq = 'eFact_Cfds209109')", Remote);
            // The remote book table is named dbENC followed by that cve_bloq.
            string Table = "dbENC" + SqlHelper.ExecuteScalar("select cve_bloq from dbconf_bloq where des_bloq = 'eFact_Cfds209109'", Remote);
            SqlHelper.ExecuteNonQuery("create table if not exists " + Table + " (num_doc int, UUID varchar(36), CFDXML text, IsCancelled int, CancelledOn timestamp, CancelledOnSAT timestamp, FechaTimbrado timestamp, EmisorRFC varchar(13), EmisorName varchar(300), ReceptorRFC varchar(13), ReceptorName varchar(300))", Remote);
            foreach (string UUID in new[] { UUIDs[0], UUIDs[2] })
                SqlHelper.ExecuteNonQuery("insert into " + Table + " (UUID, IsCancelled, ReceptorRFC) values (@UUID, 1, 'XAXX010101000')", Remote, new Dictionary<string, object> { { "@UUID", UUID } });
            var Steps = new List<LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponse>();
            var CallBack = System.Threading.Tasks.Task.Run(() => new LORVAVEX.EVRERA.BackgroundTask.CLS_BackgroundCallBack()).Result;
            CallBack.GralCallBack += (sender, e) => Steps.Add(e);
            var ReciboBAL = new CLS_ReciboBAL();
            ReciboBAL.GETRecibos(CallBack, 2091, 9, Remote);
            Assert.Equal(new[] { "INIT", "LOADDATA", "FINISHED" }, Steps.Select(e => e.Response.StepCustom));
            // Only the first UUID is both cancelled remotely and present in the local book, so
            // exactly one row comes back. ID is the local NUM_DOC and RFCTRABAJADOR is the remote
            // ReceptorRFC.
            DataRow Recibo = Steps[1].Response.TableValue.Rows.Cast<DataRow>().Single(r => UUIDs.Contains(r["UUID"]));
            Assert.Equal(new object[] { UUIDs[0], Cfds.HeaderTable.Rows[0]["NUM_DOC"], Cfds.BookId, "XAXX010101000" }, new[] { Recibo["UUID"], Recibo["ID"], Recibo["BookId"], Recibo["RFCTRABAJADOR"] });
            // The UUID list is passed already wrapped in doubled single quotes, the form a quote
            // takes inside an SQL string literal.
            ReciboBAL.UpdateComprobante(CallBack, 2091, 9, string.Format("''{0}''", UUIDs[0]));
            // After the update, only the first UUID is cancelled locally and has a CancelledOnSAT
            // date; the second keeps IsCancelled 0 and no date.
            Assert.Equal(new object[] { 1, 0 }, new CLS_BookDataset("eFact_Cfds209109", "UUID in ('" + UUIDs[0] + "', '" + UUIDs[1] + "')").HeaderTable.Rows.Cast<DataRow>().Select(r => r["IsCancelled"]));
            Assert.Equal(new[] { true, false }, new CLS_BookDataset("eFact_Cfds209109", "UUID in ('" + UUIDs[0] + "', '" + UUIDs[1] + "')").HeaderTable.Rows.Cast<DataRow>().Select(r => r["CancelledOnSAT"] is DateTime));
            ReciboBAL.GETRecibos(CallBack, 2091, 9, null);
            // Steps accumulate across calls: the first GETRecibos gave three and UpdateComprobante
            // added INIT and FINISHED. The call with a null connection string reports ERROR
            // between INIT and FINISHED rather than throwing.
            Assert.Equal(new[] { "INIT", "LOADDATA", "FINISHED", "INIT", "FINISHED", "INIT", "ERROR", "FINISHED" }, Steps.Select(e => e.Response.StepCustom));
        }

        [Fact]
        public void DepurateTable_DeletesOnlyThePendingRows()
        {
            // procesado is 1, 0 and DBNull, and only the processed E1 row must survive the purge.
            AddRows(new object[] { "E1", 1, 7, 1, DateTime.Today }, new object[] { "E2", 0, 0, 0, DateTime.Today }, new object[] { "E3", DBNull.Value, 0, 0, DateTime.Today });
            Assert.True(new CLS_ReciboBAL().DepurateTable());
            Assert.Equal(new object[] { "E1" }, Rows().Rows.Cast<DataRow>().Select(r => r["NumEmpleado"]));
            // With no pending row left, a second call returns false.
            Assert.False(new CLS_ReciboBAL().DepurateTable());
        }

        [Fact]
        public void SetCancelledReciboAndUpdateStatusReciboCancelado_MarkTheirReceipt()
        {
            AddRows(new object[] { "E1", 1, 7, 900001, DateTime.Today }, new object[] { "E2", 1, 8, 900001, DateTime.Today }, new object[] { "E3", 1, 9, 900001, DateTime.Today });
            var ReciboBAL = new CLS_ReciboBAL();
            // CFDI 7 of book 900001 belongs to E1, whose RFC is RFCE1. The wrong RFC therefore
            // changes no row, and the right one changes one.
            Assert.Equal(0, ReciboBAL.SetCancelledRecibo(7, 900001, "RFC-OTRO"));
            Assert.Equal(1, ReciboBAL.SetCancelledRecibo(7, 900001, "RFCE1"));
            // The arguments run book then CFDI, the reverse of SetCancelledRecibo; this call marks
            // E2's CFDI 8.
            Assert.Equal(1, ReciboBAL.UpdateStatusReciboCancelado(900001, 8));
            // E3 was never marked, and AddRows sets no IsCanceled, so its value stays DBNull.
            Assert.Equal(new object[] { 1, 1, DBNull.Value }, Rows().Rows.Cast<DataRow>().Select(r => r["IsCanceled"]));
        }

        [Fact]
        public void IsValid2Continue_RefusesAPayrollKeyAlreadyStamped()
        {
            AddRows(new object[] { "E1", 1, 7, 1, DateTime.Today });
            var ReciboBAL = new CLS_ReciboBAL();
            // The stored key is Clave-QuincenalOrdinaria. Both Clave and the full key are refused,
            // while Clave + X, which no stored key starts with, is accepted.
            Assert.False(ReciboBAL.IsValid2Continue(Clave));
            Assert.False(ReciboBAL.IsValid2Continue(Clave + "-QuincenalOrdinaria"));
            Assert.True(ReciboBAL.IsValid2Continue(Clave + "X"));
        }

        [Fact]
        public void GeneralConfig_SaveAndGetGeneralConfigRoundTrip()
        {
            var ConfigBAL = new CLS_GeneralConfigBAL();
            CLS_GeneralConfigInfo Saved = ConfigBAL.GetGeneralConfig();
            // Keeps the stored Id (0 when there is none), so the round trip targets the existing
            // configuration row.
            var Config = new CLS_GeneralConfigInfo { Id = Saved == null ? 0 : Saved.Id, Version = CLS_GeneralConfigInfo.eVersion.v1_2, TipoInterfaz = CLS_GeneralConfigInfo.InterfaceType.Texto_1_2,
                IdGuardataProject = 7, IsAutomaticSending2Guardata = true, PrintOrderPrincipal = "Sucursal", PrintOrderSecondary = "Nombre" };
            try
            {
                Assert.True(ConfigBAL.Save(Config) > 0);
                CLS_GeneralConfigInfo Read = ConfigBAL.GetGeneralConfig();
                Assert.Equal(new object[] { Config.Id, CLS_GeneralConfigInfo.eVersion.v1_2, CLS_GeneralConfigInfo.InterfaceType.Texto_1_2, 7, true, "Sucursal", "Nombre" },
                    new object[] { Read.Id, Read.Version, Read.TipoInterfaz, Read.IdGuardataProject, Read.IsAutomaticSending2Guardata, Read.PrintOrderPrincipal, Read.PrintOrderSecondary });
            }
            finally
            {
                // Puts back the earlier configuration, or empties erecibosconfig again when there
                // was none.
                if (Saved != null) ConfigBAL.Save(Saved);
                else SqlHelper.ExecuteNonQuery("delete from erecibosconfig", CONFIG.SystemConnectionString);
            }
        }
    }
}
