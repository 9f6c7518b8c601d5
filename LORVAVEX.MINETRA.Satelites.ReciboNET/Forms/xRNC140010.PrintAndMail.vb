' Adds printing, export, mailing and grid-display handlers to the xRNC140010 ribbon form for
' comprobantes. The rows checked in TempGridCheckMarksSelection drive the bulk actions. Bulk print
' loads each comprobante and makes sure its QR code exists. It then sends one Crystal Report
' covering every selected id to the chosen printer and deletes the QR codes afterwards. Bulk
' export passes the ids to a background thread. The public helpers print a single comprobante,
' cache its published .rpt file under eFactTMP in the current directory, or choose a mail route
' from the report type, and both print paths create the eFactTMP\RPT working folder on demand.
Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports LORVAVEX.PROCNASA.BusinessLayer

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Security.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Security.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.NET.EntityObjects

Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer

Namespace Forms
    Partial Public Class xRNC140010
        Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Facturasion"
#End Region

        ''' <summary>
        ''' Prints every checked comprobante as one "ReciboNomina" report. Selected rows are sorted
        ''' by the configured print order, each comprobante is completed if values are missing, and
        ''' its QR code is generated. The ids are joined into one comma-separated parameter, the
        ''' report is printed with the copy count from the print dialog, and the QR codes are
        ''' removed afterwards. Any failure shows a "PrintPDF:" message and clears the grid
        ''' selection.
        ''' </summary>
        Private Sub PrintPDFBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintPDFBarButtonItem.ItemClick
            Try
                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ninguna Recibo para imprimir.")
                    Exit Sub
                End If

                If TempGridCheckMarksSelection.SelectedCount > 0 Then
                    If MessageBox.Show("¿Desea imprimir los PDFs seleccionados?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                        ' Print to file, page ranges and selection are disabled, so the user can
                        ' only pick a printer (including network printers) and a copy count.
                        Dim Dialogo = New PrintDialog()
                        Dim NoCopias As String = ""
                        Dialogo.AllowPrintToFile = False
                        Dialogo.AllowSelection = False
                        Dialogo.AllowSomePages = False
                        Dialogo.PrintToFile = False
                        Dialogo.ShowHelp = False
                        Dialogo.ShowNetwork = True

                        If Dialogo.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' The copy count is kept as a string and checked again below before it
                            ' is used, so a cancelled dialog and a missing count lead to different
                            ' messages.
                            NoCopias = CStr(Dialogo.PrinterSettings.Copies)
                        Else
                            MessageBox.Show("No seleccionó una impresora.")
                            Exit Sub
                        End If

                        ' Working table that exists only to sort the selected rows. Its column
                        ' names must match the names stored in the general config print-order
                        ' fields.
                        Dim TempDT = New DataTable("Comprobantes")
                        TempDT.Columns.Add("ComprobanteId", GetType(Integer))
                        TempDT.Columns.Add("ComprobanteBookId", GetType(Integer))
                        TempDT.Columns.Add("Departamento", GetType(String))
                        TempDT.Columns.Add("NumEmpleado", GetType(Integer))
                        TempDT.Columns.Add("Nombre", GetType(String))
                        TempDT.Columns.Add("Sucursal", GetType(String))

                        Dim iComprobanteBookId As Integer

                        Dim ChosenGeneralConfig = New CLS_GeneralConfigBAL().GetGeneralConfig

                        ' Printing goes ahead only when the copy count parses as a positive
                        ' integer. Otherwise the user is told to enter a number of copies and
                        ' nothing is printed.
                        If Not String.IsNullOrWhiteSpace(NoCopias) AndAlso IsNumeric(NoCopias) AndAlso CInt(NoCopias) > 0 Then
                            For row As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                                ' Only the first four columns are filled from the selected grid
                                ' row, so Nombre and Sucursal stay empty in every row.
                                TempDT.Rows.Add(New Object() {TryCast(TempGridCheckMarksSelection.GetSelectedRow(row), DataRowView)("ComprobanteId"), TryCast(TempGridCheckMarksSelection.GetSelectedRow(row), DataRowView)("ComprobanteBookId"), TryCast(TempGridCheckMarksSelection.GetSelectedRow(row), DataRowView)("departamento"), TryCast(TempGridCheckMarksSelection.GetSelectedRow(row), DataRowView)("NumEmpleado")})
                            Next

                            ' The filter "0=0" matches every row, so Select is used here only for
                            ' sorting. For example, if the config holds "Departamento" and
                            ' "NumEmpleado", the sort expression becomes "Departamento asc
                            ' ,NumEmpleado asc".
                            Dim rows As DataRow() = TempDT.Select("0=0", String.Format("{0} asc ,{1} asc", ChosenGeneralConfig.PrintOrderPrincipal, ChosenGeneralConfig.PrintOrderSecondary))
                            Dim TempList = New List(Of Facturak.CLS_ComprobanteInfo)

                            Dim FacturasIds As String = String.Empty
                            ' Rows are handled in sorted order, so the id list handed to the
                            ' report keeps the configured print order.
                            For Each row As DataRow In rows

                                Dim iComprobanteId As Integer = CInt(row("ComprobanteId"))
                                iComprobanteBookId = CInt(row("ComprobanteBookId"))

                                Dim oComprobanteBAL = New Facturak.BusinessLayer.CLS_ComprobanteBAL()
                                Dim oComprobanteInfo As New Facturak.CLS_ComprobanteInfo()
                                oComprobanteInfo.Id = iComprobanteId
                                oComprobanteInfo.ComprobanteBookId = iComprobanteBookId

                                ' GetComprobante replaces the key-only object with the fully
                                ' loaded comprobante that the report and QR code need.
                                oComprobanteInfo = oComprobanteBAL.GetComprobante(oComprobanteInfo)

                                ' A comprobante with missing values is saved before printing,
                                ' passing DateTime.MinValue as the second argument.
                                If FaltanValoresEnComprobante(oComprobanteInfo) Then
                                    oComprobanteBAL.Save(oComprobanteInfo, DateTime.MinValue)
                                End If
                                ' Each loaded comprobante is kept so its QR code can be deleted
                                ' once printing has finished.
                                TempList.Add(oComprobanteInfo)


                                ' The QR code must exist before the report is loaded, so it is
                                ' built for every comprobante inside this loop.
                                QRcodeBAL.BuildAndInsertQRCode(oComprobanteInfo)

                                ' Builds the id list with no leading comma. For example, ids 15,
                                ' 22 and 37 produce "15,22,37".
                                If FacturasIds = String.Empty Then
                                    FacturasIds = iComprobanteId.ToString()
                                Else
                                    FacturasIds = String.Format("{0},{1}", FacturasIds, iComprobanteId)
                                End If

                            Next


                            Dim LocalReportBAL = New CLS_ReportBAL
                            ' The report is looked up by the fixed name "ReciboNomina". If it is
                            ' missing, the outer handler shows the error and the selection is
                            ' cleared.
                            Dim oReportInfo = LocalReportBAL.GetReport("ReciboNomina")

                            If oReportInfo Is Nothing Then
                                Throw New Exception("No se ha encontrado el reporte.")
                            End If


                            Dim ht As Hashtable = New Hashtable()
                            Dim ReportTitle As String = String.Empty

                            ht.Add("@ComprobanteId", FacturasIds)
                            ' iComprobanteBookId still holds the book id of the last row in sorted
                            ' order, and that single value is passed for the whole batch.
                            ht.Add("@ComprobanteBookId", iComprobanteBookId)
                            ht.Add("@Direction", 0)


                            ' The RPT subfolder is created first so that GetRPTFilePath under
                            ' eFactTMP has a place to work.
                            If Not Directory.Exists(String.Format("{0}\eFactTMP\RPT\", Environment.CurrentDirectory)) Then
                                Directory.CreateDirectory(String.Format("{0}\eFactTMP\RPT\", Environment.CurrentDirectory))
                            End If
                            ' LoadRPT binds the parameter table and the system connection string
                            ' to the report file that GetRPTFilePath resolves for this report id.
                            Dim crReport As ReportDocument = WinForms.eBook.CLS_Report.LoadRPT(LocalReportBAL.GetRPTFilePath(String.Format("{0}\eFactTMP\", Environment.CurrentDirectory), oReportInfo.Id), ht, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)



                            crReport.ExportOptions.ExportDestinationType = CrystalDecisions.[Shared].ExportDestinationType.DiskFile
                            crReport.ExportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.WordForWindows
                            crReport.ExportOptions.ExportFormatOptions = New CrystalDecisions.[Shared].PdfRtfWordFormatOptions()
                            ' The last assignment sets the export format type to
                            ' PortableDocFormat.
                            crReport.ExportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat

                            'Configuración de la impresora
                            Dim oPrinterSettings As Drawing.Printing.PrinterSettings
                            oPrinterSettings = New Drawing.Printing.PrinterSettings
                            ' The report is sent to the printer the user picked in the dialog.
                            crReport.PrintOptions.PrinterName = Dialogo.PrinterSettings.PrinterName

                            'Impresión del reporte 
                            Try
                            ' Arguments are the copy count, no collation, and start and end page
                            ' 0, which prints every page.
                            crReport.PrintToPrinter(CInt(NoCopias), False, 0, 0)
                            Finally
                            ' The finally block closes the report and removes the QR codes even if
                            ' PrintToPrinter throws. The outer catch then shows the print error.
                            crReport.Close()
                            crReport.Dispose()

                            'Borramos los códigos QR generados para cada factura, para no saturar la carpeta.
                            For Each comprobante In TempList
                                ' Each deletion has its own try, so one failing delete neither
                                ' stops cleanup of the rest nor replaces a print exception.
                                Try
                                    QRcodeBAL.DeleteQRCode(comprobante)
                                Catch ex As Exception
                                    'Swallow the exception.
                                End Try
                            Next
                            End Try

                            MessageBox.Show("Archivo(s) PDF impresos correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Debe especificar el número de copias a imprimir.")
                        End If
                        ' Rows and columns are cleared both after printing and when the copy count
                        ' is rejected.
                        TempDT.Rows.Clear()
                        TempDT.Columns.Clear()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show("PrintPDF: " & ex.Message)
                Me.TempGridCheckMarksSelection.ClearSelection()
            End Try
        End Sub

#Region "Invoices Grid"
        ''' <summary>
        ''' Highlights cancelled comprobantes in the invoices grid. Only real data rows are checked,
        ''' because group and special rows have negative handles. A row whose IsCanceled value is
        ''' true gets a salmon-to-seashell background.
        ''' </summary>
        Private Sub InvoicesGridView_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles InvoicesGridView.RowStyle

            Dim View As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

            If e.RowHandle >= 0 Then
                Dim bCancelado As Boolean = CBool(View.GetRowCellValue(e.RowHandle, View.Columns("IsCanceled")))
                If bCancelado Then
                    e.Appearance.BackColor = Color.Salmon
                    e.Appearance.BackColor2 = Color.SeaShell
                End If
            End If

        End Sub
#End Region

#Region "General Toolbar"

        ''' <summary>
        ''' Resets the invoices grid layout to its defaults through
        ''' CLS_Invoices.ClearDevexpressLayout. The bStart and bEnableEvents flags are lowered while
        ''' this runs. The finally block always sets both flags back to True and restores the
        ''' cursor, whether the reset succeeds or not.
        ''' </summary>
        Private Sub RestoredefaultBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RestoredefaultBarButtonItem.ItemClick

            Try
                If Me.bStart = True Then
                    Me.bStart = False
                    If Me.bEnableEvents = True Then
                        Me.bEnableEvents = False
                        Me.Cursor = Cursors.WaitCursor
                        Me.FormNameBarStaticItem.Caption = Me.Name

                        InvoiceFunctions = New ReciboNET.Classes.CLS_Invoices
                        InvoiceFunctions.ClearDevexpressLayout(Me, Me.InvoicesGridView)

                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                Me.bStart = True
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End Sub

        ''' <summary>
        ''' Exports the invoices grid as displayed to an Excel file and opens it.
        ''' </summary>
        Private Sub Export2ExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Export2ExcelBarButtonItem.ItemClick
            WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(Me.InvoicesGridControl)
        End Sub

        ''' <summary>
        ''' Collects the ComprobanteId and ComprobanteBookId of every checked row into a two-column
        ''' table and passes it, with a user-chosen folder, to PrepareRecibo. The finally block
        ''' closes the splash wait form if one is showing, including after an error or an early
        ''' exit.
        ''' </summary>
        Private Sub ExportPDFBarButtonItem_ItemClick_(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

            Try
                Dim RowCount As Integer = 0

                If TempGridCheckMarksSelection.SelectedCount = 0 Then
                    MessageBox.Show("No se ha seleccionado ninguna Factura para Exportar.")
                    Exit Sub
                End If

                If TempGridCheckMarksSelection.SelectedCount > 0 Then
                    If MessageBox.Show("¿Desea exportar los PDFs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Dim dialogo As New FolderBrowserDialog
                        dialogo.ShowDialog()
                        ' A cancelled folder dialog leaves SelectedPath empty, and that case is
                        ' handled as "no folder chosen".
                        Dim SelectedFolder As String = dialogo.SelectedPath

                        If SelectedFolder = "" Then
                            MessageBox.Show("No selecciono ningun directorio para guardar la información, favor de verificar")
                            Exit Sub
                        Else
                            ' A trailing backslash is added so the folder passed on always ends
                            ' with a separator.
                            SelectedFolder &= "\"
                        End If

                        Dim TempDT As New DataTable
                        TempDT.Columns.Add("ComprobanteId", GetType(Integer))
                        TempDT.Columns.Add("ComprobanteBookId", GetType(Integer))

                        ' RowCount ends equal to SelectedCount. For example, three checked rows
                        ' produce a table of three id pairs.
                        For row As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                            RowCount += 1

                            Dim TempRow = TempDT.NewRow()
                            TempRow("ComprobanteId") = TryCast(TempGridCheckMarksSelection.GetSelectedRow(row), DataRowView)("ComprobanteId")
                            TempRow("ComprobanteBookId") = TryCast(TempGridCheckMarksSelection.GetSelectedRow(row), DataRowView)("ComprobanteBookId")
                            TempDT.Rows.Add(TempRow)
                        Next

                        PrepareRecibo(TempDT, SelectedFolder)

                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message & "")
                Me.TempGridCheckMarksSelection.ClearSelection()
            Finally
                If SplashScreenManager1.IsSplashFormVisible = True Then
                    SplashScreenManager1.CloseWaitForm()
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Builds a worker thread that runs CLS_ComprobanteRecibo_BAL.PrepareReciboForExport on the
        ''' id table and target folder. The BAL shares this form's CallBack, and the thread is
        ''' handed to CallBack.RunMethod instead of being started here. The try only covers setting
        ''' the thread up, because exceptions raised inside the thread body are not caught by this
        ''' handler.
        ''' </summary>
        Private Sub PrepareRecibo(ByVal Data As DataTable, ByVal Path As String)
            Try
                Dim TempComp = New ReciboNETCore.BusinessLayer.CLS_ComprobanteRecibo_BAL
                TempComp.CallBack = Me.CallBack

                Dim TempSignComp = New Facturak.BusinessLayer.CLS_ComprobanteBAL
                Dim TempSignCompInfo = New Facturak.CLS_ComprobanteInfo
                Dim th = New Threading.Thread(Sub() TempComp.PrepareReciboForExport(Data, Path))

                CallBack.RunMethod(th)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Turns a month name into its number, ignoring case. For example, "Marzo" gives 3.
        ''' "february" also gives 2, and any unrecognised name gives 0.
        ''' </summary>
        Private Function GetMesNumber(ByVal MesName As String) As Integer
            Select Case MesName.ToLower
                Case "enero"
                    Return 1
                Case "febrero", "february"
                    Return 2
                Case "marzo"
                    Return 3
                Case "abril"
                    Return 4
                Case "mayo"
                    Return 5
                Case "junio"
                    Return 6
                Case "julio"
                    Return 7
                Case "agosto"
                    Return 8
                Case "septiembre"
                    Return 9
                Case "octubre"
                    Return 10
                Case "noviembre"
                    Return 11
                Case "diciembre"
                    Return 12
                Case Else
                    Return 0
            End Select
        End Function

        ''' <summary>
        ''' Chooses how to mail a comprobante from its report type. The type from the operation's
        ''' TipoComprobante is used first and is replaced by the print rule's type when that is set.
        ''' Mail is sent only when the result equals "Rpt", ignoring case, and SendByMail's result
        ''' is returned. Any other type returns 0. An exception stores its message in ErrorMessage
        ''' and also returns 0.
        ''' </summary>
        Public Function SendByMailSelector(ByVal ComprobanteInfo As Facturak.CLS_ComprobanteInfo) As Integer
            Dim iResult As Integer
            Try
                Dim ComprobanteBAL As New Facturak.BusinessLayer.CLS_ComprobanteBAL

                Dim PrintingRule = ComprobanteBAL.GetComprobantePrintRule(ComprobanteInfo)
                Dim ProductType As Facturak.CLS_TipoComprobanteInfo = New Facturak.CLS_TipoComprobanteBAL().GetTipoComprobante(ComprobanteInfo.OperationType)
                Dim ReportType As String = ""

                If ProductType IsNot Nothing Then
                    If Not String.IsNullOrWhiteSpace(ProductType.ReportType) Then ReportType = ProductType.ReportType
                End If

                If PrintingRule IsNot Nothing Then
                    If Not String.IsNullOrWhiteSpace(PrintingRule.ReportType) Then ReportType = PrintingRule.ReportType
                End If

                If String.Compare(ReportType, "Rpt", True) = 0 Then
                    Dim EstuderConfig = New CoreFoundation.Estuder.BusinessLayer.CLS_ClientConfiguration().GetConfig()
                    iResult = ComprobanteBAL.SendByMail(ComprobanteInfo, EstuderConfig, PrintingRule)
                End If

                Return iResult
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Sends the comprobante through SendReciboNomina with the three optional arguments as
        ''' Nothing and returns its result. An exception stores its message in ErrorMessage and
        ''' returns 0.
        ''' </summary>
        Public Function SendReciboNominaByRptDefault(ByVal ComprobanteInfo As Facturak.CLS_ComprobanteInfo) As Integer
            Try

                Dim iResult = New Facturak.BusinessLayer.CLS_ComprobanteBAL().SendReciboNomina(ComprobanteInfo, Nothing, Nothing, Nothing)
                Return iResult

            Catch ex As Exception
                ErrorMessage = ex.Message
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Returns the file name of the Crystal Report published for the comprobante's operation
        ''' type, keeping a local copy under eFactTMP. An OperationType of 0 or less returns ""
        ''' without lookup. A published attachment with no file name raises an exception that names
        ''' the operation type.
        ''' </summary>
        Public Function LookForRPTPublished(ByVal ComprobanteInfo As Facturak.CLS_ComprobanteInfo) As String

            Dim oReportFileLocation As String = ""

            Try
                ' The return value starts empty, so paths that do not reach an explicit Return
                ' give back "".
                LookForRPTPublished = ""

                If ComprobanteInfo.OperationType > 0 Then

                    Dim oBalFileAttach As New CLS_FileAttach() With {.ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}
                    Dim oFileAttach As CLS_FileAttachInfo = oBalFileAttach.GetFileAttach("eFact", ComprobanteInfo.OperationType, False)

                    If Not oFileAttach.FileName = "" Then


                        oReportFileLocation = String.Format("{0}\eFactTMP\", Environment.CurrentDirectory) & oFileAttach.FileName

                        If Not Directory.Exists(String.Format("{0}\eFactTMP\", Environment.CurrentDirectory)) Then
                            Directory.CreateDirectory(String.Format("{0}\eFactTMP\", Environment.CurrentDirectory))
                        End If

                        If Directory.Exists(String.Format("{0}\eFactTMP\", Environment.CurrentDirectory)) Then
                            Dim rptData As Byte()

                            ' A missing local copy is downloaded. An existing copy is kept only
                            ' when its byte length matches the stored FileSize. For example, a
                            ' 10,000-byte local file against a FileSize of 20,480 is downloaded
                            ' again.
                            If Not System.IO.File.Exists(oReportFileLocation) Then
                                rptData = oBalFileAttach.GetFileData(oFileAttach.Id)
                                CLS_FileAccess.WriteFile(oReportFileLocation, rptData)
                            ElseIf oFileAttach.FileSize > 0 Then
                                rptData = File.ReadAllBytes(oReportFileLocation)
                                If rptData IsNot Nothing AndAlso rptData.Length <> oFileAttach.FileSize Then
                                    rptData = oBalFileAttach.GetFileData(oFileAttach.Id)
                                    CLS_FileAccess.WriteFile(oReportFileLocation, rptData)
                                End If
                            End If

                            ' The name is returned only if the file really exists after the
                            ' download step.
                            If System.IO.File.Exists(oReportFileLocation) Then
                                Return oFileAttach.FileName
                            End If
                        Else
                            Throw New Exception("No fue posible crear el directorio temporal para el archivo de Crystal Reports.")
                        End If
                    Else
                        Throw New Exception(String.Format("No tiene un reporte de Crystal Reports publicado para este tipo de operación. Favor de ir a la sección de configuración a publicar un formato para este tipo de documento. {0}", ComprobanteInfo.OperationType))
                    End If

                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Prints one comprobante on the named printer with the given number of copies. Report
        ''' parameters are built from the comprobante, including the total written out in words.
        ''' When its CFDXML parses into tables, the certificate number and seal are read from the
        ''' first TimbreFiscalDigital row. Any failure is rethrown as a new exception with the same
        ''' message and the original as the inner exception.
        ''' </summary>
        Public Sub PrintPDF(ByVal ComprobanteInfo As Facturak.CLS_ComprobanteInfo, ByVal NombreImpresora As String, ByVal NoCopias As Integer)

            Try

                Dim LocalReportBAL = New CLS_ReportBAL
                Dim oReportInfo = LocalReportBAL.GetReport("ReciboNomina")

                If oReportInfo Is Nothing Then
                    Throw New Exception("No se ha encontrado el reporte.")
                End If


                Dim ht As Hashtable = New Hashtable()
                Dim ReportTitle As String = String.Empty

                ht.Add("@ComprobanteId", ComprobanteInfo.Id)
                ht.Add("@ComprobanteBookId", ComprobanteInfo.ComprobanteBookId)
                ht.Add("@RFC", ComprobanteInfo.ReceptorRfc)
                ' Total is converted to Double so that NumeroALetra can produce the amount written
                ' in words.
                ht.Add("@TotalEnLetras", Functions.NumeroALetra(Convert.ToDouble(ComprobanteInfo.Total)))

                Dim ds As DataSet = New DataSet("Comprobante")
                Dim reader As StringReader = New StringReader(ComprobanteInfo.CFDXML)

                ' An empty or whitespace CFDXML is not parsed, which leaves the DataSet with no
                ' tables and skips the stamp parameters below.
                If (reader IsNot Nothing _
                            AndAlso ComprobanteInfo.CFDXML.Trim() <> String.Empty) Then
                    ds.ReadXml(reader)
                End If

                If (ds IsNot Nothing AndAlso ds.Tables.Count > 0) Then
                    ' Once the XML has produced any table, the TimbreFiscalDigital table is
                    ' required. Without it, printing stops before the report is loaded.
                    If ds.Tables.Contains("TimbreFiscalDigital") Then
                        ht.Add("@CertificadoSAT", ds.Tables("TimbreFiscalDigital").Rows(0)("noCertificadoSAT"))
                        ht.Add("@TimbreDigital", ds.Tables("TimbreFiscalDigital").Rows(0)("selloSAT"))
                    Else
                        Throw New Exception("El xml no contiene el Timbre Fiscal Digital")
                    End If
                End If

                ht.Add("@Direction", 0)


                If Not Directory.Exists(String.Format("{0}\eFactTMP\RPT\", Environment.CurrentDirectory)) Then
                    Directory.CreateDirectory(String.Format("{0}\eFactTMP\RPT\", Environment.CurrentDirectory))
                End If
                ' Resolves the local .rpt path for the "ReciboNomina" report inside eFactTMP,
                ' after the RPT subfolder has been created.
                Dim strCrystalReportPath As String = LocalReportBAL.GetRPTFilePath(String.Format("{0}\eFactTMP\", Environment.CurrentDirectory), oReportInfo.Id)

                Dim QRBusiness = New Facturak.BusinessLayer.CLS_QRCodeBAL() With {.ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString}
                ' The QR code must exist before the report is loaded and printed. It is deleted
                ' once printing ends, whether it succeeds or not.
                Dim QRCodePath As String = QRBusiness.BuildAndInsertQRCode(ComprobanteInfo)

                Dim crReport As ReportDocument = WinForms.eBook.CLS_Report.LoadRPT(strCrystalReportPath, ht, PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)

                crReport.ExportOptions.ExportDestinationType = CrystalDecisions.[Shared].ExportDestinationType.DiskFile
                crReport.ExportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.WordForWindows
                crReport.ExportOptions.ExportFormatOptions = New CrystalDecisions.[Shared].PdfRtfWordFormatOptions()
                ' The last assignment sets the export format type to PortableDocFormat.
                crReport.ExportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat


                Dim oPrinterSettings = New Drawing.Printing.PrinterSettings
                crReport.PrintOptions.PrinterName = NombreImpresora

                'Impresión del reporte 
                Try
                ' Arguments are the copy count, no collation, and start and end page 0, which
                ' prints every page.
                crReport.PrintToPrinter(NoCopias, False, 0, 0)
                Finally
                crReport.Close()
                crReport.Dispose()

                ' Unlike the bulk print, a failure deleting the QR code here is not swallowed, so
                ' it reaches the outer catch and is rethrown.
                QRBusiness.DeleteQRCode(ComprobanteInfo)
                End Try
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
        End Sub


    End Class
End Namespace
