Imports System.IO
Imports CFDLib.Entities.Complementos.Nomina12
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports FK = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

''' <summary>
''' Issue 7: receipts as CFDI documents through the Facturak stand-in (PAC and SAT status, e-mail,
''' series, QR code), reached through the program's own calls where it has them.
''' </summary>
Public Class FacturakTests
    Implements IClassFixture(Of InstallFixture)

    ''' <summary>
    ''' The constructor body is empty; taking InstallFixture as a parameter through IClassFixture
    ''' makes xUnit build that fixture once and share it with every test of this class before any of
    ''' them runs.
    ''' </summary>
    Public Sub New(Fixture As InstallFixture)
    End Sub

    ''' <summary>
    ''' One receipt (percepción 001 of 1000, ISR 100) built by the core's Convert2ComprobanteNomina12V40
    ''' and stamped in the series given.
    ''' </summary>
    Private Shared Function Timbrar(Serie As String) As CLS_ComprobanteInfo
        ' The payroll has one taxed percepción of 1000 and one deducción of 100, so each stamped
        ' receipt is worth 1000 - 100 = 900.
        Dim Nomina As New NominaEntity With {.TipoNomina = "O", .FechaPago = "2026-12-15", .FechaInicialPago = "2026-12-01", .FechaFinalPago = "2026-12-15", .NumDiasPagados = 15}
        Nomina.Percepciones.Percepciones.Add(New PercepcionEntity With {.TipoPercepcion = "001", .Clave = "P001", .Concepto = "Sueldo", .ImporteGravado = 1000})
        Nomina.Deducciones.Deducciones.Add(New DeduccionEntity With {.TipoDeduccion = "002", .Clave = "D002", .Concepto = "ISR", .Importe = 100})
        Dim Recibo As New CLS_ReciboBAL
        Recibo.CalcularTotales(Nomina)
        ' Total is set here to 900, after CalcularTotales has run, and the first test reads that
        ' value back as Info.Total.
        Nomina.Total = 900
        Dim Operacion As New CLS_OperacionInfo With {.InvoiceDate = Date.Today, .FechaFactura = Date.Now}
        Operacion.Detalle.Add(New CLS_OperacionDetalleInfo With {.ClaveUnidad = "ACT", .ClaveProdServ = "84111505", .ObjetoImp = "01"})
        Operacion.Receptor.Rfc = "XOJI740919U48" : Operacion.Receptor.RazonSocial = "EMPLEADO DE PRUEBA" : Operacion.Receptor.UsoCFDI = "CN01"
        Operacion.Receptor.RegimenFiscalReceptor = "605" : Operacion.Receptor.DomicilioFical.CodigoPostal = "44100" : Operacion.ExpedidoEn.CodigoPostal = "44100"
        Dim Emisor As New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo With {.Rfc = "EKU9003173C9", .RazonSocial = "EMPRESA DE PRUEBA"}
        ' VB needs Call to start a statement with a New expression. The general configuration is
        ' loaded before the comprobante is converted and stamped, and the instance is then
        ' dropped.
        Call New FK.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
        Dim Comprobante = Recibo.Convert2ComprobanteNomina12V40(Operacion, Emisor, New List(Of NominaEntity) From {Nomina})
        ' The series decides whose folios are used. The restart test stamps in FKR, so its folio
        ' count is kept apart from the FKT receipts of the other tests.
        Return New FK.CLS_ComprobanteBAL().TimbrarComprobante(Comprobante, Serie)
    End Function

    ''' <summary>
    ''' Asks for the SAT status by emisor, receptor, total (as Double) and UUID, and returns only
    ''' the Estado text, such as "Vigente" or "Cancelado".
    ''' </summary>
    Private Shared Function EstadoSAT(Info As CLS_ComprobanteInfo) As String
        Return FK.CLS_ComprobanteBAL.GetCfdiStatus(Info.EmisorRFC, Info.ReceptorRfc, CDbl(Info.Total), Info.UUID).Estado
    End Function

    ''' <summary>
    ''' Stamps a receipt, reads its SAT status before and after cancelling, then stores the
    ''' cancellation as the generated-receipts check does and reads it back.
    ''' </summary>
    <Fact>
    Public Sub StampedReceipt_ReadsVigenteAtTheSAT_AndCancelledAfterCancelling_WhichTheCoreRecords()
        Dim Info = Timbrar("FKT")
        Assert.Equal(900D, Info.Total)
        Assert.Contains("nomina12:Nomina", Info.CFDXML)
        Assert.Equal("Vigente", EstadoSAT(Info))
        ' A freshly made GUID was never stamped, so it must read "No Encontrado" and not the
        ' status of another receipt.
        Assert.Equal("No Encontrado", FK.CLS_ComprobanteBAL.GetCfdiStatus(Info.EmisorRFC, Info.ReceptorRfc, 900, Guid.NewGuid().ToString()).Estado)

        Dim BAL As New FK.CLS_ComprobanteBAL
        ' Motive "01" with no receipt given in the second argument must throw. The following call
        ' with motive "02" is accepted and answers EstatusUUID 201.
        Assert.Throws(Of Exception)(Sub() BAL.CancelaCFDI(Info, Nothing, "01", "", False))
        Assert.Contains("<EstatusUUID>201</EstatusUUID>", BAL.CancelaCFDI(Info, Nothing, "02", "", False))
        Dim Estado = FK.CLS_ComprobanteBAL.GetCfdiStatus(Info.EmisorRFC, Info.ReceptorRfc, 900, Info.UUID)
        Assert.Equal("Cancelado", Estado.Estado)

        ' As the SAT check of the generated receipts (xRNC140010.ValidateEstatusOnSAT) records it.
        Info = BAL.GetComprobante(Info.UUID)
        ' The receipt is reloaded by UUID before these flags are set, so the update starts from
        ' the stored record.
        Info.isCancelledSAT = True : Info.IsCancelled = True : Info.CancelledOn = Date.Now
        Info.EstatusCancelacion = FK.CLS_CancelacionCFDI.GetEnumEstatusCancelacion(Estado.EstatusCancelacion)
        Assert.Equal(1, New CLS_ReciboBAL().SetComprobanteEmitidoVigenteRecibos(Info))
        ' Reading the receipt again shows that both cancellation flags were saved and were not
        ' only set in memory.
        Info = BAL.GetComprobante(Info)
        Assert.True(Info.IsCancelled AndAlso Info.isCancelledSAT)
        Assert.Equal(CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoSinAceptacion, Info.EstatusCancelacion)
    End Sub

    <Fact>
    Public Sub SendReciboNomina_WritesAnEmlWithThePdfAndXmlAttached()
        Dim Info = Timbrar("FKT")
        Info.Email = "empleado@example.com"
        Dim Mail As String = Path.Combine(Environment.CurrentDirectory, "Mail")
        ' Earlier runs may have left .eml files in the Mail folder, so the test counts them first
        ' and expects exactly one more.
        Dim Before = If(Directory.Exists(Mail), Directory.GetFiles(Mail, "*.eml").Length, 0)
        Using Form As New LORVAVEX.MINETRA.Satelites.ReciboNET.Forms.xRNC140010
            Assert.Equal(1, Form.SendReciboNominaByRptDefault(Info))
        End Using
        ' The newest file by LastWriteTime is taken as the one this send wrote.
        Dim Eml = New DirectoryInfo(Mail).GetFiles("*.eml").OrderBy(Function(f) f.LastWriteTime).Last()
        Assert.Equal(Before + 1, Directory.GetFiles(Mail, "*.eml").Length)
        Dim Text = File.ReadAllText(Eml.FullName)
        Assert.Contains("empleado@example.com", Text)
        ' The lowercased text is split on the attachment header. Skip(1) drops the body before the
        ' first attachment, and each remaining piece is cut at its carriage return. For example,
        ' "…filename=rfc_fkt5.pdf\r\n…" gives "rfc_fkt5.pdf".
        Dim Attachments = Text.ToLower().Split({"content-disposition: attachment; filename="}, StringSplitOptions.None).Skip(1).Select(Function(a) a.Substring(0, a.IndexOf(vbCr))).ToList()
        ' The expected names are EmisorRFC, "_", the series and the folio, with extension .pdf and
        ' then .xml, lowercased to match the split text.
        Assert.Equal({$"{Info.EmisorRFC}_FKT{Info.FolioNumber}.pdf", $"{Info.EmisorRFC}_FKT{Info.FolioNumber}.xml"}.Select(Function(n) n.ToLower()), Attachments)
    End Sub

    <Fact>
    Public Sub RestartSeries_StartsTheFoliosAgainFromOne()
        ' This first stamp makes sure FKR already holds a folio, so the next one cannot be folio
        ' 1.
        Timbrar("FKR")
        Assert.NotEqual(1, Timbrar("FKR").FolioNumber)
        Call New FK.CLS_SerieBAL().RestartSeries()
        Assert.Equal(1, Timbrar("FKR").FolioNumber)
    End Sub

    <Fact>
    Public Sub QRCode_IsBuiltForAStampedReceipt_AndDeleted()
        Dim Info = Timbrar("FKT")
        Dim QR As New FK.CLS_QRCodeBAL With {.ConnectionString = CONFIG.SystemConnectionString}
        Dim Png = QR.BuildAndInsertQRCode(Info)
        Dim Count = Function() CInt(SqlHelper.ExecuteScalar("select count(*) from efact_qrcode where comprobanteid = @id and comprobantebookid = @book", CONFIG.SystemConnectionString,
                                                          New Dictionary(Of String, Object) From {{"@id", Info.Id}, {"@book", Info.ComprobanteBookId}}))
        Assert.Equal(1, Count())
        ' Image.FromFile keeps the file open until the image is disposed. The Using block releases
        ' it before DeleteQRCode has to remove the file.
        Using Image = System.Drawing.Image.FromFile(Png)
            Assert.True(Image.Width > 0)
        End Using
        QR.DeleteQRCode(Info)
        Assert.Equal(0, Count())
        ' DeleteQRCode removes both the efact_qrcode row and the PNG whose path
        ' BuildAndInsertQRCode returned.
        Assert.False(File.Exists(Png))
    End Sub
End Class
