' Shows the cancelled receipts (rows with IsCancelled=1) in a DevExpress grid and runs actions on
' the rows checked in it: retrying the SAT cancellation, previewing them in the ReciboNomina
' report, viewing one XML, exporting XML and PDF files, and showing or exporting the cancellation
' acknowledgement. Load reads permissions, binds the data and fills the motive lookup. Only then
' does it wrap GridView1 in a check-mark selection. Every action reads that selection row by row
' and reloads the full comprobante through num_doc and BookId. Most handlers share the global
' bEnableEvents flag as a re-entry guard. Preview and PDF export first fill missing stamp fields
' from the stored CFDI XML and save them, then insert a QR code for the report and delete it
' afterwards.
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms
Imports LORVAVEX.MINETRA.Satelites.ReciboNET.Classes
Imports LORVAVEX.MINETRA.Satelites.ReciboNET.Forms
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.PROCNASA.Classes
Imports LORVAVEX.PROCNASA.GLOBAL
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.Common

Public Class xRNC160010
    ''' <summary>
    ''' Check-mark selection over GridView1, created in Load after the data is bound.
    ''' GetSelectedRow(i), for i from 0 to SelectedCount - 1, yields the checked rows as DataRowView
    ''' because the grid is bound to a DataView.
    ''' </summary>
    Dim TempGridCheckMarksSelection As GridCheckMarksSelection
    Dim FacturakPermissions As CLS_PERMISOS
    Private InvoiceFunctions As Classes.CLS_Invoices
    ''' <summary>
    ''' Facturak-side invoice helper created in Load; the acuse buttons call it, so they rely on
    ''' Load having completed.
    ''' </summary>
    Private InvoiceFunctionsFK As eFacturasWinForms.CLS_Invoices
    ''' <summary>
    ''' Created with SystemConnectionString when the form is constructed. PreviewInvoice uses it to
    ''' insert and later delete a QR code per comprobante; ExportPDF builds its own instance
    ''' instead.
    ''' </summary>
    Dim QRcodeBAL As New CLS_QRCodeBAL With {.ConnectionString = SystemConnectionString}
    ''' <summary>
    ''' Order matters here: InvoiceFunctions and InvoiceFunctionsFK are created only at the end of
    ''' this handler. ConfigureMotiveLookUpEdit rethrows its errors, so a failure there skips
    ''' everything after it, including the selection, the layout and those CLS_Invoices instances.
    ''' </summary>
    Private Sub xRNC160010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadUserPermissions()
        Call InitData()
        Call ConfigureMotiveLookUpEdit()
        TempGridCheckMarksSelection = New GridCheckMarksSelection(GridView1)
        GridView1.ShowFindPanel()
        FormNameBarStaticItem.Caption = Name
        RestoreDevexpressLayout(Me, GridView1)
        InvoiceFunctions = New Classes.CLS_Invoices
        InvoiceFunctionsFK = New eFacturasWinForms.CLS_Invoices
    End Sub

    ''' <summary>
    ''' Retries the SAT cancellation of the checked comprobantes. It asks for confirmation, then for
    ''' a motive and UUID in xFEC830010, and calls CancelaCFDIRetry once per checked row. A row
    ''' whose call returns more than zero gets IsCancelledSAT = 1. Any other result shows that row's
    ''' series and folio, and the loop continues. The grid is reloaded at the end.
    ''' </summary>
    Private Sub RetryCancelBarLargeButtonItem_click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' bEnableEvents is a re-entry guard shared by the handlers. It is reset in Finally, so an
        ' exception or early exit does not leave the other buttons ignoring clicks.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            If MessageBox.Show("Los Comprobantes CFDI seleccionados, estan Cancelados en el sistema; ahora se reenviarán al PAC para que su registro en el SAT. ¿Desea continuar?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim xMotivoCancelacion As String
                Dim xUUID As String
                Using Xform As New eFacturasWinForms.Forms.xFEC830010
                    ' Declining the motive dialog exits the whole handler here; the Finally below
                    ' still restores the flag and the cursor.
                    If Xform.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                        MessageBox.Show("Proceso de cancelación de comprobantes cancelado por el usuario al no especificar un motivo.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    xMotivoCancelacion = Xform.MotivoCancelacion
                    xUUID = Xform.UUID
                End Using

                For i = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                    ' The grid holds only listing columns, so each row is reloaded by num_doc and
                    ' BookId. GetComprobante returns the full record that the retry needs.
                    Dim ComprobanteId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("num_doc")
                    Dim BookId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("BookId")
                    Dim ComprobanteBAL As New CLS_ComprobanteBAL
                    Dim ComprobanteInfo As New CLS_ComprobanteInfo
                    ComprobanteInfo.Id = ComprobanteId
                    ComprobanteInfo.ComprobanteBookId = BookId

                    ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                    If ComprobanteBAL.CancelaCFDIRetry(ComprobanteInfo, xMotivoCancelacion, xUUID, False) > 0 Then
                        ' Writing through the DataRowView changes the bound DataTable, so RowStyle
                        ' can repaint the row as cancelled in SAT before InitData replaces the
                        ' data source.
                        TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("IsCancelledSAT") = 1
                    Else
                        MessageBox.Show("Error en Comprobante: Serie: " & ComprobanteInfo.FolioSeries & " Folio: " & ComprobanteInfo.FolioNumber, "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Next
                MessageBox.Show("Proceso terminado.", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Call InitData()
            Else
                MessageBox.Show("Proceso NO llevado a cabo.", "Presione el boton para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("RetryCancelBarLargeButtonItem_click: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub bbtnExportarExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnExportarExcel.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            CLS_Excel.ExportAndOpenExcelFile(GridControl1)
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnExportarExcel_ItemClick: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Paints rows cancelled both locally and in SAT with a Salmon to SeaShell gradient; rows
    ''' cancelled only locally keep the default look. Negative row handles belong to non-data rows
    ''' such as group rows, which have no cells to read.
    ''' </summary>
    Private Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim view As GridView = DirectCast(sender, GridView)

        If (e.RowHandle >= 0) Then
            Dim isCancelled As Boolean = view.GetRowCellValue(e.RowHandle, view.Columns("isCancelled"))
            Dim isCancelledSAT As Boolean = view.GetRowCellValue(e.RowHandle, view.Columns("IsCancelledSAT"))

            If isCancelled Then
                If isCancelledSAT Then
                    e.Appearance.BackColor = Color.Salmon
                    e.Appearance.BackColor2 = Color.SeaShell
                End If
            End If
        End If
    End Sub

    Private Sub PreviewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        Call GridView1.ShowPrintPreview()
    End Sub

    Private Sub BuscarBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BuscarBarButtonItem.ItemClick
        Call GridView1.ShowFindPanel()
    End Sub

    ''' <summary>
    ''' This handler is the one wired to RetryCancelBarLargeButtonItem. It hands the checked rows to
    ''' xRNC140010.Cancelado and then clears the check marks. Both the empty-selection error and the
    ''' completion notice are raised as exceptions, so the single Catch shows each in one
    ''' MessageBox. Answering No ends without a message. Unlike most buttons, it does not use the
    ''' bEnableEvents guard.
    ''' </summary>
    Private Sub RetryCancelBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles RetryCancelBarLargeButtonItem.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor
            Using xform As New LORVAVEX.MINETRA.Satelites.ReciboNET.Forms.xRNC140010
                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    Throw New Exception("No se ha seleccionado ninguna Recibo para Cancelar.")
                End If
                If MessageBox.Show("Confirma que desea Renviar a cancelar los recibos seleccionados?", "Informacion", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    GridView1.OptionsView.ShowPreview = True
                    xform.Cancelado(TempGridCheckMarksSelection)
                    TempGridCheckMarksSelection.ClearSelection()
                    Throw New Exception("Proceso Terminado.")
                End If
            End Using
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ViewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ViewBarButtonItem.ItemClick
        ' Same guard pattern as the other buttons; all the work and its own error handling happen
        ' in PreviewInvoice.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            PreviewInvoice()
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnVistaPrevia_ItemClick: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prints the checked receipts in the ReciboNomina report, one report per book.
    ''' </summary>
    Private Sub PreviewInvoice()
        Try
            Dim comprobantesAExportar As New List(Of CLS_ComprobanteInfo)

            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ningún Recibo para Visualizar.")
                Exit Sub
            End If

            Dim BookId As Integer
            Dim Folios As New Dictionary(Of Integer, String)
            ' Each checked row is reloaded, completed and saved if stamp fields were missing, and
            ' given a QR code before any report runs. This way the stored data is already complete
            ' when the per-book reports are launched.
            For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                Dim ComprobanteId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("num_doc")
                BookId = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("BookId")
                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo
                ComprobanteInfo.Id = ComprobanteId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                ' FaltanValoresEnComprobante fills the empty fields in place through ByRef; Save
                ' persists them only when at least one field had been empty.
                If FaltanValoresEnComprobante(ComprobanteInfo) Then
                    ComprobanteBAL.Save(ComprobanteInfo, Date.MinValue)
                End If

                ' Kept so that every inserted QR code can be deleted after all reports have run.
                comprobantesAExportar.Add(ComprobanteInfo)

                QRcodeBAL.BuildAndInsertQRCode(ComprobanteInfo)

                ' Builds a comma-separated id list per book. For example, rows of one book with
                ' num_doc 15, 22 and 31 give "15,22,31".
                If Not Folios.ContainsKey(BookId) Then
                    Folios(BookId) = ComprobanteId.ToString()
                Else
                    Folios(BookId) = String.Format("{0},{1}", Folios(BookId), ComprobanteId)
                End If
            Next

            Dim ReportBAL As New CLS_ReportBAL
            ' Looked up once by name; its Id is reused for every book in the loop below.
            Dim ReportInfo As CLS_ReportInfo = ReportBAL.GetReport("ReciboNomina")

            If ReportInfo Is Nothing Then
                Throw New Exception("No se ha encontrado el reporte.")
            End If

            ' The report receives one BookId with the comma-joined ids of that book, so it runs
            ' once per book.
            For Each BookId In Folios.Keys
            ' The parameters are positional: the comma list of ids, then the BookId, then 0. For
            ' example, two books holding ids 15,22 and 40 give two runs, one with ("15,22", first
            ' book, 0) and one with ("40", second book, 0).
            Dim arParams As New ArrayList
            Dim OrderNumber As String = String.Empty
            arParams.Add(Folios(BookId))
            arParams.Add(BookId)
            arParams.Add(0)

            Dim Report As New CLS_Report
            Report.PerformReport(ReportInfo.Id, arParams, 0)
            Next

            ' Deletion errors are swallowed per item, so one failure does not stop the remaining
            ' QR codes from being removed.
            For Each comprobanteDeExport In comprobantesAExportar
                Try
                    QRcodeBAL.DeleteQRCode(comprobanteDeExport)
                Catch
                    'no es algo super crítico, por ende solo ignoramos el error y seguimos sin problema
                End Try
            Next

        Catch ex As Exception
            ' Any failure while loading, saving or reporting ends here and also clears the check
            ' marks, so the user must reselect the rows before trying again.
            MessageBox.Show(If(ex.Message, ""))
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub


    ''' <summary>
    ''' Fills TotalEnLetras, CertificadoSAT and TimbreDigital when they are empty. It returns True
    ''' if any of them was empty, even when nothing could be filled. The two stamp fields come from
    ''' the first row of the TimbreFiscalDigital table that DataSet.ReadXml builds from the CFDI
    ''' XML. With a blank CFDXML the DataSet has no tables and those fields stay unchanged. With XML
    ''' that parses but has no TimbreFiscalDigital element, an exception is thrown. CFDXML must not
    ''' be Nothing, because the StringReader constructor rejects a null string.
    ''' </summary>
    Private Function FaltanValoresEnComprobante(ByRef m_ComprobanteInfo As CLS_ComprobanteInfo) As Boolean
        FaltanValoresEnComprobante = False
        Dim ComprobanteDataSet As DataSet = New DataSet("Comprobante")
        Dim stringReader As StringReader = New StringReader(m_ComprobanteInfo.CFDXML)


        If stringReader IsNot Nothing Then
            If m_ComprobanteInfo.CFDXML.Trim <> String.Empty Then
                ComprobanteDataSet.ReadXml(stringReader)
            End If
        End If

        If (m_ComprobanteInfo.TotalEnLetras = "") Or (m_ComprobanteInfo.TotalEnLetras = String.Empty) Then
            FaltanValoresEnComprobante = True
            ' Example: a Total of 1250.5 is converted to Double and passed to NumeroALetra, and
            ' the returned text is stored as the amount in words.
            m_ComprobanteInfo.TotalEnLetras = Global.LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Functions.NumeroALetra(Convert.ToDouble(m_ComprobanteInfo.Total))
        End If
        If (m_ComprobanteInfo.CertificadoSAT = "") Or (m_ComprobanteInfo.CertificadoSAT = String.Empty) Then
            FaltanValoresEnComprobante = True
            If Not ComprobanteDataSet Is Nothing AndAlso ComprobanteDataSet.Tables.Count > 0 Then
                If ComprobanteDataSet.Tables.Contains("TimbreFiscalDigital") Then
                    ' ReadXml maps each element to a table and its attributes to columns, so
                    ' noCertificadoSAT and selloSAT are read as columns of the stamp element's
                    ' row.
                    m_ComprobanteInfo.CertificadoSAT = ComprobanteDataSet.Tables("TimbreFiscalDigital").Rows(0)("noCertificadoSAT")
                Else
                    Throw New Exception("El xml no contiene el Timbre Fiscal Digital")
                End If
            End If
        End If
        If (m_ComprobanteInfo.TimbreDigital = "") Or (m_ComprobanteInfo.CertificadoSAT = String.Empty) Then
            FaltanValoresEnComprobante = True
            If Not ComprobanteDataSet Is Nothing AndAlso ComprobanteDataSet.Tables.Count > 0 Then
                If ComprobanteDataSet.Tables.Contains("TimbreFiscalDigital") Then
                    m_ComprobanteInfo.TimbreDigital = ComprobanteDataSet.Tables("TimbreFiscalDigital").Rows(0)("selloSAT")
                Else
                    Throw New Exception("El xml no contiene el Timbre Fiscal Digital")
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Enables the retry button only when the user holds PERMIT10015 over Facturak. When no
    ''' permissions object comes back, the button keeps its designer state. Errors are shown rather
    ''' than rethrown, so Load goes on.
    ''' </summary>
    Private Sub LoadUserPermissions()
        Try
            Dim PermissionBAL As New CLS_PermissionBAL

            FacturakPermissions = PermissionBAL.GetUserPermissionsOverFacturak()

            If Not FacturakPermissions Is Nothing Then
                RetryCancelBarLargeButtonItem.Enabled = FacturakPermissions(CLS_PERMISOS.ePermissionType.PERMIT10015)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("LoadUserPermissions: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Binds the grid to the cancelled comprobantes through a DataView filtered to IsCancelled = 1
    ''' and sorted by series, then folio number. The added ResultMessage column starts empty on
    ''' every row. Edits made through the grid's DataRowView objects go straight into this
    ''' DataTable. On an error the message is shown and the previous data source stays bound.
    ''' </summary>
    Private Sub InitData()
        Try
            Dim ComprobanteReciboBAL As New CLS_ComprobanteRecibo_BAL

            Dim dtb As DataTable
            dtb = ComprobanteReciboBAL.GetComprobantesCancelados()
            dtb.Columns.Add("ResultMessage")
            Dim dtv As New DataView(dtb)
            dtv.RowFilter = "(IsCancelled=1)"
            'Identify Columns to Sort by
            dtv.Sort = "FolioSeries,FolioNumber"
            Me.GridControl1.DataSource = dtv

        Catch ex As Exception
            MessageBox.Show(If(ex.Message, ""))
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the isCancelled and IsCancelledSAT check boxes with images: a warning picture for
    ''' local cancellation and a check picture for SAT cancellation. If(caption, "") turns a Nothing
    ''' caption into an empty one.
    ''' </summary>
    Private Sub CreateImageColumn()

        Dim isValid As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        isValid.PictureChecked = My.Resources.Warning
        isValid.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        GridView1.Columns("isCancelled").ColumnEdit = isValid
        GridView1.Columns("isCancelled").Caption = If(GridView1.Columns("isCancelled").Caption, "")

        'Esta columna representa el estado del cliente en cuanto si el comprobante se cancelo en el sat o no...

        Dim isValidSAT As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        isValidSAT.PictureChecked = My.Resources.check
        isValidSAT.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined

        GridView1.Columns("IsCancelledSAT").ColumnEdit = isValidSAT
        GridView1.Columns("IsCancelledSAT").Caption = If(GridView1.Columns("IsCancelledSAT").Caption, "")
    End Sub
    ''' <summary>
    ''' Loads a saved grid layout named "v" plus the lower-cased form name from the temp directory.
    ''' For this form that gives TempDirectory\vxrnc160010.xml. It returns False when the file is
    ''' absent or loading fails, and the designer layout then stays.
    ''' </summary>
    Public Function RestoreDevexpressLayout(ParentForm As Form, ByVal gv As GridView) As Boolean
        Try
            Dim LayoutFile As String = String.Format("{0}\v{1}.xml", gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            If System.IO.File.Exists(LayoutFile) Then
                gv.RestoreLayoutFromXml(LayoutFile)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("RestoreDevexpressLayout" & ex.Message)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Opens the XML viewer for exactly one checked row. Checking more than one clears all check
    ''' marks and does nothing, so the user must choose again.
    ''' </summary>
    Private Sub VerXML()
        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ningún Recibo para visualizar.")
                Exit Sub
            End If

            If TempGridCheckMarksSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Se ha seleccionado más de una Factura para visualizar,{0}Debe seleccionar únicamente una factura a visualizar.{0}No se realizará ninguna acción.", vbNewLine), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TempGridCheckMarksSelection.ClearSelection()
                Exit Sub
            End If

            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                Dim ComprobanteId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("num_doc")
                Dim BookId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(0), DataRowView)("BookId")
                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim ComprobanteInfo As New CLS_ComprobanteInfo
                ComprobanteInfo.Id = ComprobanteId
                ComprobanteInfo.ComprobanteBookId = BookId
                ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                ' Shown modally and centred on the form's ParentForm, which owns it; the Using
                ' disposes the viewer once it closes.
                Using xfrm As New Forms.xFEC750010(ComprobanteInfo) With {.StartPosition = FormStartPosition.CenterParent}
                xfrm.ShowDialog(ParentForm)
                End Using

            End If
        Catch ex As Exception
            MessageBox.Show(If(ex.Message, ""))
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Exports one comprobante to Directorio as a PDF. Directorio must already end in a backslash,
    ''' because the file name is appended to it directly. Any failure reaches the caller with its
    ''' message and the original exception as the inner exception.
    ''' </summary>
    Public Sub ExportPDF(ByVal ComprobanteInfo As CLS_ComprobanteInfo, ByVal Directorio As String, ByVal nEmpleado As String, ByVal FhaPago As String)
        ' A local QR instance, so this public method does not depend on the form's QRcodeBAL field
        ' having been set up.
        Dim oQRCodeBAL As New CLS_QRCodeBAL With {.ConnectionString = SystemConnectionString}
        Dim rptInvoice As ReportDocument = Nothing
        Try
            Dim ReportBAL As New CLS_ReportBAL
            Dim ReportInfo As CLS_ReportInfo = ReportBAL.GetReport("ReciboNomina")

            If ReportInfo Is Nothing Then
                Throw New Exception("No se ha encontrado el reporte.")
            End If

            Dim Parameters As New Hashtable
            Dim GroupName As String = String.Empty

            ' The report gets the comprobante through these three named parameters, unlike
            ' PreviewInvoice, which passes a positional list.
            Parameters.Add("@ComprobanteId", ComprobanteInfo.Id.ToString)
            Parameters.Add("@ComprobanteBookId", ComprobanteInfo.ComprobanteBookId)
            Parameters.Add("@Direction", 0)


            ' Creates eFactTMP\RPT under the working directory, so the eFactTMP folder tree exists
            ' before its path is handed to GetRPTFilePath.
            If Not Directory.Exists(String.Format("{0}\eFactTMP\RPT\", Environment.CurrentDirectory)) Then
                Directory.CreateDirectory(String.Format("{0}\eFactTMP\RPT\", Environment.CurrentDirectory))
            End If

            Dim InvoiceReportPath As String = ReportBAL.GetRPTFilePath(String.Format("{0}\eFactTMP\", Environment.CurrentDirectory), ReportInfo.Id)
            ' The QR code must be in place before LoadRPT so the report can read it. It is deleted
            ' after the export, also when it fails, and a failed delete is ignored.
            oQRCodeBAL.BuildAndInsertQRCode(ComprobanteInfo)

            rptInvoice = CLS_Report.LoadRPT(InvoiceReportPath, Parameters, SystemConnectionString)
            Dim Choosen As String = ""
            ' The name is RFC_employee_series_folio_date.pdf. With RFC "ABC", an empty nEmpleado,
            ' series "R" and folio 15 it starts "ABC__R_15_", followed by FhaPago and ".pdf".
            Choosen = String.Format("{0}_{1}_{2}_{3}_{4}.pdf", ComprobanteInfo.EmisorRFC, nEmpleado, ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber, FhaPago)
            Dim crDiskFileDestinationOptions As New DiskFileDestinationOptions()
            Dim crFormatTypeOptions As New PdfRtfWordFormatOptions()
            crDiskFileDestinationOptions = New DiskFileDestinationOptions()
            crDiskFileDestinationOptions.DiskFileName = String.Format("{0}{1}", Directorio, Choosen)
            rptInvoice.ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
            rptInvoice.ExportOptions.ExportFormatType = ExportFormatType.WordForWindows
            rptInvoice.ExportOptions.ExportFormatOptions = crFormatTypeOptions
            ' The format type assigned last is the one used, so the file is written as PDF with
            ' the PdfRtfWordFormatOptions set just above.
            rptInvoice.ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
            rptInvoice.ExportOptions.DestinationOptions = crDiskFileDestinationOptions
            rptInvoice.Export()
            crDiskFileDestinationOptions = Nothing

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            ' Releases the loaded report even when the export failed; if LoadRPT itself failed,
            ' rptInvoice is still Nothing and this is skipped.
            If rptInvoice IsNot Nothing Then
            rptInvoice.Close()
            rptInvoice.Dispose()
            End If
            Try
                ' QR deletion runs in every case, and its errors are dropped so they cannot
                ' replace the export's own exception.
                oQRCodeBAL.DeleteQRCode(ComprobanteInfo)
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Binds the motive lookup used in the grid: Clave is the stored value and Descripcion the
    ''' shown text. Errors are rethrown with the method name prefixed, so they reach the Load
    ''' handler.
    ''' </summary>
    Private Sub ConfigureMotiveLookUpEdit()
        Try
            MotivoCancelacionRepositoryItemLookUpEdit.ValueMember = "Clave"
            MotivoCancelacionRepositoryItemLookUpEdit.DisplayMember = "Descripcion"

            Dim LocalBusiness As New Business.CLS_CFDIMotivoCancelacionBAL

            MotivoCancelacionRepositoryItemLookUpEdit.DataSource = LocalBusiness.GetSimpleHelpTable()
        Catch ex As Exception
            Throw New Exception(String.Format("ConfigureMotiveLookUpEdit : {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Passes the checked rows and this form to ShowAcuse. The status text, guard, cursor and check
    ''' marks are reset in Finally whatever the outcome.
    ''' </summary>
    Private Sub ShowAcuseBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowAcuseBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            SetProgramMessage("Intentando visualizar el Acuse de la factura...")
            InvoiceFunctionsFK.ShowAcuse(TempGridCheckMarksSelection, Me)

        Catch ex As Exception
            MessageBox.Show(String.Format("ShowAcuseBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            SetProgramMessage("")
            bEnableEvents = True
            Me.Cursor = Cursors.Default
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the acuse viewer, but ExportAcuseCancelado writes the cancellation
    ''' acknowledgement of each checked row.
    ''' </summary>
    Private Sub ExportarAcuseBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarAcuseBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            SetProgramMessage("Intentando exportar el Acuse xml de las facturas seleccionadas...")
            InvoiceFunctionsFK.ExportAcuseCancelado(TempGridCheckMarksSelection)

        Catch ex As Exception
            MessageBox.Show(String.Format("ExportarAcuseBarButtonItem_ItemClick: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            SetProgramMessage("")
            bEnableEvents = True
            Me.Cursor = Cursors.Default
            TempGridCheckMarksSelection.ClearSelection()
        End Try
    End Sub

    ''' <summary>
    ''' Wraps VerXML with the shared guard and a status message. VerXML shows its own errors, so
    ''' this Catch sees only failures outside it.
    ''' </summary>
    Private Sub VerXMLBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerXMLBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            SetProgramMessage("Intentando visualizar el XML de la factura...")
            VerXML()
        Catch ex As Exception
            MessageBox.Show(String.Format("XMLViewerBarButtonItem_ItemClick: {0}", ex.Message))
        Finally
            SetProgramMessage("")
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes the stored CFDI XML of each checked row to a chosen folder as
    ''' RFC_series_folio_date.xml. The date comes from CancelledOnSAT as yyyyMMdd, and the RFC from
    ''' the Emisor table of GetReportDataSource. A failure stops the loop at that row, keeps the
    ''' files already written and clears the check marks. The wait form is closed in Finally.
    ''' </summary>
    Private Sub ExportarXMLBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarXMLBarButtonItem.ItemClick
        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ninguna Factura para Exportar.")
                Exit Sub
            End If

            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("¿Desea exportar los XML seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim folder As FolderBrowserDialog = New FolderBrowserDialog()
                    ' A cancelled dialog is recognised only through an empty SelectedPath, which
                    ' stops the export before anything is written.
                    folder.ShowDialog()
                    Dim Directorio As String = folder.SelectedPath
                    If Directorio = "" Then
                        MessageBox.Show("No selecciono ningun directorio para guardar la información, favor de verificar")
                        Exit Sub
                    End If

                    Dim count As Integer = 0
                    ' The trailing backslash lets each file name be appended by plain
                    ' concatenation.
                    Directorio = String.Format("{0}\", Directorio)

                    SplashScreenManager1.ShowWaitForm()
                    SplashScreenManager1.SetWaitFormCaption("Exportando XML")
                    SplashScreenManager1.SetWaitFormDescription("...")

                    For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        count = count + 1
                        ' Progress text; for example, the third of seven checked rows shows "3 de
                        ' 7".
                        SplashScreenManager1.SetWaitFormDescription(String.Format("{0} de {1}", count, TempGridCheckMarksSelection.SelectedCount))
                        Dim ComprobanteId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("num_doc")
                        Dim BookId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("BookId")
                        Dim Fha As Date = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("CancelledOnSAT")
                        Dim CancelacionFha As String = Fha.ToString("yyyyMMdd")

                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        Dim ComprobanteInfo As New CLS_ComprobanteInfo
                        ComprobanteInfo.Id = ComprobanteId
                        ComprobanteInfo.ComprobanteBookId = BookId
                        ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                        Dim SeriesBAL = New CLS_SerieBAL
                        Dim SerieInfo As New CLS_SerieInfo
                        SerieInfo = SeriesBAL.GetSeriesBySerie(ComprobanteInfo.FolioSeries)

                        Dim ComprobanteDataSet As DataSet = ComprobanteBAL.GetReportDataSource(ComprobanteInfo, SerieInfo)
                        Dim xml As XmlDocument = New XmlDocument()
                        ' LoadXml parses the trimmed text and Save writes it back out, so a
                        ' malformed CFDXML fails here and ends the export.
                        xml.LoadXml(ComprobanteInfo.CFDXML.Trim)
                        Dim Choosen As String = ""
                        Choosen = String.Format("{0}_{1}_{2}_{3}.xml", ComprobanteDataSet.Tables("Emisor").Rows(0)("rfc"), ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber, CancelacionFha)
                        xml.Save(Directorio & Choosen)
                    Next
                    MessageBox.Show("Archivo(s) XML guardado(s) correctamente en: " & Directorio, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(If(ex.Message, ""))
            TempGridCheckMarksSelection.ClearSelection()
        Finally
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the XML export, with two differences. Each row is first completed by
    ''' FaltanValoresEnComprobante and saved when needed. It is then handed to ExportPDF with an
    ''' empty employee number and the SAT cancellation date as the date part of the name. A failure
    ''' stops the loop, keeps earlier files and clears the check marks.
    ''' </summary>
    Private Sub ExportarPDFBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarPDFBarButtonItem.ItemClick
        Try
            Dim count As Integer = 0
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ninguna Factura para Exportar.")
                Exit Sub
            End If

            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("¿Desea exportar los PDFs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim folder As FolderBrowserDialog = New FolderBrowserDialog()
                    folder.ShowDialog()
                    Dim Directorio As String = folder.SelectedPath
                    If Directorio = "" Then
                        MessageBox.Show("No selecciono ningun directorio para guardar la información, favor de verificar")
                        Exit Sub
                    End If

                    ' ExportPDF appends the file name to Directorio directly, so this trailing
                    ' backslash is required.
                    Directorio = String.Format("{0}\", Directorio)

                    SplashScreenManager1.ShowWaitForm()
                    SplashScreenManager1.SetWaitFormCaption("Exportando PDF")
                    SplashScreenManager1.SetWaitFormDescription("...")

                    For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        count = count + 1
                        SplashScreenManager1.SetWaitFormDescription(String.Format("{0} de {1}", count, TempGridCheckMarksSelection.SelectedCount))
                        Dim ComprobanteId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("num_doc")
                        Dim BookId As Integer = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("BookId")
                        Dim Fha As Date = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("CancelledOnSAT")
                        Dim CancelacionFha As String = Fha.ToString("yyyyMMdd")
                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        Dim ComprobanteInfo As New CLS_ComprobanteInfo
                        ComprobanteInfo.Id = ComprobanteId
                        ComprobanteInfo.ComprobanteBookId = BookId
                        ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                        If FaltanValoresEnComprobante(ComprobanteInfo) Then
                            ComprobanteBAL.Save(ComprobanteInfo, Date.MinValue)
                        End If
                        ExportPDF(ComprobanteInfo, Directorio, "", CancelacionFha)
                    Next
                    MessageBox.Show("Archivo(s) PDF guardado(s) correctamente en: " & Directorio, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(If(ex.Message, ""))
            TempGridCheckMarksSelection.ClearSelection()
        Finally
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

End Class
