' Lets users preview, export, resend by email and cancel payroll receipts picked in the form's
' check-mark grid. Each action reads the receipt keys from the selected rows and loads the receipt
' through CLS_ComprobanteBAL. Before previewing or sending, it calls FaltanValoresEnComprobante to
' fill the amount in words and the stamp fields from the stored XML, and saves the receipt when
' that call returns True. Preview and PDF export build a QR code before rendering the
' "ReciboNomina" Crystal report and delete it afterwards. Both cancellation routines first ask for
' a motive and a substitution UUID through xFEC830010, then call CancelaComprobante for each
' receipt, which updates the local, receipt and optional Guardata records.
#Region "Imports"
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
#End Region

Namespace Forms
    Partial Public Class xRNC140010
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

        ''' <summary>
        ''' Renders one receipt to a PDF in Directorio. The file name joins EmisorRFC, Sucursal,
        ''' nEmpleado, FolioSeries, FolioNumber and FhaPago with underscores. For example, series
        ''' "N", number 7, branch "01", employee "15" and date text "X" give RFC_01_15_N_7_X.pdf.
        ''' Directorio is concatenated with no separator added, so it must already end with one. Any
        ''' failure reaches the caller wrapped in a new Exception with the original as inner
        ''' exception.
        ''' </summary>
        Public Sub ExportPDF(ByVal ComprobanteInfo As Facturak.CLS_ComprobanteInfo, ByVal Directorio As String, ByVal nEmpleado As String, ByVal FhaPago As String, ByVal Sucursal As String)
            Try
                'Exportar el PDF del Comprobante
                Dim BAL As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim ReportInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
                ' The report definition is looked up by the fixed name "ReciboNomina"; when no
                ' such report exists the method throws before any file or QR work happens.
                ReportInfo = BAL.GetReport("ReciboNomina")

                If ReportInfo Is Nothing Then
                    Throw New Exception("No se ha encontrado el reporte.")
                Else
                    Dim Parameters As New Hashtable
                    'Asignamos valores del Parametro para enviar al FOXCONTROL
                    Dim Criterio As String = String.Empty

                    ' The Hashtable keys are the report's named parameters; @ComprobanteId is
                    ' passed as text while @ComprobanteBookId keeps its own type, and @Direction
                    ' is always 0.
                    Parameters.Add("@ComprobanteId", ComprobanteInfo.Id.ToString())  'Pasamos Parametro de Criterio
                    Parameters.Add("@ComprobanteBookId", ComprobanteInfo.ComprobanteBookId)
                    Parameters.Add("@Direction", 0)
                    Dim ReportPath As String

                    'Verificamos si no existe la carpeta...
                    If Not IO.Directory.Exists(String.Format("{0}\eFactTMP\RPT\", Environment.CurrentDirectory)) Then
                        ' Both the folder created here and the base folder given to GetRPTFilePath
                        ' sit under Environment.CurrentDirectory, so they follow whatever the
                        ' process working directory is at call time.
                        IO.Directory.CreateDirectory(String.Format("{0}\eFactTMP\RPT\", Environment.CurrentDirectory))
                    End If
                    ReportPath = BAL.GetRPTFilePath(String.Format("{0}\eFactTMP\", Environment.CurrentDirectory), ReportInfo.Id)

                    '  Se construye el código QR y se actualiza en el registro del comprobante QR
                    Dim qrCodeExportBAL As New Facturak.BusinessLayer.CLS_QRCodeBAL
                    qrCodeExportBAL.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                    ' The QR code is built and stored on the receipt record before LoadRPT. The
                    ' matching DeleteQRCode runs in the inner Finally, so it also runs when Export
                    ' fails.
                    qrCodeExportBAL.BuildAndInsertQRCode(ComprobanteInfo)

                    Dim crReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = WinForms.eBook.CLS_Report.LoadRPT(ReportPath, Parameters, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    Dim FileName As String = ""
                    ' The name is assembled from properties of the loaded receipt, so
                    ' ComprobanteInfo must come from the database, not be a bare object holding
                    ' only its keys.
                    FileName = String.Format("{0}_{1}_{2}_{3}_{4}_{5}.pdf", ComprobanteInfo.EmisorRFC, Sucursal, nEmpleado, ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber, FhaPago)
                    Dim crDiskFileOptions As New CrystalDecisions.Shared.DiskFileDestinationOptions
                    crDiskFileOptions.DiskFileName = String.Format("{0}{1}", Directorio, FileName)

                    crReport.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                    crReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
                    crReport.ExportOptions.ExportFormatOptions = New CrystalDecisions.Shared.PdfRtfWordFormatOptions()
                    ' ExportFormatType is assigned twice; the later PortableDocFormat value is the
                    ' one in effect when Export runs, so the output file is a PDF.
                    crReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                    crReport.ExportOptions.DestinationOptions = crDiskFileOptions

                    Try
                    crReport.Export()
                    Finally
                    ' The Finally closes and disposes the report even when Export throws, so the
                    ' loaded report does not stay open after a failure.
                    crDiskFileOptions = Nothing

                    crReport.Close()
                    crReport.Dispose()

                    '   Se borra el código QR de la carpeta temporal

                    Try
                        ' Errors while deleting the QR code are swallowed so they cannot replace
                        ' the outcome of the export itself.
                        qrCodeExportBAL.DeleteQRCode(ComprobanteInfo)
                    Catch ex As Exception
                        'No es necesario informar, porque SE BORRRA AUTOMATICAMENTE
                    End Try
                    End Try


                End If
            Catch ex As Exception
                ' Any failure during export reaches the caller with its message and cause.
                Throw New Exception(ex.Message, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Loads every selected receipt and fills missing values, saving them when any were filled,
        ''' then builds a QR code for each. It then opens a single report preview covering all of
        ''' them through a comma-separated list of Ids, and afterwards deletes the QR codes. Any
        ''' error is shown in a message box and the grid selection is cleared.
        ''' </summary>
        Private Sub PreviewInvoice()
            Try
                'Validar se haya seleccionado algun Recibo
                If Me.TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ningún Recibo para Visualizar.")
                    Exit Sub
                End If

                Dim ComprobanteList As New List(Of Facturak.CLS_ComprobanteInfo)
                Dim SelectedList As String = String.Empty
                Dim MaestraBookId As Integer
                For i = 0 To Me.TempGridCheckMarksSelection.SelectedCount - 1
                    Dim ComprobanteId As Integer = TryCast(Me.TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ComprobanteId")
                    ' MaestraBookId is overwritten on every pass, so the report below receives the
                    ' book Id of the last selected row only.
                    MaestraBookId = TryCast(Me.TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ComprobanteBookId")
                    Dim comprobanteBAL As New Facturak.BusinessLayer.CLS_ComprobanteBAL
                    Dim ComprobanteInfo As New Facturak.CLS_ComprobanteInfo
                    ComprobanteInfo.Id = ComprobanteId
                    ComprobanteInfo.ComprobanteBookId = MaestraBookId
                    ' GetComprobante is given an object holding only Id and ComprobanteBookId and
                    ' returns the full receipt, which replaces the local variable.
                    ComprobanteInfo = comprobanteBAL.GetComprobante(ComprobanteInfo)

                    ' FaltanValoresEnComprobante fills gaps on the object itself (ByRef), so Save
                    ' persists those derived values along with the rest of the receipt.
                    If FaltanValoresEnComprobante(ComprobanteInfo) Then
                        'Se guarda la metadata en el Comprobante
                        comprobanteBAL.Save(ComprobanteInfo, Date.MinValue)
                    End If
                    ComprobanteList.Add(ComprobanteInfo)

                    '  Se construye el código QR y se actualiza en el registro del comprobante QR
                    QRcodeBAL.BuildAndInsertQRCode(ComprobanteInfo)

                    ' Builds the Id list for the report. For example, selected Ids 5, 9 and 12
                    ' give "5", then "5,9", then "5,9,12".
                    If SelectedList = String.Empty Then
                        SelectedList = ComprobanteId.ToString()
                    Else
                        SelectedList = String.Format("{0},{1}", SelectedList, ComprobanteId)
                    End If

                Next

                'Preview del Recibo
                Dim BAL As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
                Dim ReportInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
                ReportInfo = BAL.GetReport("ReciboNomina")

                If ReportInfo Is Nothing Then
                    Throw New Exception("No se ha encontrado el reporte.")
                Else
                    Dim Parameters As New ArrayList
                    'Asignamos valores del Parametro para enviar al FOXCONTROL
                    Dim Criterio As String = String.Empty

                    ' The ArrayList is positional, so the order id list, book Id, 0 must match the
                    ' report's parameter order.
                    Parameters.Add(SelectedList)  'Pasamos Parametro de Criterio
                    Parameters.Add(MaestraBookId)
                    Parameters.Add(0)

                    ' PerformReport receives the report Id with the parameter list; the QR codes
                    ' are deleted only after it returns.
                    Call (New WinForms.eBook.CLS_Report).PerformReport(ReportInfo.Id, Parameters, 0)

                    '  Se borran los códigos QR de la carpeta temporal
                    For Each CI As Facturak.CLS_ComprobanteInfo In ComprobanteList
                        Try
                            ' Each delete is wrapped on its own so one failure does not stop the
                            ' remaining QR codes from being removed.
                            QRcodeBAL.DeleteQRCode(CI)
                        Catch ex As Exception
                            'No es necesario informar, porque SE BORRRA AUTOMATICAMENTE
                        End Try
                    Next
                End If
            Catch ex As Exception
                ' The selection is cleared on error, so the user must check the rows again before
                ' retrying.
                MessageBox.Show(ex.Message & "")
                TempGridCheckMarksSelection.ClearSelection()
            End Try
        End Sub

        ''' <summary>
        ''' Verificamos si al Comprobante le faltan los atributos fundamentales para la publicación
        ''' </summary>
        ''' <param name="m_ComprobanteInfo">Comprobante a inspeccionar</param>
        ''' <returns>Nos indica si le encontramos valores faltantes al Comprobante</returns>
        ''' <remarks>Se debe de utilizar CUANDO EL COMPROBANTE SE OBTIENE DE LA BASE DE DATOS</remarks>
        Private Function FaltanValoresEnComprobante(ByRef m_ComprobanteInfo As Facturak.CLS_ComprobanteInfo) As Boolean

            ' bReturn becomes True as soon as any of the three checks finds an empty value, even
            ' when the XML holds no tables to fill it from.
            Dim bReturn As Boolean = False
            Dim ds As New DataSet("Comprobante")
            ' CFDXML is parsed into a DataSet whose tables take the XML element names. The stamp
            ' values are read below from the table named TimbreFiscalDigital.
            Dim xmlStream As System.IO.StringReader = New System.IO.StringReader(m_ComprobanteInfo.CFDXML)

            If (Not xmlStream Is Nothing) AndAlso m_ComprobanteInfo.CFDXML.Trim() <> String.Empty Then
                ' DTD processing is ignored and no resolver is set, so no external entity or DTD
                ' is fetched while reading. When CFDXML is blank, ds stays with zero tables.
                ds.ReadXml(System.Xml.XmlReader.Create(xmlStream, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Ignore, .XmlResolver = Nothing}))
            End If

            'Validamos que el monto se encuentre en letras
            If m_ComprobanteInfo.TotalEnLetras = "" Or m_ComprobanteInfo.TotalEnLetras = String.Empty Then
                bReturn = True
                ' The amount in words is derived from Total converted to Double by NumeroALetra.
                ' It is filled only when TotalEnLetras is empty.
                m_ComprobanteInfo.TotalEnLetras = CoreFoundation.eBook.BusinessLayer.Functions.NumeroALetra(CType(m_ComprobanteInfo.Total, Double))
            End If

            'Numero de CERTIFICADO DEL SAT
            If m_ComprobanteInfo.CertificadoSAT = "" Or m_ComprobanteInfo.CertificadoSAT = String.Empty Then
                bReturn = True
                ' With no tables, for example when CFDXML was blank, CertificadoSAT stays empty
                ' but the function still reports missing values.
                If (Not ds Is Nothing) AndAlso ds.Tables.Count > 0 Then
                    If ds.Tables.Contains("TimbreFiscalDigital") Then
                        ' Only the first row of TimbreFiscalDigital is read, taking its
                        ' noCertificadoSAT attribute.
                        m_ComprobanteInfo.CertificadoSAT = ds.Tables("TimbreFiscalDigital").Rows(0).Item("noCertificadoSAT")
                    Else
                        ' An XML that parsed into tables but has no TimbreFiscalDigital aborts the
                        ' check with an exception, and the calling action shows or reports the
                        ' message.
                        Throw New Exception("El xml no contiene el Timbre Fiscal Digital")
                    End If
                End If
            End If

            'Numero de CERTIFICADO DEL SAT TimbreDigital
            If (m_ComprobanteInfo.TimbreDigital = "" Or m_ComprobanteInfo.CertificadoSAT = String.Empty) Then
                bReturn = True
                If (Not ds Is Nothing) AndAlso ds.Tables.Count > 0 Then
                    If ds.Tables.Contains("TimbreFiscalDigital") Then
                        m_ComprobanteInfo.TimbreDigital = ds.Tables("TimbreFiscalDigital").Rows(0).Item("selloSAT")
                    Else
                        Throw New Exception("El xml no contiene el Timbre Fiscal Digital")
                    End If
                End If
            End If
            ' True tells the caller to save the receipt, because at least one field was found
            ' empty and may have been filled.
            Return bReturn
        End Function

        ''' <summary>
        ''' Resends the selected receipts after a Yes/No confirmation. Each receipt is loaded and
        ''' completed, its email is taken from the grid row and stored, and
        ''' SendReciboNominaByRptDefault sends it. Successes and failures are counted and failure
        ''' details collected, then one summary is shown. The Finally hides the progress bar and
        ''' clears the selection on every path, including the zero-selection exit and a No answer.
        ''' </summary>
        Private Sub ReEnviar()
            Try
                Dim DetalleErrores As String = ""
                Dim RecibosProcesados As Int32 = 0
                Dim MailEnviadosOK As Int32 = 0
                Dim ErrrorEnvio As Int32 = 0
                Dim _BAL As New Facturak.BusinessLayer.CLS_ComprobanteBAL
                If Me.TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ningun Recibo para Reenviar.")
                    Exit Sub
                End If

                'Pregunta si desea enviar la(s) Recibo(s) seleccionados
                If MessageBox.Show(String.Format("¿Desea enviar el(los) [{0}] recibo(s) seleccionada(s)?", Me.TempGridCheckMarksSelection.SelectedCount), "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim NomArchCompr As String = ""

                    XtraProgressControl1.Visible = True
                    XtraProgressControl1.BringToFront()
                    XtraProgressControl1.Reset()
                    ' The progress bar advances one step per selected row, so its maximum is the
                    ' selection count.
                    XtraProgressControl1.MaxValue = Me.TempGridCheckMarksSelection.SelectedCount
                    ' DoEvents lets the form repaint the progress bar while the loop runs on the
                    ' UI thread.
                    Application.DoEvents()

                    For i = 0 To Me.TempGridCheckMarksSelection.SelectedCount - 1

                        ' RecibosProcesados counts every receipt attempted, not only the successful ones.
                        RecibosProcesados = RecibosProcesados + 1

                        'Obtenemos el registro seleccionado
                        Dim ComprobanteId As Integer = TryCast(Me.TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ComprobanteId")
                        Dim ComprobanteBookId As Integer = TryCast(Me.TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ComprobanteBookId")
                        ' The Email column of the grid row wins over the stored address. It is set
                        ' on the object used for sending and written back through UpdateEmail
                        ' before the send.
                        Dim correo As String = TryCast(Me.TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("Email").ToString()

                        Dim ComprobanteInfo As New Facturak.CLS_ComprobanteInfo
                        ComprobanteInfo.Id = ComprobanteId
                        ComprobanteInfo.ComprobanteBookId = ComprobanteBookId
                        ComprobanteInfo = _BAL.GetComprobante(ComprobanteInfo)

                        If FaltanValoresEnComprobante(ComprobanteInfo) Then
                            'Se guarda la metadata en el Comprobante
                            _BAL.Save(ComprobanteInfo, Date.MinValue)
                        End If

                        ComprobanteInfo.Email = correo
                        Dim oReciboBAL As New CLS_ReciboBAL
                        oReciboBAL.UpdateEmail(ComprobanteId, ComprobanteBookId, correo)

                        ' NomArchCompr, series followed by number (for example "N" and 7 give
                        ' "N7"), only labels the receipt in the failure details.
                        NomArchCompr = ComprobanteInfo.FolioSeries.ToString() & ComprobanteInfo.FolioNumber.ToString()

                        'Proceso de Envio
                        Dim result As Int32 = SendReciboNominaByRptDefault(ComprobanteInfo)
                        If result > 0 Then
                            MailEnviadosOK = MailEnviadosOK + 1
                        Else
                            ErrrorEnvio = ErrrorEnvio + 1
                            ' The failure text comes from the form's ErrorMessage, which is
                            ' cleared right after so the next failure does not repeat this one's
                            ' text.
                            DetalleErrores = DetalleErrores & vbCrLf & "El recibo " & NomArchCompr & " no pudo ser enviada: " & Me.ErrorMessage
                            ErrorMessage = ""
                        End If
                        XtraProgressControl1.PerformStep()
                        Application.DoEvents()
                    Next

                    XtraProgressControl1.Visible = False
                    Dim msg As String = "Total de Recibos: " & RecibosProcesados.ToString()
                    msg = msg & vbCrLf & "Total de Recibos Enviados: " & MailEnviadosOK.ToString()
                    ' For example, 3 receipts with 2 sent show totals 3 and 2. The "NO Enviados"
                    ' line of 1 and the error details appear only when at least one failed.
                    If Not String.IsNullOrEmpty(DetalleErrores) AndAlso ErrrorEnvio > 0 Then
                        msg = msg & vbCrLf & "Total de Recibos NO Enviados: " & ErrrorEnvio.ToString()
                        msg = msg & vbCrLf & DetalleErrores
                    End If
                    MessageBox.Show(msg, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)


                End If
            Catch ex As Exception

                MessageBox.Show(ex.Message)

            Finally
                ' Runs after the summary, after an error message, and on the early exits, so the
                ' bar is never left visible.
                XtraProgressControl1.Visible = False
                Me.TempGridCheckMarksSelection.ClearSelection()
            End Try
        End Sub

        Public Sub CancelacionMultiple()
            ' The wait form manager is created before the Try so the Finally can close and dispose
            ' it on every path, including the early Exit Sub calls.
            Dim splashScreenManager As New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WinForms.WaitForm1), False, False)
            Try
                Dim _BAL As New Facturak.BusinessLayer.CLS_ComprobanteBAL
                If Me.TempGridCheckMarksSelection.SelectedCount = 0 Then
                    ' Nothing is cancelled and no dialog is shown when the grid has no checked
                    ' rows.
                    MessageBox.Show("No se ha seleccionado ninguna Recibo para Cancelar.", "Aviso")
                    Exit Sub
                End If

                'Pregunta si desea cancelar la(s) Recibo(s) seleccionados
                If MessageBox.Show(String.Format("Confirma que desea cancelar {0} Recibos de nómina?", Me.TempGridCheckMarksSelection.SelectedCount), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim intTotalComprobantesCanceladosEnSAT As Integer = 0
                    Dim CanceladoAhora As Boolean = False

                    Dim cancellationMotive As String
                    Dim substitutionUUID As String

                    Using frmCancelInfo As New xFEC830010
                        ' The motive and substitution UUID are asked once and applied to every
                        ' selected receipt; closing the dialog without OK ends the whole process.
                        If frmCancelInfo.ShowDialog() <> DialogResult.OK Then
                            MessageBox.Show("Proceso de cancelación de recibos cancelado por el usuario al no especificar un motivo.",
                                        "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        Else
                            cancellationMotive = frmCancelInfo.MotivoCancelacion
                            substitutionUUID = frmCancelInfo.UUID
                        End If
                    End Using

                    ' The wait form shows progress text while the progress control counts steps.
                    splashScreenManager.ShowWaitForm()
                    splashScreenManager.SetWaitFormCaption("Procesando cancelación")

                    Me.XtraProgressControl1.Visible = True
                    Me.XtraProgressControl1.BringToFront()
                    Me.XtraProgressControl1.Reset()
                    Me.XtraProgressControl1.MaxValue = Me.TempGridCheckMarksSelection.SelectedCount
                    For i = 0 To Me.TempGridCheckMarksSelection.SelectedCount - 1
                        'Obtenemos el registro seleccionado
                        Dim ComprobanteId As Integer = TryCast(Me.TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ComprobanteId")
                        Dim ComprobanteBookId As Integer = TryCast(Me.TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ComprobanteBookId")

                        Dim ComprobanteInfo As New Facturak.CLS_ComprobanteInfo
                        ComprobanteInfo.Id = ComprobanteId
                        ComprobanteInfo.ComprobanteBookId = ComprobanteBookId
                        ComprobanteInfo = _BAL.GetComprobante(ComprobanteInfo)

                        ' For example, the third of five receipts shows "Comprobante 3 de 5."
                        splashScreenManager.SetWaitFormDescription(String.Format("Comprobante {0} de {1}.", (i + 1), Me.TempGridCheckMarksSelection.SelectedCount))
                        Application.DoEvents()

                        ' Receipts already marked cancelled are sent again only when their version
                        ' is 3.2, 3.3 or 4.0; other cancelled receipts are skipped without a message.
                        If ComprobanteInfo.IsCancelled Then
                            '3.2 no se irá al PAC debido a que se canceló directamente en el SAT
                            If ComprobanteInfo.Version = "3.2" OrElse ComprobanteInfo.Version = "3.3" OrElse ComprobanteInfo.Version = "4.0" Then
                                If Me.CancelaComprobante(ComprobanteInfo, cancellationMotive, substitutionUUID) > 0 Then

                                    ' This counter includes receipts that were already marked
                                    ' cancelled locally, as well as ones cancelled in this run.
                                    intTotalComprobantesCanceladosEnSAT += 1

                                End If
                            End If

                        Else

                            If CancelaComprobante(ComprobanteInfo, cancellationMotive, substitutionUUID) > 0 Then
                                ' Only this branch sets CanceladoAhora, so the summary below
                                ' appears only if at least one receipt not yet cancelled was
                                ' cancelled now. Its count also includes receipts cancelled
                                ' through the branch above.
                                CanceladoAhora = True
                                intTotalComprobantesCanceladosEnSAT += 1


                            End If

                        End If
                        XtraProgressControl1.PerformStep()
                        Application.DoEvents()
                    Next

                    XtraProgressControl1.Visible = False

                    Dim generalConfigBAL = New Facturak.BusinessLayer.CLS_GeneralConfigBAL
                    ' The summary wording depends on the CFD version in the general configuration,
                    ' not on the versions of the receipts processed.
                    Dim generalConfigInfo = generalConfigBAL.LoadGeneralConfiguracion()
                    Dim reciboGeneralConfigBAL = New ReciboNETCore.BusinessLayer.CLS_GeneralConfigBAL
                    Dim reciboGeneralConfigInfo = reciboGeneralConfigBAL.GetGeneralConfig()

                    ' When CanceladoAhora is False the user gets no summary, even if some
                    ' receipts were cancelled in the branch above.
                    If CanceladoAhora Then
                        If generalConfigInfo.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.vers3_3 OrElse generalConfigInfo.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.vers3_2 OrElse generalConfigInfo.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.vers4_0 Then
                            ' The count shown is the total of successful CancelaComprobante calls
                            ' from both branches.
                            MessageBox.Show($"{intTotalComprobantesCanceladosEnSAT} Comprobantes CFDI Cancelados correctamente en el sistema y en el SAT", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Comprobante Cancelado correctamente en el sistema.", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                End If

            Catch ex As Exception
                ' The wait form is closed before the error box so the message is not shown while
                ' it is still open. The Finally checks visibility again, so it does not try to
                ' close it a second time.
                If splashScreenManager.IsSplashFormVisible Then
                    splashScreenManager.CloseWaitForm()
                End If
                MessageBox.Show(String.Format("CancelacionMultiple: {0}", ex.Message))
            Finally
                XtraProgressControl1.Visible = False

                If splashScreenManager.IsSplashFormVisible Then
                    splashScreenManager.CloseWaitForm()
                End If
                ' Dispose runs after CloseWaitForm, so the wait form is shut down before its
                ' manager is released.
                If splashScreenManager IsNot Nothing Then
                    splashScreenManager.Dispose()
                End If

            End Try
        End Sub

        ''' <summary>
        ''' Cancels receipts from a grid passed in by reference, which here hides the form's own
        ''' field of the same name. It reads the Num_Doc and BookId columns and writes the outcome
        ''' into each row's ResultMessage, IsCancelledSAT and CancelledOnSAT columns instead of
        ''' showing message boxes. Each row has its own Try, so a failure only sets that row's
        ''' ResultMessage and the loop continues.
        ''' </summary>
        Public Sub Cancelado(ByRef TempGridCheckMarksSelection As WinForms.Common.GridCheckMarksSelection)
            Dim cancellationMotive As String
            Dim substitutionUUID As String
            Using frmCancelInfo As New xFEC830010
                ' Without OK from the motive dialog no row is touched.
                If frmCancelInfo.ShowDialog() <> DialogResult.OK Then
                    MessageBox.Show("Proceso de cancelación de recibos cancelado por el usuario al no especificar un motivo.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    cancellationMotive = frmCancelInfo.MotivoCancelacion
                    substitutionUUID = frmCancelInfo.UUID
                End If
            End Using

            For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                Try
                    Dim BAL As New Facturak.BusinessLayer.CLS_ComprobanteBAL

                    Dim ComprobanteId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("Num_Doc")
                    Dim ComprobanteBookId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("BookId")
                    Dim ComprobanteInfo As New Facturak.CLS_ComprobanteInfo
                    ComprobanteInfo.Id = ComprobanteId
                    ComprobanteInfo.ComprobanteBookId = ComprobanteBookId
                    ' The version check uses the loaded receipt, so a failed load lands in the
                    ' row's ResultMessage through the Catch.
                    ComprobanteInfo = BAL.GetComprobante(ComprobanteInfo)

                    ' Only 3.2, 3.3 and 4.0 receipts are sent for cancellation; every other version
                    ' gets the message that no PAC call is needed.
                    If ComprobanteInfo.Version = "3.2" Or ComprobanteInfo.Version = "3.3" Or ComprobanteInfo.Version = "4.0" Then
                        ' When CancelaComprobante returns 0 (configuration version not handled, or
                        ' no cancellation XML returned) the row's columns are left as they were
                        ' and no message is written.
                        If Me.CancelaComprobante(ComprobanteInfo, cancellationMotive, substitutionUUID) > 0 Then
                            TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ResultMessage") = "Comprobante CFDI, Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & "  Cancelado correctamente en el SAT"
                            TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("IsCancelledSAT") = True
                            ' CancelledOnSAT takes the local clock time at the moment the grid row
                            ' is updated.
                            TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("CancelledOnSAT") = Now
                        End If
                    Else
                        TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ResultMessage") = "El Comprobante CFD, Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber & " ya está Cancelado. El comprobante es un CFD, no será necesario enviarse al PAC."
                    End If
                    Application.DoEvents()
                Catch ex As Exception
                    TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), System.Data.DataRowView).Item("ResultMessage") = ex.Message
                End Try

            Next

        End Sub

        ''' <summary>
        ''' Procedimiento para Cancelar un Comprobante CFDI Electronico
        ''' </summary>
        Private Function CancelaComprobante(ComprobanteInfo As Facturak.CLS_ComprobanteInfo, cancellationMotive As String, substitutionUUID As String) As Integer
            ' Returns 1 after a successful cancellation and 0 when the configured CFD version is
            ' not 3.0, 3.2, 3.3 or 4.0, or when CancelaCFDI returns blank text. A failure inside
            ' the cancellation, or a Nothing receipt, reaches the caller as an exception. The
            ' callers either show the message (CancelacionMultiple) or store it in the grid row
            ' (Cancelado).
            Try


                If ComprobanteInfo IsNot Nothing Then
                    Dim _DAO As New Facturak.CLS_ComprobanteDAO
                    Dim GeneralConfigInfo = (New Facturak.BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion
                    Dim SerieInfo = New Facturak.CLS_SerieInfo
                    Dim SerieBAL = New Facturak.BusinessLayer.CLS_SerieBAL

                    ' Receipts whose operation book is named eFact_SRecibidas09 look up the series
                    ' "Recibidas" instead of their own FolioSeries.
                    If (New CoreFoundation.eBOOK.BusinessLayer.CLS_Book).GetBookName(ComprobanteInfo.OperationBookId) = "eFact_SRecibidas09" Then
                        SerieBAL.GetSeriesBySerie("Recibidas")
                    Else
                        Call SerieBAL.GetSeriesBySerie(ComprobanteInfo.FolioSeries)
                    End If

                    Dim ComprobanteBAL As New Facturak.BusinessLayer.CLS_ComprobanteBAL
                    Dim intFilasActualizadasEnBaseDeDatosLocal = 0

                    ' The gate is the configured CFD version, which also admits 3.0. The callers
                    ' filter by each receipt's own Version before reaching here.
                    If GeneralConfigInfo.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.vers3_3 OrElse GeneralConfigInfo.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.vers3_2 OrElse GeneralConfigInfo.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.vers3_0 OrElse GeneralConfigInfo.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.vers4_0 Then
                        Try

                            ' A non-blank returned XML is the only success signal; blank text
                            ' leaves every record untouched and the function returns 0.
                            Dim xmlSolicitudCancel As String = ComprobanteBAL.CancelaCFDI(ComprobanteInfo, GeneralConfigInfo, cancellationMotive, substitutionUUID, True)
                            If Not String.IsNullOrWhiteSpace(xmlSolicitudCancel) Then
                                ComprobanteInfo.IsCancelled = True
                                ComprobanteInfo.CancelledOn = Now
                                ComprobanteInfo.SendToHub = False
                                ComprobanteInfo.MotivoSAT = cancellationMotive
                                ' These fields are set on the object before any database write, so
                                ' both UpdateStatusCancelado and the Guardata step see the motive,
                                ' the substitution UUID and the cancellation time.
                                ComprobanteInfo.FolioSustitucion = substitutionUUID

                                Try
                                    ' The Guardata copy is updated only when a project Id above 0
                                    ' is configured and automatic sending is on. Its connection
                                    ' string is built from the project data returned by the
                                    ' license service, and its record is found by the receipt
                                    ' UUID.
                                    If GeneralConfigInfo IsNot Nothing AndAlso GeneralConfigInfo.IdGuardataProject > 0 AndAlso GeneralConfigInfo.IsAutomaticSending2Guardata Then
                                        Dim licBAL As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy

                                        licBAL.LicenseServiceActive()
                                        Dim objProjectInfo = licBAL.GetProject(GeneralConfigInfo.IdGuardataProject)
                                        Dim ConnectionString As String
                                        ConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(objProjectInfo.EbookServer, objProjectInfo.EbookUser, objProjectInfo.EbookPassword, objProjectInfo.EbookDatabase)

                                        Dim gMaestraBAL As New CLS_gMaestraBAL With {.ConnectionString = ConnectionString}
                                        Dim gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(ComprobanteInfo.UUID)
                                        ' A record is marked Cancelado only when the UUID lookup
                                        ' returns one with an ID above 0.
                                        If gMaestraInfo IsNot Nothing AndAlso gMaestraInfo.ID > 0 Then
                                            gMaestraInfo.Cancelado = True
                                            gMaestraBAL.Save(gMaestraInfo, Nothing, Nothing)
                                        End If
                                    End If

                                Catch ex As Exception

                                End Try
                                ComprobanteInfo.isCancelledSAT = True
                                ComprobanteInfo.CancelledOnSAT = Now
                                ' The row count returned here is later overwritten by 1, so the
                                ' function reports success once CancelaCFDI returned XML, whatever
                                ' this update affected.
                                intFilasActualizadasEnBaseDeDatosLocal = _DAO.UpdateStatusCancelado(ComprobanteInfo)
                                'SE actualiza el status del comprobante
                                _DAO.UpdateStatusCanceladoOnSATCFDI(ComprobanteInfo)
                                Dim bal As New CLS_ReciboBAL()
                                ' The receipt table is marked cancelled by Id, book Id and
                                ' receiver RFC, after the receipt status updates.
                                bal.SetCancelledRecibo(ComprobanteInfo.Id, ComprobanteInfo.ComprobanteBookId, ComprobanteInfo.ReceptorRfc)

                                intFilasActualizadasEnBaseDeDatosLocal = 1
                            End If

                        Catch ex As Exception
                            ' The -1 is never returned because the exception is thrown right
                            ' after. Callers see the wrapped message, which includes the original
                            ' error text.
                            intFilasActualizadasEnBaseDeDatosLocal = -1
                            Throw New Exception($"No fue posible cancelar el CFDI directamente con el SAT. {ex.Message}.")
                        End Try
                    End If


                    Return intFilasActualizadasEnBaseDeDatosLocal
                Else
                    ' A Nothing receipt is reported as not found rather than failing on a property
                    ' access.
                    Throw New Exception("No se encontró el recibo que intenta cancelar.")
                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

    End Class
End Namespace
