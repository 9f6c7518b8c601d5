' Lists the receipts generated for a chosen month and year in a grid, and lets the user preview,
' resend, cancel, view XML, and export the XML or PDF of checked rows. Load sets the defaults,
' builds the check-mark selection helper, restores the grid layout and subscribes to the
' background callback. Later handlers depend on those objects existing. Most action handlers use
' bEnableEvents as a busy flag and restore the cursor and status message in Finally. Background
' progress arrives in CallBack_GralCallBack as step strings that drive the Splash display and
' TotalRecibos. The exports read key columns from each checked row, reload the comprobante through
' the business layer, and write one file per row into a folder the user picks.
Imports DevExpress.XtraEditors

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.Classes.CLS_DocumentViewer
Imports LORVAVEX.MINETRA.Satelites.eFacturasCore.BusinessLayer
Imports System.IO
Imports System.Xml
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.Data.Helpers
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Frames
Imports LORVAVEX.PROCNASA.BackgroundTask
Imports LORVAVEX.PROCNASA.Controls
Imports LORVAVEX.MINETRA.Satelites
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer

Namespace Forms
Partial Public Class xRNC140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Wait form used only by the two export handlers; each one closes it in Finally if it is still
    ''' visible.
    ''' </summary>
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' Backed by _ReloadXML, which Load reads once: BarButtonItemReload is shown only if the value
    ''' is not blank, so it must be set before the form loads.
    ''' </summary>
    Public Property ReloadXML As String
        Get
            Return _ReloadXML
        End Get
        Set(value As String)
            _ReloadXML = value
        End Set
    End Property

    ''' <summary>
    ''' Routes each background response by its StepCustom string; a step not listed here is silently
    ''' ignored. ERROR, FIND, FIN and FINXML hide the splash before showing their message box, so
    ''' the progress display does not stay over the dialog.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show(e.Response.MssgError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Splash.Hide()
                Case "MESSAGE"
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                ' Stored for later PROCESS steps, which divide by it to get a percentage, so this
                ' step should come first.
                Case "TOTALRECIBOS"
                    TotalRecibos = e.Response.IntValue
                Case "PROCESSXML"
                    Splash.Show("Información", e.Response.MssgDet)
                Case "FINXML"
                    Splash.Hide()

                    MessageBox.Show($"recibos enviados correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "PROCESS"
                    Splash.SetDescription(String.Format("{0}", e.Response.MssgDet, TotalRecibos))
                    ' Math.Max guards against a zero or unset total. For example, IntValue 3 with
                    ' TotalRecibos 8 gives 37.5, and Math.Round's default banker's rounding turns
                    ' that into 38. With TotalRecibos still 0, the divisor is 1 and the raw count
                    ' is used.
                    Dim Value As Double = (100 * e.Response.IntValue) / Math.Max(1, TotalRecibos)
                    Splash.SetProgressValue(Convert.ToInt32(Math.Round(Value)))
                Case "FIND"
                    Splash.Hide()
                    MessageBox.Show(e.Response.MssgDet, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "FIN"
                    Splash.Hide()
                    MessageBox.Show($"Archivo(s) PDF guardado(s) correctamente en: {e.Response.MssgDet}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Catch ex As Exception
            ' Wraps the error with the method name so the caller can tell where it came from.
            Throw New Exception($"CallBack_GralCallBack:{ex.Message}")
        End Try
    End Sub

    Private Sub PreviewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PreviewBarButtonItem.ItemClick
        InvoicesGridView.ShowPrintPreview()
    End Sub

    Private Sub seachrBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles seachrBarButtonItem.ItemClick
        InvoicesGridView.ShowFindPanel()
    End Sub

    ''' <summary>
    ''' Runs its setup only when both bStart and bEnableEvents are true. Finally resets both flags
    ''' to True and restores the cursor even if setup failed partway.
    ''' </summary>
    Private Sub xRNC140010_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            If bStart Then
                bStart = False
                If bEnableEvents Then
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor

                    FormNameBarStaticItem.Caption = Name
                    YearSpinEdit.EditValue = Now.Year
                    ' SelectedIndex is zero-based, so the current month number minus one selects
                    ' it; month 1 maps to index 0.
                    MonthComboBoxEdit.SelectedIndex = Now.Month - 1
                    LoadGuardataConfiguration()
                    InvoicesGridView.ShowFindPanel()

                    ' Later handlers dereference this selection helper (search clears it, exports
                    ' read it), so it has to be created here before any of them run.
                    TempGridCheckMarksSelection = New WinForms.Common.GridCheckMarksSelection(InvoicesGridView)
                    InvoiceFunctions = New Classes.CLS_Invoices
                    ' Restores the grid layout with the same helper that saves it in FormClosed.
                    InvoiceFunctions.RestoreDevexpressLayout(Me, InvoicesGridView)
                    CallBack = New CLS_BackgroundCallBack
                    AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack

                    ' Reload is hidden by default and shown only when ReloadXML carries a value.
                    BarButtonItemReload.Visibility = BarItemVisibility.Never

                    If Not String.IsNullOrWhiteSpace(_ReloadXML) Then
                        BarButtonItemReload.Visibility = BarItemVisibility.Always
                    End If


                End If
            End If
        Catch ex As Exception
            ' Load errors are shown to the user rather than rethrown, so the form still opens.
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bStart = True
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Saves the grid layout on close; this relies on InvoiceFunctions having been created in Load.
    ''' </summary>
    Private Sub xRNC140010_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        InvoiceFunctions.SaveDevexpressLayout(Me, InvoicesGridView)
    End Sub

    ''' <summary>
    ''' bEnableEvents is cleared while the action runs, so repeated clicks during the work fall
    ''' through and do nothing until Finally sets it back.
    ''' </summary>
    Private Sub ViewBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ViewBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Intentando visualizar el recibo...")
                PreviewInvoice()

            Catch ex As Exception
                MessageBox.Show($"ViewBarButtonItem_ItemClick: {ex.Message}")
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Validates the year and month, then replaces the grid's data source with the receipts
    ''' generated for that period.
    ''' </summary>
    Private Sub SearchSimpleButton_Click(sender As System.Object, e As System.EventArgs) Handles SearchSimpleButton.Click
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try

                Dim BalComprobante As New Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL
                Dim Year As Integer = Convert.ToInt32(YearSpinEdit.Value)
                ' Month is held as a string and compared numerically below through Visual Basic's
                ' implicit conversion.
                Dim Month As String = GetMesNumber(MonthComboBoxEdit.Text)
                ' The title is updated before validation, so it shows the chosen month even when
                ' the search is rejected.
                Me.Text = $"{"Recibos Generados"}  [{MonthComboBoxEdit.Text}]"

                ' Years up to 2008 are rejected: 2008 stops here, 2009 continues. Exit Sub inside
                ' Try still runs Finally, so the flags and cursor are restored.
                If Year <= 2008 Then
                    MessageBox.Show("Especifique un año valido dentro del rango [2009-2050]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                If Month <= 0 Then
                    MessageBox.Show("Especifique un mes dentro del rango [enero-diciembre]", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' The whole DataTable replaces the previous binding; rows from the earlier search
                ' are gone.
                Dim dt As DataTable = New ReciboNETCore.BusinessLayer.CLS_ReciboBAL().GetRecibosGenerated(Month, Year)

                InvoicesGridControl.DataSource = dt
            Catch ex As Exception
                MessageBox.Show($"SearchSimpleButton_Click: {ex.Message}")
            Finally
                ' Clears the check marks after every search, including failed or rejected ones, so
                ' the selection never points at rows from a replaced data source.
                TempGridCheckMarksSelection.ClearSelection()
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Resends the checked receipts through ReEnviar under the same busy-flag pattern.
    ''' </summary>
    Private Sub ReEnviarBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReEnviarBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Intentando reenviar los recibos seleccionadas...")
                ' Moves focus forward so any active editor loses focus before ReEnviar runs.
                ProcessTabKey(True)

                ReEnviar()

            Catch ex As Exception
                MessageBox.Show($"ReSendBarButtonItem_ItemClick: {ex.Message}")
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' After CancelacionMultiple, Finally re-runs the search to refresh the grid.
    ''' </summary>
    Private Sub CancelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CancelBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try

                CancelacionMultiple()

            Catch ex As Exception
                MessageBox.Show($"CancelBarButtonItem_ItemClick: {ex.Message}")
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
                ' This must come after bEnableEvents is set back to True; otherwise the search
                ' handler's guard would skip the refresh.
                SearchSimpleButton.PerformClick()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opens the selected receipt's XML through VerXML under the busy-flag pattern.
    ''' </summary>
    Private Sub VerXMLBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles VerXMLBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor

            Try
                SetProgramMessage("Intentando visualizar el XML del recibo...")
                VerXML()
            Catch ex As Exception
                MessageBox.Show($"XMLViewerBarButtonItem_ItemClick: {ex.Message}")
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the stored CFDI XML of each checked row to a folder chosen by the user, naming each
    ''' file from the issuer RFC, branch, employee number, folio and payment date.
    ''' </summary>
    Private Sub ExportXMLBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportXMLBarButtonItem.ItemClick
        Try
            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ningun Recibo para Exportar.")
                Exit Sub
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("¿Desea exportar los XML seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim carpeta As New FolderBrowserDialog
                    ' The dialog result is not checked. With no preset path, cancelling leaves
                    ' SelectedPath empty, which the check below catches.
                    carpeta.ShowDialog()
                    Dim path As String = carpeta.SelectedPath
                    carpeta.Dispose()

                    If path = "" Then
                        MessageBox.Show("No selecciono ningun directorio para guardar la información, favor de verificar")
                        Exit Sub
                    End If

                    Dim count As Integer = 0
                    ' A trailing separator is appended so file names can be joined by plain
                    ' concatenation.
                    path = path & "\"
                    SplashScreenManager1.ShowWaitForm()
                    SplashScreenManager1.SetWaitFormCaption("Exportando XML")
                    SplashScreenManager1.SetWaitFormDescription("...")
                    Dim BalComprobante As Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL
                    ' rowHandle is a position within the checked selection, from 0 to
                    ' SelectedCount - 1, not a grid row handle.
                    For rowHandle As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1

                        count = count + 1
                        SplashScreenManager1.SetWaitFormDescription($"{count} de {TempGridCheckMarksSelection.SelectedCount}")
                        ' Each checked row must carry ComprobanteId, ComprobanteBookId,
                        ' NumEmpleado, FechaPago and Sucursal. A missing column or an
                        ' unconvertible value throws and ends the whole export in Catch.
                        Dim ComprobanteId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("ComprobanteId")
                        Dim ComprobanteBookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("ComprobanteBookId")
                        Dim Comp As Satelites.Facturak.CLS_ComprobanteInfo
                        Dim numemp As String = CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("NumEmpleado")
                        ' The payment date is formatted as eight digits (year, month, day) for use
                        ' in the file name.
                        Dim fecha As String = CDate(CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("FechaPago")).ToString("yyyyMMdd")
                        Dim sucursal As String = CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("Sucursal").ToString.Trim()

                        'Construir el CFDI###################################################################################
                        BalComprobante = New Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL
                        Comp = New Satelites.Facturak.CLS_ComprobanteInfo
                        Comp.Id = ComprobanteId
                        Comp.ComprobanteBookId = ComprobanteBookId
                        ' GetComprobante is given a stub with only the two keys, and its return
                        ' value replaces the stub with the loaded record.
                        Comp = BalComprobante.GetComprobante(Comp)

                        Dim BalSerie As New Satelites.Facturak.BusinessLayer.CLS_SerieBAL
                        Dim Serie As New Satelites.Facturak.CLS_SerieInfo
                        ' The series record is looked up by the comprobante's folio series,
                        ' because GetReportDataSource needs both.
                        Serie = BalSerie.GetSeriesBySerie(Comp.FolioSeries)

                        ' Here the dataset supplies only the issuer's rfc from the first row of
                        ' its Emisor table for the file name.
                        Dim ds As DataSet = BalComprobante.GetReportDataSource(Comp, Serie)


                        Dim xmlDoc As New XmlDocument()
                        ' Trimming first matters: XmlDocument rejects whitespace that appears
                        ' before an XML declaration.
                        xmlDoc.LoadXml(Comp.CFDXML.Trim())

                        Dim FileName As String = ""
                        ' Two rows that produce the same name write to the same path, and
                        ' XmlDocument.Save overwrites the file, so the last one wins.
                        FileName = $"{ds.Tables("Emisor").Rows(0)("rfc")}_{sucursal}_{numemp}_{Comp.FolioSeries}_{Comp.FolioNumber}_{fecha}.xml"
                        xmlDoc.Save(path & FileName)
                    Next
                    MessageBox.Show("Archivo(s) XML guardado(s) correctamente en: " & path, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' One failure aborts the remaining rows. Files already written stay on disk, and the
            ' selection is cleared.
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        Finally
            ' The wait form is shown only after the folder is chosen, so early exits reach this
            ' point with it hidden; the check avoids closing a form that was never opened.
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the XML export, but each checked comprobante is rendered to PDF through
    ''' ExportPDF using the same naming parts.
    ''' </summary>
    Private Sub ExportPDFBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportPDFBarButtonItem.ItemClick
        Try
            Dim count As Integer = 0

            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No se ha seleccionado ningun Recibo para Exportar.")
                Exit Sub
            End If
            If TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show("¿Desea exportar los PDFs seleccionados?.", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim carpeta As New FolderBrowserDialog
                    carpeta.ShowDialog()
                    Dim path As String = carpeta.SelectedPath
                    carpeta.Dispose()
                    If path = "" Then
                        MessageBox.Show("No selecciono ningun directorio para guardar la información, favor de verificar")
                        Exit Sub
                    End If
                    path = path & "\"
                    SplashScreenManager1.ShowWaitForm()
                    SplashScreenManager1.SetWaitFormCaption("Exportando PDF")
                    SplashScreenManager1.SetWaitFormDescription("...")
                    For rowHandle As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1


                        count = count + 1
                        SplashScreenManager1.SetWaitFormDescription($"{count} de {TempGridCheckMarksSelection.SelectedCount}")
                        Dim ComprobanteId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("ComprobanteId")
                        Dim ComprobanteBookId As Integer = CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("ComprobanteBookId")
                        Dim numemp As String = CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("NumEmpleado")
                        Dim fecha As String = CDate(CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("FechaPago")).ToString("yyyyMMdd")
                        Dim sucursal As String = CType(TempGridCheckMarksSelection.GetSelectedRow(rowHandle), System.Data.DataRowView).Item("Sucursal").ToString.Trim()

                        Dim Comp As Satelites.Facturak.CLS_ComprobanteInfo
                        Dim BalComprobante As Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL
                        BalComprobante = New Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL
                        Comp = New Satelites.Facturak.CLS_ComprobanteInfo
                        Comp.Id = ComprobanteId
                        Comp.ComprobanteBookId = ComprobanteBookId
                        Comp = BalComprobante.GetComprobante(Comp)
                        'COMPROBACION DE PARAMETROS
                        If FaltanValoresEnComprobante(Comp) Then
                            BalComprobante.Save(Comp, Date.MinValue)
                        End If
                        ' Receives the folder with its trailing separator plus the employee
                        ' number, formatted date and trimmed branch read from the row.
                        ExportPDF(Comp, path, numemp, fecha, sucursal)

                    Next
                    ' Reached only after every checked row was exported without an exception.
                    MessageBox.Show("Archivo(s) PDF guardado(s) correctamente en: " & path, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            TempGridCheckMarksSelection.ClearSelection()
        Finally
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try
    End Sub

End Class
End Namespace
