Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

''' <summary>
''' Issue 16: the false-cancellation audit (AAS, CLS_FalsosCancelados), whose T-SQL batches run on the
''' PostgreSQL stand-in.
''' </summary>
<Collection("Windows")>
Public Class FalsosCanceladosTests
    Implements IClassFixture(Of InstallFixture)

    ''' <summary>
    ''' Empty constructor; the InstallFixture parameter makes xUnit set up the install once for this
    ''' class.
    ''' </summary>
    Public Sub New(Fixture As InstallFixture)
    End Sub

    ''' <summary>
    ''' Returns the audit rows recorded for one UUID, passed as a parameter.
    ''' </summary>
    Private Shared Function Falsos(UUID As String) As DataTable
        Return SqlHelper.ExecuteDatatable("select * from FalsosCancelados where UUID = @uuid", CONFIG.SystemConnectionString, New Dictionary(Of String, Object) From {{"@uuid", UUID}})
    End Function

    <Fact>
    Public Sub YearRun_RecordsTheReceiptCancelledAtTheSATOnly_OnceAfterTwoRuns_AndShowsItInTheReport()
        ' Valid receipts of a year only this test uses; the second is cancelled at the SAT stand-in only.
        Dim Comprobantes As New CLS_ComprobanteBAL
        ' AddRecibo returns {Id, ComprobanteBookId}, and the stored comprobante is loaded from
        ' that pair.
        Dim Stored = Function(Recibo As Integer()) Comprobantes.GetComprobante(New CLS_ComprobanteInfo With {.Id = Recibo(0), .ComprobanteBookId = Recibo(1)})
        Dim Vigente = Stored(CoreTests.AddRecibo(2084, 1, "1", 1000D, 100D))
        Dim Falso = Stored(CoreTests.AddRecibo(2084, 1, "2", 500D, 50D))
        ' The receipt is cancelled only at the SAT, while the system still holds it as valid. This
        ' is the single disagreement the audit must find.
        Comprobantes.CancelaCFDI(Falso, Nothing, "02", "", False)
        ' A third is cancelled in the system and at the SAT alike: no disagreement.
        Dim Ambos = Stored(CoreTests.AddRecibo(2084, 1, "3", 200D, 20D))
        ' IsCancelled is set in memory before CancelaCFDIRetry, so the system and the SAT both end
        ' up cancelled and the audit records nothing for this receipt.
        Ambos.IsCancelled = True
        Comprobantes.CancelaCFDIRetry(Ambos, "02", "", False)

        Dim Report As DataTable = Nothing
        ' Runs the audit for the year with month 0 and processAllCfdis on, answering Yes to each
        ' dialog. The grid shown is captured as Report, and the messages shown are returned.
        Dim Run = Function() ShownDialogs.Run(Sub() Call New LORVAVEX.MINETRA.Satelites.ReciboNET.CLS_FalsosCancelados With {.processAllCfdis = True}.RunProcess(2084, 0),
                                              Sub(Form) Report = CType(Form.Controls.OfType(Of System.Windows.Forms.DataGridView)().Single().DataSource, DataTable), Windows.Forms.DialogResult.Yes)
        Assert.Contains("Termino proceso de Año: 2084 correctamente", Run())

        Dim Row As DataRow = Falsos(Falso.UUID).Rows.Cast(Of DataRow)().Single()
        Assert.Equal({"2084", "1", "XAXX010101000", "Empleado 2", "N", "21", "Vigente", "Cancelado", "Vigente en el sistema pero Cancelado en el SAT"},
                     {Row("Anio"), Row("Mes"), Row("ReceptorRFC"), Row("ReceptorRazonSocial"), Row("FolioSeries"), Row("FolioNumbers"), Row("EstatusSistema"), Row("EstatusSAT"), Row("Mensaje")})
        Assert.Equal(1, CInt(Row("Procesado")))
        Assert.Empty(Falsos(Vigente.UUID).Rows)
        Assert.Empty(Falsos(Ambos.UUID).Rows)
        ' The report's own table must hold exactly one row for the falsely valid UUID.
        Assert.Single(Report.Select(String.Format("UUID = '{0}'", Falso.UUID)))

        ' The second run updates the row instead of adding one.
        SqlHelper.ExecuteNonQuery("update FalsosCancelados set Mensaje = '' where UUID = @uuid", CONFIG.SystemConnectionString, New Dictionary(Of String, Object) From {{"@uuid", Falso.UUID}})
        ' The Mensaje was blanked just before this run, so finding it rewritten, with Single still
        ' passing, proves the row was updated and not added again.
        Run()
        Assert.Equal("Vigente en el sistema pero Cancelado en el SAT", Falsos(Falso.UUID).Rows.Cast(Of DataRow)().Single()("Mensaje"))
    End Sub

    <Fact>
    Public Sub CheckFieldsAllYears_OnAFreshInstance_ChecksTheMonthlyBooksWithoutError()
        CoreTests.AddRecibo(2085, 12, "1", 100D, 10D)
        ' On a year holding a single receipt, checking every year's monthly books must show no
        ' dialog at all.
        Assert.Empty(ShownDialogs.Run(Sub() Call New LORVAVEX.MINETRA.Satelites.ReciboNET.CLS_FalsosCancelados().CheckFieldsAllYears()))
    End Sub
End Class
