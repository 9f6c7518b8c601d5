' Imports each semicolon-separated UUID from a source into the master invoice table and writes one
' log entry per UUID. For each UUID it loads the invoice, looks up payment form and method through
' its series and operation, and checks the master table inside a per-UUID transaction. An existing
' record is rebuilt and saved under its old ID. A new record is saved, its XML is written to a
' temporary file in the current directory, and that file feeds the invoice row, the extra books
' and the transferred and withheld tax rows. Failures are rolled back, collected by UUID in the
' returned table, and still logged.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.EVRERA.DataAccess
Namespace Classes
Public Class CLS_Interface2Guardata
    Inherits Facturak.Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
    Public Property ComplementosPagosImportados As String

    Sub New()

    End Sub
    ''' <summary>
    ''' Returns a Hashtable that holds only the failed UUIDs, each mapped to its error message, so
    ''' an empty table means every UUID was processed. Counter goes up by one per UUID that
    ''' finishes, whether it was updated or newly created. splashScreenManager is used only to show
    ''' the current step.
    ''' </summary>
    Public Function StartImportation(ListUUID As String, ConnectionString As String, splashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager, Origen As String, ByRef Counter As Integer) As Hashtable
        Try
            Dim Retorno As New Hashtable
            ' A trailing or doubled ';' produces an empty UUID, which is processed like any other.
            Dim AllUUID As String() = ListUUID.Split(";")
            Dim gMaestraBAL As New CLS_gMaestraBAL
            Dim gMaestraObject As CLS_gMaestraInfo
            Dim BitacoraBal As New CLS_BitacoraBAL
            Dim BitacoraObject As New CLS_BitacoraInfo
            Dim ComprobanteBal As New CLS_ComprobanteBAL
            Dim gComprobanteObject As New Facturak.Entity.CLS_gComprobanteInfo
            Dim gTrasladosBAL As New CLS_gTrasladosBAL
            Dim gRetencionesBAL As New CLS_gRetencionesBAL
            Dim gConfigBAL As New CLS_GeneralConfigBAL
            gConfigBAL.ConnectionString = ConnectionString
            Dim gConfig As New CLS_GeneralConfigInfo
            gConfig = gConfigBAL.GetGeneralConfig
            ' These six flags go to FillAdditionalBooks as an unnamed list, so reordering the Add
            ' calls changes which flag fills which slot.
            Dim AdditionalImporation As New List(Of Boolean)
            AdditionalImporation.Add(gConfig.AutoImportClient)
            AdditionalImporation.Add(gConfig.AutoImportSupplier)
            AdditionalImporation.Add(gConfig.AutoImportTrabajador)
            AdditionalImporation.Add(gConfig.AutoImportProducts)
            AdditionalImporation.Add(gConfig.AutoImportSupplierProducts)
            AdditionalImporation.Add(gConfig.AutoImportTrabajadorProducts)

            For Each UUID As String In AllUUID
                Dim ComprobanteObject As New Facturak.CLS_ComprobanteInfo
                ' The log object is reset on every pass so one UUID's log never carries over to
                ' the next.
                BitacoraObject = New CLS_BitacoraInfo
                ' Each UUID gets its own transaction, so one failure rolls back only that invoice.
                Dim SqlCommandWithTransaction As New CLS_SqlCommandWithTransaction(ConnectionString)
                Try

                    ComprobanteObject = GetComprobanteInfo(Origen, UUID)

                    If ComprobanteObject IsNot Nothing Then
                        Dim forma_de_pago As String = String.Empty
                        Dim metodo_de_pago As String = String.Empty
                        ' Any error in the series or operation lookup is swallowed, and payment
                        ' form and method then stay as empty strings instead of stopping the
                        ' import.
                        Try
                            Dim serie = New Facturak.BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(ComprobanteObject.FolioSeries)
                            If serie IsNot Nothing Then
                                Dim operacion = New Facturak.CLS_OperacionBAL().GetOperacion(serie, ComprobanteObject.OperationId)
                                If operacion IsNot Nothing Then
                                    forma_de_pago = operacion.FormaPago
                                    metodo_de_pago = operacion.MetodoPago
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                        'Verify if already exists
                        gMaestraObject = gMaestraBAL.GetEntityObjectsByUUID(UUID, SqlCommandWithTransaction)
                        ' A master record counts as existing only with a positive ID. A returned
                        ' object with ID 0 takes the new-record path.
                        If gMaestraObject IsNot Nothing AndAlso gMaestraObject.ID > 0 Then
                            splashScreenManager.SetWaitFormDescription("Ya existe el comprobante")
                            BitacoraObject = FillBitacoraObject(gMaestraObject)
                            BitacoraObject.Message = "Ya existe el comprobante"
                            UpdateComprobanteTable(ComprobanteObject, Origen, SqlCommandWithTransaction)
                            Dim Id As Integer
                            Id = gMaestraObject.ID
                            ' FillgMaestraObject builds a fresh object, so the existing ID is
                            ' saved first and put back so that Save is given the original record's
                            ' ID.
                            gMaestraObject = FillgMaestraObject(ComprobanteObject, Origen, ConnectionString)
                            gMaestraObject.ID = Id
                            gMaestraObject.FechaFacturacion = ComprobanteObject.InvoiceDate
                            gMaestraObject.FechaTimbrado = ComprobanteObject.FechaTimbrado
                            ' With an exchange rate above 1, amounts are divided by it. For
                            ' example, Total 2000 with Paridad 20 is stored as 100. A rate of 1 or
                            ' less stores the amounts unchanged.
                            If ComprobanteObject.Paridad > 1 Then
                                gMaestraObject.Total = ComprobanteObject.Total / ComprobanteObject.Paridad
                                gMaestraObject.Subtotal = ComprobanteObject.SubTotal / ComprobanteObject.Paridad
                                gMaestraObject.Iva = ComprobanteObject.Iva / ComprobanteObject.Paridad
                            Else
                                gMaestraObject.Total = ComprobanteObject.Total
                                gMaestraObject.Subtotal = ComprobanteObject.SubTotal
                                gMaestraObject.Iva = ComprobanteObject.Iva
                            End If
                            gMaestraObject.FormaDePago = forma_de_pago
                            gMaestraObject.MetodoDePago = metodo_de_pago

                            ' The update path saves only the master record. Invoice, tax and
                            ' additional-book rows are not rewritten here.
                            gMaestraBAL.Save(gMaestraObject, Nothing, SqlCommandWithTransaction)

                            SqlCommandWithTransaction.CommitTransaction()

                            Counter += 1
                            Application.DoEvents()
                        Else
                            splashScreenManager.SetWaitFormDescription("Guardando el comprobante")
                            UpdateComprobanteTable(ComprobanteObject, Origen, SqlCommandWithTransaction)
                            gMaestraObject = FillgMaestraObject(ComprobanteObject, Origen, ConnectionString)
                            gMaestraObject.FormaDePago = forma_de_pago
                            gMaestraObject.MetodoDePago = metodo_de_pago
                            ' The ID returned by Save becomes the key for the invoice row, the tax
                            ' rows and the log entry built next.
                            gMaestraObject.ID = gMaestraBAL.Save(gMaestraObject, Nothing, SqlCommandWithTransaction)
                            BitacoraObject = FillBitacoraObject(gMaestraObject)
                            Dim XmlDoc As New System.Xml.XmlDocument
                            XmlDoc.LoadXml(gMaestraObject.XML)
                            ' The stored XML is written to a fixed file name in the current
                            ' directory, so every new UUID reuses and overwrites the same file.
                            ' Later steps read it back from disk.
                            XmlDoc.Save(System.IO.Path.Combine(Environment.CurrentDirectory, "FacturaPDF.xml"))
                            ' CreategComprobanteObject takes a DataRow, so a one-column, one-row
                            ' table is built just to carry the file path.
                            Dim FilesTable As New DataTable
                            FilesTable.Columns.Add("FullFileName")
                            Dim FileRow As DataRow = FilesTable.NewRow
                            FileRow("FullFileName") = System.IO.Path.Combine(Environment.CurrentDirectory, "FacturaPDF.xml")
                            FilesTable.Rows.Add(FileRow)
                            gComprobanteObject = CLS_IoXMLBAL.CreategComprobanteObject(FileRow, gMaestraObject.ID, ComprobanteObject.Version, "")
                            ComprobanteBal.Save(gComprobanteObject, SqlCommandWithTransaction)
                            BitacoraObject = FillBitacoraObject(gMaestraObject)
                            ' The commit happens before the additional books and tax rows are
                            ' written. Those later writes use ConnectionString, not this
                            ' transaction, so they are not covered by the commit.
                            SqlCommandWithTransaction.CommitTransaction()
                            Dim AdditionalComponentsBAL As New CLS_AdditionalComponentsBAL With {.ConnectionString = ConnectionString}
                            AdditionalComponentsBAL.FillAdditionalBooks(Origen, System.IO.Path.Combine(Environment.CurrentDirectory, "FacturaPDF.xml"), AdditionalImporation)
                            ' Only the exact string "3.3" picks the 3.3 schema. Every other
                            ' version is parsed as 3.2.
                            If ComprobanteObject.Version = "3.3" Then
                                Dim Comprobante33 = Facturak.EntityObjects.cfdv3_3.Comprobante.LoadFromFile(CStr(FileRow("FullFileName")))
                                If Comprobante33.Impuestos.Traslados.Count > 0 Then
                                    Dim TrasladosList As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(FileRow, gMaestraObject.ID, "3.3")
                                    For Each TrasladoObject As CLS_gTrasladosInfo In TrasladosList
                                        gTrasladosBAL.Save(TrasladoObject, ConnectionString)
                                    Next
                                End If
                                If Comprobante33.Impuestos.Retenciones.Count > 0 Then
                                    Dim RetencionesList As List(Of CLS_gRetencionesInfo) = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(FileRow, gMaestraObject.ID, "3.3")
                                    For Each RetencionObject As CLS_gRetencionesInfo In RetencionesList
                                        gRetencionesBAL.Save(RetencionObject, ConnectionString)
                                    Next
                                End If
                            Else
                                Dim Comprobante32 = Facturak.EntityObjects.cfdv3_2.Comprobante.LoadFromFile(CStr(FileRow("FullFileName")))
                                If Comprobante32.Impuestos.Traslados.Count > 0 Then
                                    Dim TrasladosList As List(Of CLS_gTrasladosInfo) = CLS_IoXMLBAL.ImpuestosTrasladosComprobante(FileRow, gMaestraObject.ID, "3.2")
                                    For Each TrasladoObject As CLS_gTrasladosInfo In TrasladosList
                                        gTrasladosBAL.Save(TrasladoObject, ConnectionString)
                                    Next
                                End If
                                If Comprobante32.Impuestos.Retenciones.Count > 0 Then
                                    Dim RetencionesList As List(Of CLS_gRetencionesInfo) = CLS_IoXMLBAL.ImpuestosRetencionesComprobante(FileRow, gMaestraObject.ID, "3.2")
                                    For Each RetencionObject As CLS_gRetencionesInfo In RetencionesList
                                        gRetencionesBAL.Save(RetencionObject, ConnectionString)
                                    Next
                                End If
                            End If
                            ' The temporary file is deleted only after all readers of it have
                            ' finished. A failed delete goes to the outer per-UUID catch and is
                            ' recorded as that UUID's error.
                            Try
                                System.IO.File.Delete(System.IO.Path.Combine(Environment.CurrentDirectory, "FacturaPDF.xml"))
                            Catch ex As Exception
                                Throw ex
                            End Try
                            Counter += 1
                            Application.DoEvents()

                        End If
                    Else
                        Throw New Exception("No se ha podido obtener la información del comprobante.")
                    End If
                Catch ex As Exception
                    ' This runs for any failure on this UUID, including failures after the commit
                    ' on the new-record path.
                    If SqlCommandWithTransaction IsNot Nothing Then SqlCommandWithTransaction.RollBackTransaction()
                    Retorno(UUID) = ex.Message

                    ' Defaults are filled in only when no log entry was built from a master
                    ' record, which happens when the failure came before FillBitacoraObject. When
                    ' no invoice was loaded, FileName is left unset.
                    If BitacoraObject Is Nothing OrElse String.IsNullOrEmpty(BitacoraObject.Evento) Then

                        BitacoraObject.Evento = "Envío a Guardata"
                        BitacoraObject.FechaDeEvento = Now.Date
                        BitacoraObject.FechaImportacion = Now.Date
                        If ComprobanteObject IsNot Nothing Then BitacoraObject.FileName = ComprobanteObject.FolioSeries
                        BitacoraObject.IdgMaestra = 0
                        BitacoraObject.Origen = Origen
                        BitacoraObject.Usuario = LORVAVEX.EVRERA.GLOBAL.gUsuario.Login
                        BitacoraObject.XML = "0"
                    End If

                    ' The exception message replaces any earlier log message, such as the "already
                    ' exists" text.
                    BitacoraObject.Message = ex.Message
                Finally
                    ' The Finally block saves a log entry for every UUID, success or failure,
                    ' through its own BAL with the connection string, not the per-UUID
                    ' transaction.
                    Dim BitacoraObjectBAL As New CLS_BitacoraBAL
                    BitacoraObjectBAL.ConnectionString = ConnectionString
                    BitacoraObjectBAL.Save(BitacoraObject)
                    If SqlCommandWithTransaction IsNot Nothing Then SqlCommandWithTransaction.Dispose()
                End Try

            Next

            Return Retorno

        Catch ex As Exception
            ' Errors outside the per-UUID loop are rethrown as a new Exception that carries only
            ' the original message.
            Throw New Exception(ex.Message)
        End Try

    End Function
End Class
End Namespace
