' Handles the ribbon actions that work on the receipts checked in the grid: viewing one receipt,
' sending receipts to the configured project, reloading their XML, and checking their status
' against SAT. Every action reads the checked rows from TempGridCheckMarksSelection through
' GetSelectedRow, casts each one to DataRowView, and pulls ComprobanteId, ComprobanteBookId or
' UUID from it. Long work either runs on a thread handed to the form's CallBack, or runs behind a
' wait form from SplashScreenManager1 or a Splash control. LoadGuardataConfiguration sets
' IdGuardataProject, and both send handlers do nothing unless that value is positive.
Imports DevExpress.XtraBars
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Namespace Forms
Partial Public Class xRNC140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Declarations"
#End Region

    ''' <summary>
    ''' Opens a modal detail dialog for exactly one checked receipt. With none checked it only shows
    ''' a message; with more than one it warns and clears the checks so the user must pick again.
    ''' </summary>
    Private Sub VerXML()
        Try
            'VALIDACION DE CANTIDAD DE REGISTROS SELECCIONADOS
            Dim cantrows = TempGridCheckMarksSelection.SelectedCount
            If cantrows = 0 Then
                MessageBox.Show("No se ha seleccionado ningun Recibo para Visualizar.")
                Exit Sub
            End If
            If cantrows > 1 Then
                MessageBox.Show(String.Format("Se ha seleccionado más de un Recibo para visualizar,{0}" &
                                        "Debe seleccionar únicamente un recibo a visualizar.{0}" &
                                        "No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TempGridCheckMarksSelection.ClearSelection()
                Exit Sub
            End If
            ' The earlier exits leave cantrows at exactly 1 here, so GetSelectedRow(0) is the only
            ' checked row.
            If cantrows > 0 Then
                Dim ComprobanteId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteId")
                Dim ComprobanteBookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("ComprobanteBookId")
                Dim BAL As New Facturak.BusinessLayer.CLS_ComprobanteBAL
                Dim _Comprobante As New Facturak.CLS_ComprobanteInfo
                _Comprobante.Id = ComprobanteId
                _Comprobante.ComprobanteBookId = ComprobanteBookId
                ' GetComprobante receives an object that carries only the two keys, and its result
                ' replaces that object; the dialog gets the returned instance.
                _Comprobante = BAL.GetComprobante(_Comprobante)
                Dim Form As New xFEC750010(_Comprobante)
                Form.StartPosition = FormStartPosition.CenterParent
                ' Modal to ParentForm, so this method does not return until the dialog closes.
                Form.ShowDialog(ParentForm)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & "")
            ' Any failure, including one inside the dialog, also clears the checks.
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Asynchronous send. It exits silently when IsGuardataActivate is set, when nothing is
    ''' checked, or when LoadGuardataConfiguration has not stored a positive project id.
    ''' </summary>
    Private Sub Send2GuardataBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles Send2GuardataBarButtonItem.ItemClick
        If IsGuardataActivate Then Exit Sub
        If TempGridCheckMarksSelection Is Nothing OrElse TempGridCheckMarksSelection.SelectedCount <= 0 OrElse IdGuardataProject <= 0 Then Exit Sub
        If MessageBox.Show($"¿Desea enviar al proyecto de guardata la(s) [{TempGridCheckMarksSelection.SelectedCount}] factura(s) seleccionada(s)?", "Seleccione una opción",
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' Builds one DTO per checked row with its three keys, in selection order; for example, 3
        ' checked rows give 3 DTOs.
        Dim lRecibosSelectDtoInfo = New List(Of MINETRA.Satelites.ReciboNETCore.EntityLayer.Dto.CLS_RecibosSelectDtoInfo)
        For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
            lRecibosSelectDtoInfo.Add(New MINETRA.Satelites.ReciboNETCore.EntityLayer.Dto.CLS_RecibosSelectDtoInfo With {
                               .ComprobanteId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId"),
                               .ComprobanteBookId = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId"),
                               .UUID = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("UUID")
                                            })
        Next
        Splash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Validating)
        SendRecibos2GuardataBAL = New MINETRA.Satelites.ReciboNETCore.BusinessLayer.SendToGuardata.CLS_SendRecibos2GuardataBAL With {
            .CallBack = CallBack
        }
        ' The send runs on a new Thread passed to CallBack.RunMethod, and the business object
        ' shares the form's CallBack. The lambda captures lRecibosSelectDtoInfo, so the list must
        ' not change after this call.
        CallBack.RunMethod(New Threading.Thread(Sub() SendRecibos2GuardataBAL.SendRecibos2Guardata(lRecibosSelectDtoInfo)))
    End Sub

    ''' <summary>
    ''' Synchronous variant of the send. It gets the project's connection data from the license
    ''' service, stores ConnectionString, asks for confirmation, then loads each checked receipt by
    ''' its keys. The inner Try reports errors; its Finally closes the wait form and refreshes the
    ''' grid. The outer Try catches errors raised inside that Finally.
    ''' </summary>
    Private Sub GuardataBarButtonItem_ItemClick_(sender As Object, e As ItemClickEventArgs)
        Try
            Try
                If IsGuardataActivate Then Exit Sub
                If TempGridCheckMarksSelection IsNot Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 AndAlso IdGuardataProject > 0 Then
                    ' obtener datos de conexion por serivicio
                    Dim chNet As New MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
                    chNet.LicenseServiceActive()
                    Dim Project = chNet.GetProject(IdGuardataProject)
                    ' ConnectionString is a form-level field, built from the project's server,
                    ' user, password and database.
                    ConnectionString = PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
                    Dim I2G As New MINETRA.Satelites.ReciboNET.Classes.CLS_Interface2Guardata
                    If Project IsNot Nothing AndAlso Project.Id > 0 Then
                        If MessageBox.Show($"¿Desea enviar al proyecto de guardata la(s) [{TempGridCheckMarksSelection.SelectedCount}] factura(s) seleccionada(s)?",
                                       "Seleccione una opción", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Dim count As Integer
                            ' The wait form stays open for the whole loop and is closed only in
                            ' the Finally block.
                            SplashScreenManager1.ShowWaitForm()
                            For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                Dim ComprobanteId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId")
                                Dim ComprobanteBookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                                Dim ReadedFile = $"Document{i}.xml"
                                Dim bal As New Facturak.BusinessLayer.CLS_ComprobanteBAL
                                Dim Comprobante As New Facturak.CLS_ComprobanteInfo
                                Comprobante.Id = ComprobanteId
                                Comprobante.ComprobanteBookId = ComprobanteBookId
                                Comprobante = bal.GetComprobante(Comprobante)
                            Next

                            MessageBox.Show($"{count} recibos enviados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        ' This exception is caught by the inner Catch and shown as an information
                        ' message, and the grid still refreshes.
                        Throw New Exception("No encontré la configuracion del proyecto de guardata.")
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                ' Runs on every exit from the inner Try, including the early Exit Sub and a "No"
                ' answer, so the grid is searched again each time.
                SearchSimpleButton.PerformClick()
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the general configuration. When it holds a positive IdGuardataProject, the id is
    ''' stored and the ribbon group is shown. Otherwise IsInGuardataGridColumn is disposed so the
    ''' grid drops that column. If the configuration is missing or its Id is not positive, nothing
    ''' changes and IdGuardataProject keeps its previous value.
    ''' </summary>
    Private Sub LoadGuardataConfiguration()
        Try
            Dim GeneralConfigBal = New MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_GeneralConfigBAL()
            GeneralConfigInfo = New MINETRA.Satelites.ReciboNETCore.EntityLayer.CLS_GeneralConfigInfo()
            GeneralConfigInfo = GeneralConfigBal.GetGeneralConfig()
            If GeneralConfigInfo IsNot Nothing AndAlso GeneralConfigInfo.Id > 0 Then
                If GeneralConfigInfo.IdGuardataProject > 0 Then
                    IdGuardataProject = GeneralConfigInfo.IdGuardataProject
                    GuardataRibbonPageGroup.Visible = True
                Else
                    IsInGuardataGridColumn.Dispose()
                End If
            End If
        Catch ex As Exception
            ' Errors are shown with the method name as a prefix and are not rethrown, so form
            ' loading continues.
            MessageBox.Show($"LoadGuardataConfiguration: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Recargar el xml 
    ''' </summary>
    Private Sub BarButtonItemReload_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemReload.ItemClick
        ' Copies the checked rows into a three-column DataTable (ComprobanteId, ComprobanteBookId,
        ' UUID) and passes it to ReloadedDataXML, which shares the form's CallBack.
        Try
            Splash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Reloading)
            Splash.Show($"Reloade {_ReloadXML} del xml", "")
            'VALIDACION DE CANTIDAD DE REGISTROS SELECCIONADOS
            Dim cant As Integer = 0
            Dim cantrows = TempGridCheckMarksSelection.SelectedCount
            ' The splash is already visible at this point, so it has to be hidden before the
            ' message box.
            If cantrows = 0 Then
                Splash.Hide()
                MessageBox.Show("No se ha seleccionado ninguna Factura para recargar.")
                Exit Sub
            End If
            If cantrows > 0 Then
                Dim dtcomp As New DataTable
                dtcomp.Columns.Add("ComprobanteId", GetType(Integer))
                dtcomp.Columns.Add("ComprobanteBookId", GetType(Integer))
                dtcomp.Columns.Add("UUID", GetType(String))
                Dim dr As DataRow
                For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    cant += 1
                    dr = dtcomp.NewRow()
                    dr("ComprobanteId") = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteId")
                    dr("ComprobanteBookId") = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("ComprobanteBookId")
                    dr("UUID") = CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("UUID")
                    dtcomp.Rows.Add(dr)
                Next
                Dim _comprecibobal As New MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_ComprobanteRecibo_BAL With {.CallBack = CallBack}
                _comprecibobal.ReloadedDataXML(dtcomp)
            End If
        Catch ex As Exception
            ' Splash can still be Nothing if the constructor at the top of the Try threw.
            If Splash IsNot Nothing Then Splash.Hide()
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Llamada de Validacion de Comprobantes en SAT
    ''' solo Esquema Vigente
    ''' </summary>
    Private Sub ValidaContraSATBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ValidaContraSATBarButtonItem.ItemClick
        ' Entry point for SAT validation. With nothing checked it shows a message; otherwise it
        ' delegates. Errors that ValidateEstatusOnSAT rethrows with its prefix are shown through
        ' MsgBox and appended to the log file together with the stack trace.
        Try
            Dim cantrows = TempGridCheckMarksSelection.SelectedCount
            If cantrows = 0 Then
                MessageBox.Show("No se ha seleccionado ningun Recibo para Validar.")
                Exit Sub
            End If
            If cantrows > 0 Then
                ValidateEstatusOnSAT()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile("ValidaContraSAT" & ex.Message & " " & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' For each checked UUID, loads the receipt and reads its total from the stored CFDI XML. It
    ''' then queries SAT with the issuer RFC, receiver RFC, total and UUID, copies the returned
    ''' status onto the receipt, and writes cancellations or reactivations back through the receipt
    ''' business layer. Receipts that are not found locally are skipped and counted nowhere.
    ''' </summary>
    Private Sub ValidateEstatusOnSAT()
        Dim WaitSplashManager As New SplashScreenManager(Me, GetType(WinForms.WaitForm1), False, False)
        Dim BAL As New Facturak.BusinessLayer.CLS_ComprobanteBAL
        Dim RBAL As New MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_ReciboBAL
        Dim ComprobanteInfo As New Facturak.CLS_ComprobanteInfo
        Dim canceladosSAT As Integer = 0
        Dim cacneladosSistema As Integer = 0
        Dim NoEncontrados As Integer = 0
        Try
            For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                ' Shows the wait form only on the first pass; it then stays open across
                ' iterations.
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                Dim UUID As String = (CType(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("UUID")).ToString
                ComprobanteInfo = BAL.GetComprobante(UUID)
                If ComprobanteInfo IsNot Nothing AndAlso ComprobanteInfo.Id > 0 Then
                    ' For example, the second of five checked rows shows "Validando 2 de 5".
                    SplashScreenManager1.SetWaitFormDescription(String.Format("Validando {0} de {1}", (i + 1).ToString, TempGridCheckMarksSelection.SelectedCount.ToString))
                    If ComprobanteInfo.IsCancelled Then
                        ' Counts receipts that were already cancelled locally before SAT is asked,
                        ' whatever SAT answers.
                        cacneladosSistema += 1
                    End If
                    Dim MyXmlDoc As New Xml.XmlDocument
                    Dim MyDataSet As New DataSet
                    MyXmlDoc.LoadXml(ComprobanteInfo.CFDXML)
                    Dim MyXmlReader As New Xml.XmlNodeReader(MyXmlDoc)
                    ' DataSet.ReadXml infers tables from the CFDI XML. The total is then taken
                    ' from the "total" column of the first row of the first inferred table.
                    MyDataSet.ReadXml(MyXmlReader)
                    Dim dt As New DataTable
                    dt = MyDataSet.Tables.Item(0)
                    Dim rws As DataRow
                    rws = dt.Rows(0)
                    ' The string is converted to Decimal implicitly with the current culture. A
                    ' missing column or unparsable text throws and ends the whole loop through the
                    ' Catch.
                    Dim total As Decimal = rws("total").ToString
                    Dim entity As Facturak.EntityObjects.CLS_CfdiStatusInfo
                    'Implementación SAT - Enero 2013 -- 
                    entity = Facturak.BusinessLayer.CLS_ComprobanteBAL.GetCfdiStatus(ComprobanteInfo.EmisorRFC,
                                                                                    ComprobanteInfo.ReceptorRfc,
                                                                                    total,
                                                                                    ComprobanteInfo.UUID)
                    Dim sEsCancelable As String

                    ' When GetCfdiStatus returns Nothing, the receipt is left unchanged and is not
                    ' counted in any total.
                    If entity IsNot Nothing Then
                        ' The update date is set on the in-memory object only.
                        ComprobanteInfo.FechaActualizacionSAT = Date.Now()
                        ' Estado is compared with the enum name text; the same test decides the
                        ' branch further down.
                        If entity.Estado = Facturak.CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado.ToString() Then
                            canceladosSAT += 1
                        End If
                        sEsCancelable = entity.EsCancelable
                        ' An empty string maps to Nulo instead of being parsed; any other value is
                        ' converted by GetEnumEsCancelable.
                        If entity.EsCancelable = "" Then
                            ComprobanteInfo.EsCancelable = Facturak.CLS_ComprobanteInfo.eEsCancelable.Nulo
                        Else
                            ComprobanteInfo.EsCancelable = Facturak.BusinessLayer.CLS_CancelacionCFDI.GetEnumEsCancelable(sEsCancelable)
                        End If

                        If entity.EstatusCancelacion = "" Then
                            ComprobanteInfo.EstatusCancelacion = Facturak.CLS_ComprobanteInfo.eEstatusCancelacion.Nulo
                        Else
                            ComprobanteInfo.EstatusCancelacion = Facturak.BusinessLayer.CLS_CancelacionCFDI.GetEnumEstatusCancelacion(entity.EstatusCancelacion)
                        End If

                        If entity.Estado = Facturak.CLS_ComprobanteInfo.eEstatusCancelacion.Cancelado.ToString() Then 'Cancelado

                            ComprobanteInfo.isCancelledSAT = True
                            ComprobanteInfo.IsCancelled = True
                            ' An existing cancellation date is kept; only an unset date
                            ' (Date.MinValue) is stamped with the current time.
                            If ComprobanteInfo.CancelledOn = Date.MinValue Then
                                ComprobanteInfo.CancelledOn = Date.Now
                            End If
                            Dim count = RBAL.SetComprobanteEmitidoVigenteRecibos(ComprobanteInfo)

                            ' Status update and sync run only when the write reports a positive
                            ' count of affected records.
                            If count > 0 Then
                                RBAL.UpdateStatusReciboCancelado(ComprobanteInfo.ComprobanteBookId, ComprobanteInfo.Id)
                                Dim GetSatelliteConfig = New MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL().GetSatellite("Guardata")
                                Dim Editor = New MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL()
                                RBAL.ActualizaEnGuardata(ComprobanteInfo)
                            End If
                        ElseIf entity.Estado.Trim().ToUpper().Equals("VIGENTE") Then
                            'cambiar el estatus a vigente sin importar lo que venga
                            If ComprobanteInfo.isCancelledSAT OrElse ComprobanteInfo.IsCancelled Then
                                ' Writes back only when one of the flags was set, so a receipt
                                ' that is already active locally is not rewritten.
                                ComprobanteInfo.isCancelledSAT = False
                                ComprobanteInfo.IsCancelled = False
                                Dim rta = RBAL.SetComprobanteEmitidoVigenteRecibos(ComprobanteInfo)
                            End If
                        Else
                            ' Any Estado other than cancelled or "VIGENTE" counts as not found in
                            ' SAT.
                            NoEncontrados += 1
                        End If
                    End If
                End If
            Next
            ' The wait form closes before the summary so the message box is not hidden behind it.
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            ' For example, with 3 checked receipts where one was already cancelled locally and SAT
            ' also reports it cancelled, the summary reads 1 cancelled in SAT, 1 in the system and
            ' 0 not found.
            MessageBox.Show("El proceso de valicación ha finalizado, se encontraron: " & vbCrLf &
             canceladosSAT.ToString & " " & "comprobantes cancelados en SAT." & vbCrLf &
             cacneladosSistema.ToString & " " & "comprobantes cancelados en el Sistema." & vbCrLf &
             NoEncontrados.ToString & " " & "comprobantes NO encontrados en el SAT." & vbCrLf,
             "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            ' Rethrows with the method name as a prefix; ValidaContraSATBarButtonItem_ItemClick
            ' shows and logs it.
            Throw New Exception($"ValidateEstatusOnSAT: {ex.Message}")
        Finally
            ' The checks are cleared after both success and failure.
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

End Class
End Namespace
