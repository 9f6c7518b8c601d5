''' <summary>
''' Importación de recibos (menu AAA): picks a batch of the import log (xRNC110010) or imports a new
''' file (xRNC130010), shows the batch's summary and generates its receipts: one CFDI with the
''' Nómina 1.2 complement per employee, stamped, stored and marked on the batch's eRecibos rows.
''' </summary>
Public Class xRNC100010
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents BitacoraSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Text = "Bitacora", .Dock = DockStyle.Top}
    Private WithEvents ImportSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Text = "Importar archivo", .Dock = DockStyle.Top}
    Private WithEvents GenerateSimpleButton As New DevExpress.XtraEditors.SimpleButton With {.Text = "Generar recibos", .Dock = DockStyle.Top}
    Private InformationPropertyGrid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}
    Protected SplashScreenManager1 As New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
    Private m_Bookdataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
    ''' <summary>
    ''' True blocks Generar recibos. A pick from the log copies its IsGenerated, a new import clears
    ''' it, and a generation run sets it to the log's Completo.
    ''' </summary>
    Private m_IsGenerated As Boolean

    Public Property Bookdataset As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
        Get
            Return m_Bookdataset
        End Get
        Set(value As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset)
            m_Bookdataset = value
        End Set
    End Property

    Public Sub New()
        Text = "Importacion de recibos"
        Size = New Size(600, 450)
        ' Docking is laid out from the last control in the collection back to the first. Bitacora
        ' lands on top with Import and Generate below it, and the grid, added first, fills what is
        ' left.
        Controls.AddRange(New Control() {InformationPropertyGrid, GenerateSimpleButton, ImportSimpleButton, BitacoraSimpleButton})
    End Sub

    Private Sub BitacoraSimpleButton_Click(sender As Object, e As EventArgs) Handles BitacoraSimpleButton.Click
        Using Bitacora As New xRNC110010
            ' Only an OK result replaces the batch, and cancelling keeps the current one.
            ' Bookdataset is read before Using disposes the dialog.
            If Bitacora.ShowDialog() = DialogResult.OK Then
                m_Bookdataset = Bitacora.Bookdataset
                m_IsGenerated = Bitacora.IsGenerated
                ShowInformation()
            End If
        End Using
    End Sub

    Private Sub ImportSimpleButton_Click(sender As Object, e As EventArgs) Handles ImportSimpleButton.Click
        Dim Import As Form = GetImportForm()
        Import.ShowDialog()
        ' Read by late binding, so any form GetImportForm returns must expose a readable
        ' Bookdataset property. It is read whatever the dialog result was.
        Dim Imported As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset = CallByName(Import, "Bookdataset", CallType.Get)
        ' Only the stored receipts of the new batch are generated, as the log hands them; a batch
        ' that stored none leaves the screen as it was.
        If Imported IsNot Nothing AndAlso Imported.HeaderTable.Rows.Count > 0 Then
            ' Rereads the batch from eRecibos by the IdBitacora of the first imported row. For
            ' IdBitacora 42 the filter is "IdBitacora = 42 and (procesado is null or procesado =
            ' 0)", which leaves out rows already processed.
            Dim Batch As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eRecibos", String.Format("IdBitacora = {0} and (procesado is null or procesado = 0)", Imported.HeaderTable.Rows(0)("IdBitacora")))
            If Batch.HeaderTable.Rows.Count = 0 Then Return
            m_Bookdataset = Batch
            m_IsGenerated = False
            ShowInformation()
        End If
    End Sub

    Private Sub GenerateSimpleButton_Click(sender As Object, e As EventArgs) Handles GenerateSimpleButton.Click
        Try
            ' This message, like any exception from GenerateRecibos, is shown as information.
            ' ShowInformation still runs afterwards, so the counts saved by a partial run appear.
            If m_Bookdataset Is Nothing OrElse m_IsGenerated Then
                Throw New Exception("Seleccione de la bitacora un registro con recibos por generar.")
            End If
            GenerateRecibos()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ShowInformation()
    End Sub

    Protected Overridable Function GetImportForm() As Form
        Return New xRNC130010
    End Function

    ''' <summary>
    ''' The summary of the chosen batch, read from its log entry.
    ''' </summary>
    Private Sub ShowInformation()
        If m_Bookdataset Is Nothing OrElse m_Bookdataset.HeaderTable.Rows.Count = 0 Then Return
        Dim Bitacora = New ReciboNETCore.BusinessLayer.CLS_BitacoraBAL().GetentityObject(CInt(m_Bookdataset.HeaderTable.Rows(0)("IdBitacora")))
        ' TotalaTimbrar is what the log still lacks: 10 receipts with 7 generated shows 3.
        InformationPropertyGrid.SelectedObject = New CLS_ImportInformation With {.NombreArchivo = Bitacora.NombreArchivo, .Descripcion = Bitacora.Descripcion,
            .NumRecibos = Bitacora.NumRecibos, .RecibosGenerados = Bitacora.NumRecinosGenerados, .Completo = Bitacora.Completo.ToString(),
            .TotalaTimbrar = (Bitacora.NumRecibos - Bitacora.NumRecinosGenerados).ToString()}
    End Sub

    ''' <summary>
    ''' Generates every unprocessed receipt of the batch (its rows of one NumEmpleado). A batch whose
    ''' payroll key is already on file is refused; a receipt that fails is counted and the run goes on,
    ''' and the failures are reported once the log is updated.
    ''' </summary>
    Public Sub GenerateRecibos()
        Dim ReciboBAL As New ReciboNETCore.BusinessLayer.CLS_ReciboBAL
        ' Only pending rows are taken, so a rerun after a partial failure stamps just the receipts
        ' that were not marked.
        Dim Rows = m_Bookdataset.HeaderTable.Select("procesado is null or procesado = 0")
        ' Every distinct payroll key is checked before anything is stamped. One refused key stops
        ' the whole run with no receipt generated and the log untouched.
        For Each ClaveNomina In Rows.Select(Function(Row) Row("ClaveNomina").ToString()).Distinct()
            If Not ReciboBAL.IsValid2Continue(ClaveNomina) Then Throw New Exception(String.Format("La clave de nomina {0} ya existe, no se generan sus recibos.", ClaveNomina))
        Next
        ' There is one group per employee number, in order of first appearance. RFCs holds the RFC
        ' of each group's first row, parallel to the groups.
        Dim Recibos = Rows.GroupBy(Function(Row) Row("NumEmpleado").ToString()).ToList()
        Dim RFCs As String() = Recibos.Select(Function(Recibo) Recibo.First()("RFC").ToString()).ToArray()
        Dim Emisor = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()
        ' Loads MOD_General.gGeneralConfig, whose RegimenFiscal the CFDI's Emisor takes.
        Call New Facturak.BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
        Dim Generados As Integer = 0, Errores As New List(Of String)
        SplashScreenManager1.ShowWaitForm()
        For Each Recibo In Recibos
            ' Progress is reported before each receipt with the count handled so far. The third
            ' receipt, after one success and one failure, passes "2" and 1 error.
            ReciboBAL.SetTiempoRestante(SplashScreenManager1, RFCs, (Generados + Errores.Count).ToString(), Errores.Count)
            Try
                Dim Comprobante = Stamp(ReciboBAL, Emisor, Recibo.ToArray())
                For Each Row In Recibo
                    ' Rows are marked and saved per receipt, so a receipt already stamped stays
                    ' recorded even if a later one fails.
                    Row("procesado") = 1
                    Row("ComprobanteId") = Comprobante.Id
                    Row("ComprobanteBookId") = Comprobante.ComprobanteBookId
                    Row("UUID") = Comprobante.UUID
                    Row("Series_Folios") = Comprobante.FolioSeries & Comprobante.FolioNumber
                    Row("Usuario") = LORVAVEX.EVRERA.GLOBAL.gUsuario.Login
                Next
                m_Bookdataset.Save()
                Generados += 1
                ' Generados is counted before this send. If the send throws, the receipt is
                ' counted both as generated and among the errors, while its rows stay marked.
                ReciboBAL.SendRecibo2Guardata(Comprobante.UUID)
            Catch ex As Exception
                Errores.Add(String.Format("{0}: {1}", Recibo.First()("RFC"), ex.Message))
            End Try
        Next
        SplashScreenManager1.CloseWaitForm()
        Dim BitacoraBAL As New ReciboNETCore.BusinessLayer.CLS_BitacoraBAL
        Dim Bitacora = BitacoraBAL.GetentityObject(CInt(m_Bookdataset.HeaderTable.Rows(0)("IdBitacora")))
        ' The log adds this run's count to earlier runs. With 10 pending and 2 failures it gains 8
        ' and Completo is False, so the form allows another run for the remaining 2.
        Bitacora.NumRecinosGenerados += Generados
        Bitacora.FechaGeneracion = Now
        Bitacora.Completo = (Errores.Count = 0)
        BitacoraBAL.Save(Bitacora)
        m_IsGenerated = Bitacora.Completo
        ' Thrown only after the log is saved, so the user sees the failures while the counts are
        ' already stored.
        If Errores.Count > 0 Then Throw New Exception(String.Format("Recibos sin generar: {0}{1}{2}", Errores.Count, vbCrLf, String.Join(vbCrLf, Errores)))
    End Sub

    ''' <summary>
    ''' Builds the receipt's CFDI 4.0 with its Nómina 1.2 complement and has it stamped and stored in
    ''' its eFact_Cfds book.
    ''' </summary>
    Protected Overridable Function Stamp(ByVal ReciboBAL As ReciboNETCore.BusinessLayer.CLS_ReciboBAL, ByVal Emisor As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo, ByVal Rows As DataRow()) As Facturak.CLS_ComprobanteInfo
        ' Receptor data come from the first row; within Stamp, the employee's other rows feed only
        ' GetNominaEntity.
        Dim Row = Rows(0)
        Dim Nomina = ReciboBAL.GetNominaEntity(Rows)
        ReciboBAL.CalcularTotales(Nomina)
        Dim Operacion As New Facturak.CLS_OperacionInfo With {.InvoiceDate = Today, .FechaFactura = Now}
        Operacion.Detalle.Add(New Facturak.CLS_OperacionDetalleInfo With {.ClaveUnidad = "ACT", .ClaveProdServ = "84111505", .ObjetoImp = "01"})
        Operacion.Receptor.Rfc = Row("RFC").ToString()
        Operacion.Receptor.RazonSocial = Row("RazonSocial").ToString()
        Operacion.Receptor.DomicilioFical.CodigoPostal = Row("CodigoPostal").ToString()
        Operacion.Receptor.UsoCFDI = "CN01"
        Operacion.Receptor.RegimenFiscalReceptor = "605"
        Operacion.ExpedidoEn.CodigoPostal = Emisor.CodigoPostal
        Dim Comprobante = ReciboBAL.Convert2ComprobanteNomina12V40(Operacion, Emisor, New List(Of CFDLib.Entities.Complementos.Nomina12.NominaEntity) From {Nomina})
        ' The row's Serie picks the series the stamped comprobante is stored under. Its Id, book,
        ' UUID and folio are what GenerateRecibos writes back to the rows.
        Return New Facturak.BusinessLayer.CLS_ComprobanteBAL().TimbrarComprobante(Comprobante, Row("Serie").ToString())
    End Function
End Class
