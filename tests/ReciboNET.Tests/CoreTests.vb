Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports System.Threading.Tasks

''' <summary>
''' Runs the module's install (RECIBONET_CHK) once per test run, so that its books exist.
''' </summary>
Public Class InstallFixture
    ''' <summary>
    ''' The Lazy is shared by every fixture in the process, so ExecuteAssemblyBookStructure runs at
    ''' most once however many test classes use the fixture. Its result, or its exception, is cached
    ''' for later fixtures.
    ''' </summary>
    Private Shared ReadOnly Installed As New Lazy(Of Integer)(Function() New CLS_ReciboNet().ExecuteAssemblyBookStructure())

    Public Sub New()
        ' Each fixture construction checks the cached install result against 1 without installing
        ' again.
        Assert.Equal(1, Installed.Value)
    End Sub
End Class

''' <summary>
''' The core's log, SAT-concepts report, batch export and cancelled list (issues 8 and 9), on
''' stamped receipts of a far year that only these tests use.
''' </summary>
Public Class CoreTests
    Implements IClassFixture(Of InstallFixture)

    ''' <summary>
    ''' This list collects every response raised through CallBack, in the order it arrives. Tests
    ''' pick steps by StepCustom or compare the whole sequence, so the list is cleared before a
    ''' second call on the same test instance.
    ''' </summary>
    Private ReadOnly Steps As New List(Of CLS_BackgroundResponse)
    ' Made on a pool thread, which has no synchronization context: the steps arrive on the caller's thread.
    Private ReadOnly CallBack As CLS_BackgroundCallBack = Task.Run(Function() New CLS_BackgroundCallBack).Result

    Public Sub New(Fixture As InstallFixture)
        ' The handler only appends, so a test's asserts see every step its call raised, including
        ' MESSAGE and ERROR steps.
        AddHandler CallBack.GralCallBack, Sub(sender, e) Steps.Add(e)
    End Sub

    ''' <summary>
    ''' Stores one stamped receipt of the month: its CFDI (percepcion 001 and deduccion 002) through
    ''' Facturak and its rows in erecibos. Returns (ComprobanteId, BookId).
    ''' </summary>
    Friend Shared Function AddRecibo(Anio As Integer, Mes As Integer, NumEmpleado As String, Sueldo As Decimal, ISR As Decimal, Optional Cancelado As Boolean = False) As Integer()
        ' Every receipt falls on the 15th at noon, for example Anio 2081 and Mes 1 give
        ' "2081-01-15T12:00:00". FechaPago in erecibos uses the same day, so the month filters
        ' used by the tests place each receipt.
        Dim Fecha As String = $"{Anio}-{Mes:00}-15T12:00:00"
        ' Folio joins NumEmpleado and Mes without padding, so employee "3" in month 5 gives "35"
        ' and Series_Folios "N35". Export file names built from it look like "1_20820115_N11.xml".
        ' Total is Sueldo minus ISR, for example 1000 - 100 = 900. Every call stamps a new UUID.
        Dim Cfd = New CLS_ComprobanteBAL().GuardarComprobanteTimbrado(
            $"<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Serie=""N"" Folio=""{NumEmpleado}{Mes}"" Fecha=""{Fecha}"" Total=""{Sueldo - ISR}"">" &
            $"<cfdi:Emisor Rfc=""EKU9003173C9"" Nombre=""Empresa""/><cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""Empleado {NumEmpleado}""/><cfdi:Complemento>" &
            $"<nomina12:Nomina xmlns:nomina12=""http://www.sat.gob.mx/nomina12"" FechaPago=""{Anio}-{Mes:00}-15""><nomina12:Receptor NumEmpleado=""{NumEmpleado}"" ClaveEntFed=""JAL""/>" &
            $"<nomina12:Percepciones><nomina12:Percepcion TipoPercepcion=""001"" Concepto=""Sueldo"" ImporteGravado=""{Sueldo}"" ImporteExento=""0""/></nomina12:Percepciones>" &
            $"<nomina12:Deducciones><nomina12:Deduccion TipoDeduccion=""002"" Concepto=""ISR"" Importe=""{ISR}""/></nomina12:Deducciones></nomina12:Nomina>" &
            $"<tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" UUID=""{Guid.NewGuid()}"" FechaTimbrado=""{Fecha}"" NoCertificadoSAT=""1"" SelloSAT=""S""/>" &
            "</cfdi:Complemento></cfdi:Comprobante>", "N")
        ' A cancelled receipt is marked twice: IsCancelled on its Facturak row, found by num_doc
        ' in the comprobante's own book, and IsCanceled on its erecibos rows.
        If Cancelado Then
            Dim Cfds As New CLS_BookDataset(New CLS_Book().GetBookName(Cfd.ComprobanteBookId), $"num_doc = {Cfd.Id}")
            Cfds.HeaderTable.Rows(0)("IsCancelled") = 1
            Cfds.Save()
        End If
        ' The "1 = 0" filter loads no rows, which gives an empty table with the eRecibos columns
        ' to add new rows to.
        Dim Recibos As New CLS_BookDataset("eRecibos", "1 = 0")
        ' Each receipt yields two erecibos rows, concept 001 and concept 002, and both point to
        ' the same comprobante.
        For Each Concepto In {"001", "002"}
            Dim Recibo As DataRow = Recibos.HeaderTable.Rows.Add()
            Recibo("NumEmpleado") = NumEmpleado
            Recibo("FechaPago") = New Date(Anio, Mes, 15)
            Recibo("TipoPercepcion_Deduccion") = Concepto
            Recibo("Series_Folios") = $"N{NumEmpleado}{Mes}"
            Recibo("procesado") = 1
            Recibo("IsCanceled") = If(Cancelado, 1, 0)
            Recibo("ComprobanteId") = Cfd.Id
            Recibo("ComprobanteBookId") = Cfd.ComprobanteBookId
        Next
        Recibos.Save()
        ' Callers index the result as 0 for the comprobante Id and 1 for its book Id.
        Return {Cfd.Id, Cfd.ComprobanteBookId}
    End Function

    ''' <summary>
    ''' Deletes the receipts of the year left by an earlier run.
    ''' </summary>
    Friend Shared Sub ClearYear(Anio As Integer)
        ' Each test works in its own far year, so deleting by the FechaPago range removes whatever
        ' an earlier run left there without touching any other data.
        Dim Recibos As New CLS_BookDataset("eRecibos", $"FechaPago >= '{Anio}-01-01' and FechaPago < '{Anio + 1}-01-01'")
        ' Delete only marks the rows. They are removed from the database when Save runs.
        For Each Recibo As DataRow In Recibos.HeaderTable.Rows
            Recibo.Delete()
        Next
        Recibos.Save()
    End Sub

    <Fact>
    Public Sub Bitacora_SaveThenGet_RoundTripsTheEntryTheLogGridShows()
        Dim BitacoraBAL As New CLS_BitacoraBAL
        Dim Bitacora As New CLS_BitacoraInfo With {.NombreArchivo = "nomina.xls", .FechaImportacion = New Date(2024, 5, 2), .NumRegistros = 4, .NumRecibos = 2, .HasError = True}
        ' Save returns the new Id and also writes it back into Bitacora.Id.
        Dim Id As Integer = BitacoraBAL.Save(Bitacora)
        Assert.True(Id > 0)
        Assert.Equal(Id, Bitacora.Id)

        Dim Saved As CLS_BitacoraInfo = BitacoraBAL.GetentityObject(Id)
        Saved.Descripcion = "Quincena 9"
        Saved.NumRecinosGenerados = 2
        Saved.Completo = True
        ' Saving an entry that already has an Id updates that entry and returns the same Id
        ' instead of inserting a new one.
        Assert.Equal(Id, BitacoraBAL.Save(Saved))

        ' The overload without arguments lists every entry, and the test finds its own entry by
        ' Id.
        Dim Listed As CLS_BitacoraInfo = BitacoraBAL.GetentityObject().Single(Function(Entry) Entry.Id = Id)
        Assert.Equal({"nomina.xls", "Quincena 9"}, {Listed.NombreArchivo, Listed.Descripcion})
        Assert.Equal({4, 2, 2}, {Listed.NumRegistros, Listed.NumRecibos, Listed.NumRecinosGenerados})
        Assert.Equal(New Date(2024, 5, 2), Listed.FechaImportacion)
        Assert.True(Listed.Completo And Listed.HasError)
        ' An Id one million past the saved one returns Nothing rather than throwing.
        Assert.Null(BitacoraBAL.GetentityObject(Id + 1000000))
    End Sub

    <Fact>
    Public Sub GetConsultas_TotalsEachMonth_PerEmployeeAndPerConcept()
        ClearYear(2081)
        ' Expected totals: January percepcion 1000 + 500 = 1500 and ISR 100 + 50 = 150. February
        ' has only 1200 and 120 because employee 2's receipt is cancelled. March has nothing and
        ' reads 0.
        AddRecibo(2081, 1, "1", 1000D, 100D)
        AddRecibo(2081, 1, "2", 500D, 50D)
        AddRecibo(2081, 2, "1", 1200D, 120D)
        AddRecibo(2081, 2, "2", 700D, 70D, Cancelado:=True)

        Dim ComprobanteReciboBAL As New CLS_ComprobanteRecibo_BAL With {.CallBack = CallBack}
        ' With False, GetConsultas returns one row per concept with one column per month. With
        ' True it returns one row per month, employee and type.
        ComprobanteReciboBAL.GetConsultas(2081, False)
        Dim Conceptos As DataTable = Steps.Single(Function(e) e.Response.StepCustom = "LOADDATA").Response.Obj
        Dim Sueldo As DataRow = Conceptos.Select("TipoPercepcion_Deduccion = '001'").Single()
        Dim ISR As DataRow = Conceptos.Select("TipoPercepcion_Deduccion = '002'").Single()
        Assert.Equal({1500D, 1200D, 0D}, {Sueldo("Enero"), Sueldo("Febrero"), Sueldo("Marzo")}.Select(Function(Importe) CDec(Importe)))
        Assert.Equal({150D, 120D}, {ISR("Enero"), ISR("Febrero")}.Select(Function(Importe) CDec(Importe)))
        Assert.Equal("DEDUCCION", ISR("Tipo"))

        Steps.Clear()
        ComprobanteReciboBAL.GetConsultas(2081, True)
        Dim Response = Steps.Single(Function(e) e.Response.StepCustom = "LOADDATA").Response
        Assert.True(Response.BoolValue)
        Dim Empleados As DataTable = Response.Obj
        ' Six rows: January employees 1 and 2 and February employee 1, each with a percepcion and
        ' a deduccion. The cancelled February receipt adds none.
        Assert.Equal(6, Empleados.Rows.Count)
        Assert.Equal(1200D, CDec(Empleados.Select("MES = 2 and NumEmpleado = '1' and TIPO = 'PERCEPCION'").Single()("IMPORTE")))
        Assert.Equal(50D, CDec(Empleados.Select("MES = 1 and NumEmpleado = '2' and TIPO = 'DEDUCCION'").Single()("IMPORTE")))
    End Sub

    <Fact>
    Public Sub GetRecibosLotesXML_WritesTheChosenMonthsReceiptsOnly()
        ClearYear(2082)
        AddRecibo(2082, 1, "1", 1000D, 100D)
        AddRecibo(2082, 1, "2", 500D, 50D)
        AddRecibo(2082, 3, "1", 1000D, 100D)
        ' The Ticks suffix gives each run its own folder, so files from earlier runs never count.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "CoreTests" & Date.Now.Ticks)
        Directory.CreateDirectory(Folder)

        ' Months "1,2" select only January here, since February has no receipts and the March
        ' receipt of employee 1 is left out.
        Call New CLS_ComprobanteRecibo_BAL().GetRecibosLotesXML(CallBack, Folder, "2082", "1,2", "")

        Assert.Equal({"1_20820115_N11.xml", "2_20820115_N21.xml"}, Directory.GetFiles(Folder).Select(Function(File) Path.GetFileName(File)).OrderBy(Function(Name) Name))
        Assert.Contains("NumEmpleado=""2""", File.ReadAllText(Path.Combine(Folder, "2_20820115_N21.xml")))
        Assert.Equal("1,2", Steps.Single(Function(e) e.Response.StepCustom = "FINISHED").Response.MssgDet)
    End Sub

    <Fact>
    Public Sub PrepareReciboForExport_WritesThePdfOfEachReceiptThroughTheReciboNominaReport()
        ClearYear(2082)
        Dim Recibo As Integer() = AddRecibo(2082, 5, "3", 900D, 90D)
        Dim Recibos As New DataTable
        Recibos.Columns.Add("ComprobanteId", GetType(Integer))
        Recibos.Columns.Add("ComprobanteBookId", GetType(Integer))
        Recibos.Rows.Add(Recibo(0), Recibo(1))
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "CoreTests" & Date.Now.Ticks)

        Call New CLS_ComprobanteRecibo_BAL With {.CallBack = CallBack}.PrepareReciboForExport(Recibos, Folder)

        Assert.Equal({"TOTALRECIBOS", "PROCESS", "FIN"}, Steps.Select(Function(e) e.Response.StepCustom))
        ' The PDF name is the issuer RFC, the serie "N" and the folio "35" (employee 3, month 5).
        Dim Pdf As String = File.ReadAllText(Path.Combine(Folder, "EKU9003173C9_N_35.pdf"))
        Assert.Contains($"@ComprobanteId = {Recibo(0)}", Pdf)
    End Sub

    <Fact>
    Public Sub GetComprobantesCancelados_ListsOnlyTheCancelledReceipts()
        ClearYear(2083)
        AddRecibo(2083, 1, "1", 1000D, 100D)
        Dim Cancelado As Integer() = AddRecibo(2083, 1, "2", 500D, 50D, Cancelado:=True)

        Dim Cancelados As DataTable = New CLS_ComprobanteRecibo_BAL().GetComprobantesCancelados()

        ' Filtering by this receipt's BookId keeps cancelled receipts of other runs or years from
        ' changing the count.
        Dim Rows = Cancelados.Select($"BookId = {Cancelado(1)}")
        Assert.Equal({Cancelado(0)}, Rows.Select(Function(Row) CInt(Row("NUM_DOC"))))
        Assert.Equal(Cancelado(1), CInt(Rows(0)("CVE_BLOQ")))
        ' Every row returned must be cancelled, including those of other tests.
        Assert.All(Cancelados.Rows.Cast(Of DataRow), Sub(Row) Assert.Equal(1, CInt(Row("IsCancelled"))))
    End Sub

    <Fact>
    Public Sub SendRecibos2Guardata_StopsAtTheLicenceService()
        Dim SendBAL As New SendToGuardata.CLS_SendRecibos2GuardataBAL With {.CallBack = CallBack}

        SendBAL.SendRecibos2Guardata(New List(Of Dto.CLS_RecibosSelectDtoInfo) From {New Dto.CLS_RecibosSelectDtoInfo With {.ComprobanteId = 1, .ComprobanteBookId = 1, .UUID = "U1"}})

        ' With no licence service, the send raises a MESSAGE step and then an ERROR step, and the
        ' error text carries the proxy's NotAvailable message.
        Assert.Equal({"MESSAGE", "ERROR"}, Steps.Select(Function(e) e.Response.StepCustom))
        Assert.Contains(LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy.NotAvailable, Steps(1).Response.MssgError)
    End Sub

    ''' <summary>
    ''' A receipt whose status the screen updates (xRNC140010) and that Guardata doesn't hold yet is
    ''' sent there as an issued CFDI, as the automatic sending does.
    ''' </summary>
    <Fact>
    Public Sub ActualizaEnGuardata_SendsAReceiptNotInGuardataUnderClientes()
        ' Projects.sys registers project 63 as Guardata on the same local database, so Guardata's
        ' gmaestra can be read through Local.
        Dim ProjectsSys As String = Path.Combine(Environment.CurrentDirectory, "Projects.sys")
        Dim Local As New Npgsql.NpgsqlConnectionStringBuilder(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
        File.WriteAllText(ProjectsSys, String.Format("63|Guardata|S1|O1|{0}|{1}|{2}|{3}", Local.Host, Local.Username, Local.Password, Local.Database))
        ' IsAutomaticSending2Guardata is set to Math.Sign(Project): Config(63) turns sending on
        ' and Config(0) turns it off again.
        Dim Config = Sub(Project As Integer) LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery("update efact_generalconfig set IdGuardataProject = " & Project & ", IsAutomaticSending2Guardata = " & Math.Sign(Project), Local.ConnectionString)
        ScreensTests.Issuer("eFact_GeneralConfig", "RegimenFiscal", "601")
        Config(63)
        Try
            Dim Recibo = AddRecibo(2086, 1, "1", 100D, 10D)
            Dim Info = New CLS_ComprobanteBAL().GetComprobante(New LORVAVEX.MINETRA.Satelites.Facturak.CLS_ComprobanteInfo With {.Id = Recibo(0), .ComprobanteBookId = Recibo(1)})
            ' An empty result from ShownDialogs.Run means ActualizaEnGuardata showed no dialog.
            Assert.Empty(ShownDialogs.Run(Sub() Call New CLS_ReciboBAL().ActualizaEnGuardata(Info)))
            Assert.Equal("Clientes", LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar("select origen from gmaestra where uuid = '" & Info.UUID & "'", Local.ConnectionString))
        Finally
            ' The Finally block restores the config and deletes Projects.sys even when an assert
            ' fails, so later tests don't send to Guardata.
            Config(0)
            File.Delete(ProjectsSys)
        End Try
    End Sub
End Class
