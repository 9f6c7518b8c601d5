' Lets a user pick a year and one or more months, load the worker numbers returned for that
' period, check some of them and export their receipts as PDF or XML into a chosen folder. On load
' it creates the business-layer object, the splash control and a background callback, then fills
' the year list. The load button must run before any workers can be picked. Both export handlers
' build comma-separated month and worker lists from the checked items and pass them, with the
' shared callback, to the business layer. Progress comes back through CallBack_GralCallBack as
' step names that drive the splash screen and re-enable the PDF button.
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA

Namespace Forms
Public Class xRNC220010

    ''' <summary>
    ''' Created in the Load handler; the other methods use it without a null check, so they depend
    ''' on Load having run first.
    ''' </summary>
    Dim ComprobanteBLL As CLS_ComprobanteRecibo_BAL

    'Callback declaration
    Dim CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack

    'Loading Splash Screen declaration
    Private Splash As PROCNASA.Controls.CTRL_LoadingSplash
    ''' <summary>
    ''' Toggle state for SimpleButton2: True means the next click checks all workers, False means it
    ''' unchecks them.
    ''' </summary>
    Private Marcar As Boolean = True
    ''' <summary>
    ''' Rebuilds the worker checklist from the year text and the checked months; with no month
    ''' checked it shows a notice and leaves the current list as it is.
    ''' </summary>
    Private Sub LoadTrabajadores()
        Try
            Dim ListaMeses As String = String.Empty

            'Lo primero es obtener los meses seleccionados
            Dim _MesesItemChecked As DevExpress.XtraEditors.BaseCheckedListBoxControl.CheckedItemCollection = CheckedListBoxControlMeses.CheckedItems

            'Validamos que se haya seleccionado al menos un mes
            If _MesesItemChecked.Count = 0 Then
                MessageBox.Show("Selecciones minimo un mes", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            'Cargamos los meses en xml
            For Each _MyItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem In _MesesItemChecked
                ' Puts a comma before every value except the first, so checked months 1, 2 and 3
                ' become "1,2,3".
                ListaMeses += IIf(ListaMeses.Length > 0, ",", "")
                ListaMeses += _MyItem.Value
            Next

            'Limpiamos el listado actual
            CheckedListBoxControlTrabjadores.Items.Clear()

            ' The list is cleared before this query, so a failed query leaves it empty rather than
            ' stale; each returned row's NumEmpleado value becomes one unchecked item.
            Dim _TableTrabajadores As DataTable = ComprobanteBLL.GetNumTrabajador(ComboBoxEditYear.Text, ListaMeses)

            For Each _row As DataRow In _TableTrabajadores.Rows
                CheckedListBoxControlTrabjadores.Items.Add(_row("NumEmpleado"))
            Next

        Catch ex As Exception

            Throw New Exception(": " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the year combo from the FechaPago column of the GetAnios rows in returned order, then
    ''' selects the first entry so ComboBoxEditYear.Text holds a year for later queries.
    ''' </summary>
    Private Sub LoadYear()
        Try
            Dim _YearTable As DataTable = ComprobanteBLL.GetAnios

            For Each _row As DataRow In _YearTable.Rows
                ComboBoxEditYear.Properties.Items.Add(_row("FechaPago"))
            Next
            ComboBoxEditYear.SelectedIndex = 0
        Catch ex As Exception

            Throw New Exception(": " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Receives step notices from the background export; the StepCustom string selects the UI
    ''' action, and any other value does nothing.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try

            'Filtramos el tipo de mensaje
            Select Case e.Response.StepCustom

                ' On error the splash closes and the PDF button is enabled again, because the PDF
                ' handler leaves it disabled after starting the export.
                Case "ERROR"
                    MessageBox.Show(e.Response.MssgError)
                    Splash.Hide()
                    BarButtonItemPDF.Enabled = True
                    Return

                Case "INIT"
                    ' bEnableEvents is cleared here and set again only by the FINISHED step in
                    ' this form.
                    bEnableEvents = False
                    Splash.Show("Procesando", "Consultado Datos...")
                    Return

                Case "HIDE"
                    Splash.Hide()
                    Return

                Case "MESSAGE"
                    ' MESSAGE keeps the splash open and replaces its text with the general and
                    ' detail messages.
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                    Return

                Case "FINISHED"
                    ' Finishing restores events, reports MssgDet as the employee number and
                    ' unchecks all workers so the next batch starts with an empty selection.
                    bEnableEvents = True
                    MessageBox.Show(String.Format("Exportacion Terminada NumEmpleado: {0}", e.Response.MssgDet))
                    Splash.Hide()
                    BarButtonItemPDF.Enabled = True
                    CheckedListBoxControlTrabjadores.UnCheckAll()
                    Return
            End Select


        Catch ex As Exception
            Throw New Exception(String.Format("CallBack_GralCallBack:{0}", ex.Message))
        End Try
    End Sub

    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        ' The button is disabled while the check state changes and enabled again afterwards.
        Dim _boton As Control = CType(sender, DevExpress.XtraEditors.SimpleButton)
        _boton.Enabled = False

        ' Example: the first click checks all workers and sets Marcar to False; the second click
        ' unchecks them all and sets it back to True.
        If Marcar Then
            CheckedListBoxControlTrabjadores.CheckAll()
            Marcar = False
        Else
            CheckedListBoxControlTrabjadores.UnCheckAll()
            Marcar = True
        End If

        _boton.Enabled = True

    End Sub

    ''' <summary>
    ''' Starts the PDF batch export. The button stays disabled after GetRecibosLotes returns and is
    ''' enabled again by the ERROR or FINISHED callback, or by any early return or exception in this
    ''' handler.
    ''' </summary>
    Private Sub BarButtonItemPDF_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemPDF.ItemClick
        Try
            'Deshabilitamos el boton
            BarButtonItemPDF.Enabled = False

            Dim ListaMeses As String = String.Empty

            'Lo primero es obtener los meses seleccionados
            Dim _MesesItemChecked As DevExpress.XtraEditors.BaseCheckedListBoxControl.CheckedItemCollection = CheckedListBoxControlMeses.CheckedItems

            'Validamos que se haya seleccionado al menos un mes
            If _MesesItemChecked.Count = 0 Then
                MessageBox.Show("Selecciones minimo un mes", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                BarButtonItemPDF.Enabled = True
                Return
            End If

            'Cargamos los meses en xml
            For Each _MyItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem In _MesesItemChecked
                ListaMeses += IIf(ListaMeses.Length > 0, ",", "")
                ListaMeses += _MyItem.Value
            Next

            'Obtenemos los trabajadores
            Dim _TrabajadoresItemChecked As DevExpress.XtraEditors.BaseCheckedListBoxControl.CheckedItemCollection = CheckedListBoxControlTrabjadores.CheckedItems

            ' If no worker is checked, this stays empty and is still passed on to the export.
            Dim ListaTrabajadores As String = String.Empty

            'Cargamos los trabajadores
            For Each _MyItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem In _TrabajadoresItemChecked
                ListaTrabajadores += IIf(ListaTrabajadores.Length > 0, ",", "")
                ListaTrabajadores += _MyItem.Value
            Next

            'Obtenemos la ruta para salvar el archivo
            Dim _Folder As New System.Windows.Forms.FolderBrowserDialog
            ' The dialog result is not read; only SelectedPath decides whether the export goes
            ' ahead.
            _Folder.ShowDialog()
            Dim _Ruta As String = _Folder.SelectedPath
            _Folder.Dispose()
            ' An empty path, as left by cancelling with no preset folder, stops the export before
            ' anything is sent.
            If _Ruta = "" Then
                MessageBox.Show("No selecciono ningun directorio para guardar la información, favor de verificar")
                BarButtonItemPDF.Enabled = True
                Return
            End If

            ' Passes the shared callback so the business layer can report its steps to
            ' CallBack_GralCallBack.
            ComprobanteBLL.GetRecibosLotes(CallBack, _Ruta, ComboBoxEditYear.Text, ListaMeses, ListaTrabajadores)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            BarButtonItemPDF.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The business-layer object and the splash must exist before the callback is wired, and
    ''' LoadYear needs the business-layer object.
    ''' </summary>
    Private Sub xRNC220010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Declaramos las capas con las que se va a trabajar en la ventana
            ComprobanteBLL = New CLS_ComprobanteRecibo_BAL

            'Iniciamos el contenedor del Splash Loading
            Splash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Bars)

            'Mostramos el nombre de la ventana
            FormNameBarStaticItem.Caption = MyBase.Name

            'Iniciamos el Callback
            CallBack = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
            ' Routes every GralCallBack event raised by this callback object to the form's step
            ' handler.
            AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack

            LoadYear()

        Catch ex As Exception

            Throw New Exception(": " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Reloads the workers for the current year text and the checked months.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        LoadTrabajadores()
    End Sub

    ''' <summary>
    ''' Uses the same selection and folder steps as the PDF export, but calls GetRecibosLotesXML and
    ''' enables its button again as soon as that call returns, not through the callback.
    ''' </summary>
    Private Sub BarButtonItemExportarXML_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemExportarXML.ItemClick
        Try
            'Deshabilitamos el boton
            BarButtonItemExportarXML.Enabled = False

            Dim ListaMeses As String = String.Empty

            'Lo primero es obtener los meses seleccionados
            Dim _MesesItemChecked As DevExpress.XtraEditors.BaseCheckedListBoxControl.CheckedItemCollection = CheckedListBoxControlMeses.CheckedItems

            'Validamos que se haya seleccionado al menos un mes
            If _MesesItemChecked.Count = 0 Then
                MessageBox.Show("Selecciones minimo un mes", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                BarButtonItemExportarXML.Enabled = True
                Return
            End If

            'Cargamos los meses en xml
            For Each _MyItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem In _MesesItemChecked
                ListaMeses += IIf(ListaMeses.Length > 0, ",", "")
                ListaMeses += _MyItem.Value
            Next

            'Obtenemos los trabajadores
            Dim _TrabajadoresItemChecked As DevExpress.XtraEditors.BaseCheckedListBoxControl.CheckedItemCollection = CheckedListBoxControlTrabjadores.CheckedItems

            Dim ListaTrabajadores As String = String.Empty

            'Cargamos los trabajadores
            For Each _MyItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem In _TrabajadoresItemChecked
                ListaTrabajadores += IIf(ListaTrabajadores.Length > 0, ",", "")
                ListaTrabajadores += _MyItem.Value
            Next

            'Obtenemos la ruta para salvar el archivo
            Dim _Folder As New System.Windows.Forms.FolderBrowserDialog
            _Folder.ShowDialog()
            Dim _Ruta As String = _Folder.SelectedPath
            _Folder.Dispose()
            If _Ruta = "" Then
                MessageBox.Show("No selecciono ningun directorio para guardar la información, favor de verificar")
                BarButtonItemExportarXML.Enabled = True
                Return
            End If

            ComprobanteBLL.GetRecibosLotesXML(CallBack, _Ruta, ComboBoxEditYear.Text, ListaMeses, ListaTrabajadores)
            BarButtonItemExportarXML.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            BarButtonItemExportarXML.Enabled = True
        End Try
    End Sub
End Class
End Namespace
