' A Windows form that loads receipt rows for a chosen project, year and month into a checkbox
' grid, lets the user mark rows to update, and opens one marked receipt in a viewer. Load fills
' the year list and the company labels. Consultar turns the project Id into a verified connection
' string through ConnectionCancelanet and a month number through SelectMonth, then runs GETRecibos
' on a new thread. Sincronizar runs UpdateComprobante the same way with the UUIDs of the checked
' rows. Both report back through the shared CallBack, whose steps drive the splash, the grid and
' the buttons, while bEnableEvents keeps handlers from running inside one another.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.TORMEVAN.CoreFoundation.HRX
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityObjects

Namespace Forms
Public Class xRNC190010

    ' ---------------------------------------------------------------------------------
    ' Declaracion de Variables Globales
    ' ---------------------------------------------------------------------------------
    Private TempGridCheckBoxRowSelector As GridCheckBoxRowSelector
    ''' <summary>
    ''' Replaced by a new instance on every Consultar, so Sincronizar calls whichever instance the
    ''' last query created.
    ''' </summary>
    Private RecibosBAL As CLS_ReciboBAL
    ''' <summary>
    ''' Shared by both background operations; its GralCallBack event is the only path by which their
    ''' progress and results reach this form.
    ''' </summary>
    Private CallBack As CLS_BackgroundCallBack
    ''' <summary>
    ''' Shown on INIT and hidden on LOADDATA, FINISHED or ERROR by CallBack_GralCallBack.
    ''' </summary>
    Private Splash As EVRERA.Controls.CTRL_LoadingSplash

    Private Sub xRNC190010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' bEnableEvents works as a reentrancy guard: it is cleared while the handler runs and set
        ' again in Finally, so nested events that check it do nothing.
        If bEnableEvents Then
            bEnableEvents = False


            Try
                FormNameBarStaticItem.Caption = Me.Name
                SetProgramMessage("Obteniendo informacion")


                'Creamos el objeto BL
                RecibosBAL = New CLS_ReciboBAL()

                CallBack = New CLS_BackgroundCallBack()
                AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack

                Splash = New EVRERA.Controls.CTRL_LoadingSplash(Me, EVRERA.Controls.CTRL_LoadingSplash.eLoadingType.Cube, DevExpress.Utils.HorzAlignment.Default)

                ' Adds checkbox selection to GridViewCancelados; Sincronizar and the XML viewer
                ' read the marked rows only through this object.
                TempGridCheckBoxRowSelector = New GridCheckBoxRowSelector(GridViewCancelados)
                Dim DT = RecibosBAL.GETYearRecibo()
                ' With no rows, a placeholder text becomes the only year, and SelectedIndex 0
                ' below selects it.
                If DT IsNot Nothing AndAlso DT.Rows.Count <> 0 Then
                    ComboBoxEditYear.Properties.Items.Clear()
                    For Each Row As DataRow In DT.Rows
                        ComboBoxEditYear.Properties.Items.Add(Row.Item("Anio"))
                    Next
                Else
                    ComboBoxEditYear.Properties.Items.Add("No existe año")
                End If
                Dim objBAL = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                Dim objInfo As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
                objInfo = objBAL.GetCompaniaInfo()
                If objInfo IsNot Nothing Then
                    LabelControlRazonSocial.Text = objInfo.RazonSocial
                    LabelControlRFC.Text = objInfo.Rfc
                Else
                    LabelControlRazonSocial.Text = "No hay información de la empresa."
                    LabelControlRFC.Text = "No hay información de la empresa."
                End If

                ComboBoxEditYear.SelectedIndex = 0
                ' Picks the item at position month minus one, so in March index 2 is selected.
                ComboBoxEditMonth.SelectedIndex = Date.Now.Month - 1
                ' Stays disabled until a LOADDATA step delivers at least one row.
                BarButtonItemSincronizar.Enabled = False

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' bStart is set even when loading failed, because it sits in Finally.
                bStart = True
                bEnableEvents = True
                Call SetProgramMessage("")
            End Try
        End If
    End Sub

    Private Sub ButtonEditIdProyect_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        If bEnableEvents Then
            bEnableEvents = False
            Try
                'Colocamos el cursor BUSY
                Me.Cursor = Cursors.WaitCursor

                'Solo si el usuario presiono aceptar asignamos el valor
                Using xcnc120011 = New WinForms.Chk_Net.Forms.xCNC120011()
                    With xcnc120011
                        ' The Id is written only when the dialog closes with OK and returns a
                        ' project; cancelling leaves the current text unchanged.
                        If .ShowDialog() = DialogResult.OK AndAlso .ProjectInfo IsNot Nothing Then
                            ButtonEditIdProyect.Text = .ProjectInfo.Id
                        End If
                    End With
                End Using

            Catch ex As Exception
                MessageBox.Show($"ButtonEditIdProyect_ButtonClick: {ex.Message}")
            Finally
                Call SetProgramMessage("")

                'Colocamos el cursor al estado default
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub BarButtonItemConsultar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemConsultar.ItemClick
        Try
            ' Disabled until the FINISHED step re-enables it, so a second query cannot start while
            ' one is running.
            BarButtonItemConsultar.Enabled = False
            RecibosBAL = New CLS_ReciboBAL()
            If Not String.IsNullOrEmpty(ButtonEditIdProyect.Text) Then
                ' ConnectionCancelanet returns Nothing when the connection cannot be verified, and
                ' that value is passed on to GETRecibos as is. A project Id or a year that is not
                ' numeric makes CInt throw, which the Catch below handles by re-enabling Consultar.
                Dim ConString As String = ConnectionCancelanet(CInt(ButtonEditIdProyect.Text))
                Dim Mes As Integer = SelectMonth()
                Dim Anio As Integer = CInt(ComboBoxEditYear.Text)
                ' Anio, Mes and ConString are read on the UI thread before this point; the lambda
                ' captures those values, so the worker never touches the combo boxes.
                CallBack.RunMethod(New System.Threading.Thread(Sub() RecibosBAL.GETRecibos(CallBack, Anio, Mes, ConString)))
            Else
                ' Re-enabled here because no background work starts on this path.
                BarButtonItemConsultar.Enabled = True
                MessageBox.Show("Debe agregar un Id del proyecto", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ButtonEditIdProyect.Focus()
            End If
        Catch ex As Exception
            BarButtonItemConsultar.Enabled = True
            MessageBox.Show($"BarButtonItemSincronizar_ItemClick: {ex.Message}")
        End Try
    End Sub

    Private Sub BarButtonItemSincronizar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSincronizar.ItemClick
        Try
            Dim Mes As Integer
            Dim Sqlwhere As String

            With Me
                ' Mes holds the month number from SelectMonth; the year itself is read from
                ' ComboBoxEditYear.Text before the thread starts.
                Mes = SelectMonth()

                ' Builds a comma-separated list of UUIDs, each wrapped in two single quotes on
                ' each side; with UUIDs A and B checked the result is ''A'',''B''.
                Sqlwhere = String.Empty
                For ctr As Integer = 0 To TempGridCheckBoxRowSelector.SelectedCount - 1
                    Sqlwhere += IIf(Sqlwhere.Length > 0, ",", "")
                    Sqlwhere += $"''{TempGridCheckBoxRowSelector.GetSelectedRow(ctr).Row("UUID")}''"
                Next

                ' With no row checked, the list stays empty and nothing is started.
                If Not String.IsNullOrEmpty(Sqlwhere) Then
                    ' Se añadio el SelectMonth() 
                    Dim Anio As Integer = CInt(.ComboBoxEditYear.Text)
                    ' Uses the RecibosBAL and CallBack from the last query, so the update is
                    ' reported through the same INIT, LOADDATA and FINISHED steps.
                    CallBack.RunMethod(New System.Threading.Thread(Sub() RecibosBAL.UpdateComprobante(CallBack, Anio, Mes, Sqlwhere)))
                End If
            End With

        Catch ex As Exception
            MessageBox.Show($"BarButtonItemSincronizar_ItemClick: {ex.Message}")
        End Try
    End Sub

    Private Sub BarButtonItemViewXml_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemViewXml.ItemClick
        Try
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                ' An empty grid goes straight to the message that there is nothing to show.
                If GridViewCancelados.RowCount > 0 Then
                    'Validar existe registros para conciliar
                    If TempGridCheckBoxRowSelector.SelectedCount = 0 Then
                        MessageBox.Show("No se ha seleccionado ningún Recibo para visualizar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Exit Sub inside Try still runs Finally, which restores bEnableEvents and
                        ' the cursor and clears the selection.
                        Exit Sub
                    End If
                    If TempGridCheckBoxRowSelector.SelectedCount > 1 Then
                        MessageBox.Show("Debe seleccionar únicamente una recibo a visualizar", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' More than one marked row is refused and all marks are cleared, so the
                        ' user must mark exactly one again.
                        TempGridCheckBoxRowSelector.ClearSelection()
                        Exit Sub
                    End If
                    If TempGridCheckBoxRowSelector.SelectedCount > 0 Then
                        ' If the selected row is not a DataRowView, TryCast gives Nothing, the
                        ' Item access throws, and the Catch reports it.
                        Dim MyComprobanteId As Integer = TryCast(TempGridCheckBoxRowSelector.GetSelectedRow(0), DataRowView).Item("ID")
                        Dim MyBookId As Integer = TryCast(TempGridCheckBoxRowSelector.GetSelectedRow(0), DataRowView).Item("BookId")
                        Dim ComprobanteBAL As New Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL
                        Dim ComprobanteInfo As New Satelites.Facturak.CLS_ComprobanteInfo()
                        ComprobanteInfo.Id = MyComprobanteId
                        ComprobanteInfo.ComprobanteBookId = MyBookId
                        ' The loaded receipt replaces the request object; only its Id and
                        ' ComprobanteBookId are filled before the call.
                        ComprobanteInfo = ComprobanteBAL.GetComprobante(ComprobanteInfo)

                        Using EFacturaForm = New Satelites.Facturak.eFacturasWinForms.xFEC750010(ComprobanteInfo)
                        With EFacturaForm
                            .StartPosition = FormStartPosition.CenterParent
                            ' Modal over ParentForm; the Using disposes the viewer once it closes.
                            .ShowDialog(ParentForm)
                        End With
                        End Using
                    End If


                Else
                    MessageBox.Show("No existe registro para poder visualizar su xml", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            End If
        Catch ex As Exception
            MessageBox.Show($"BarButtonItemViewXml_ItemClick: {ex.Message}")
        Finally
            bEnableEvents = True
            Me.Cursor = Cursors.Default
            ' Runs after every attempt, so a receipt that was viewed must be marked again for the
            ' next action.
            TempGridCheckBoxRowSelector.ClearSelection()
        End Try
    End Sub

    Function ConnectionCancelanet(ProjectId As Integer) As String
        Try
            ' The local project list is checked first; the license web service is queried only
            ' when the project is not found there.
            Dim P_ProjectInfo As CoreFoundation.Chk_Net.EntityObjects.CLS_ProjectInfo = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(ProjectId)

            If P_ProjectInfo Is Nothing Then
                'Consultamos la informacion del proyecto
                Using Service As CoreFoundation.MinetraLicenseService.Service = New CoreFoundation.MinetraLicenseService.Service()

                    'Llenamos nuestro encabezado de autorización
                    Service.AuthSoapHdValue = New CoreFoundation.MinetraLicenseService.AuthSoapHd()
                    Service.AuthSoapHdValue.UserName = EVRERA.BusinessLayer.CLS_Encryption.Encrypt("usuario.ejemplo")
                    Service.AuthSoapHdValue.Password = EVRERA.BusinessLayer.CLS_Encryption.Encrypt("<PASSWORD>")

                    ' A project the service does not know raises an error that reaches the caller
                    ' with the ConexionCancelanet prefix.
                    Dim P_ProjectInfoService As CoreFoundation.MinetraLicenseService.CLS_ProjectInfo = Service.GetProject(ProjectId)

                    If P_ProjectInfoService Is Nothing Then
                        Throw New Exception(String.Format("No fue posible encontrar al proyecto [{0}] especificado en el Projects.sys", ProjectId))
                    End If

                    'Creamos la instancia de nuestro proyecto alternativo
                    P_ProjectInfo = New CoreFoundation.Chk_Net.EntityObjects.CLS_ProjectInfo()
                    P_ProjectInfo.EbookServer = P_ProjectInfoService.EbookServer
                    P_ProjectInfo.EbookUser = P_ProjectInfoService.EbookUser
                    P_ProjectInfo.EbookDatabase = P_ProjectInfoService.EbookDatabase
                    P_ProjectInfo.EbookPassword = P_ProjectInfoService.EbookPassword
                    P_ProjectInfo.IdSerial = 0
                    P_ProjectInfo.Id = P_ProjectInfoService.Id
                    P_ProjectInfo.LicenseObjectId = P_ProjectInfoService.LicenseObjectId
                    P_ProjectInfo.LicenseSerial = P_ProjectInfoService.SerialKey

                End Using
            End If

            Dim ConString As String = String.Empty

            ' Without a database name the string stays empty and still goes to the verification
            ' below.
            If Not String.IsNullOrEmpty(P_ProjectInfo.EbookDatabase) Then
                ' Example: server S, user U, password P and database D give
                ' server=S;uid=U;pwd=P;database=D.
                ConString = String.Format("server={0};uid={1};pwd={2};database={3}",
                                            P_ProjectInfo.EbookServer, P_ProjectInfo.EbookUser, P_ProjectInfo.EbookPassword, P_ProjectInfo.EbookDatabase)
            End If

            ' Only a string that passes the connection check is returned; any other case returns
            ' Nothing.
            If SqlHelper.VerifyDatabaseConnection(ConString) = True Then
                Return (ConString)
            End If

            Return Nothing

        Catch ex As Exception
            ' Every failure, including the service lookup error above, is rethrown with only the
            ' message kept and a fixed prefix added.
            Throw New Exception(String.Format("ConexionCancelanet:{0}", ex.Message))
        End Try
    End Function

    Function SelectMonth() As Integer
        Try
            ' Compares the selected item with Spanish month names and returns 1 to 12; Agosto
            ' gives 8.
            Select Case ComboBoxEditMonth.SelectedItem
                Case "Enero"
                    Return 1
                Case "Febrero"
                    Return 2
                Case "Marzo"
                    Return 3
                Case "Abril"
                    Return 4
                Case "Mayo"
                    Return 5
                Case "Junio"
                    Return 6
                Case "Julio"
                    Return 7
                Case "Agosto"
                    Return 8
                Case "Septiembre"
                    Return 9
                Case "Octubre"
                    Return 10
                Case "Noviembre"
                    Return 11
                Case "Diciembre"
                    Return 12
            End Select
            ' Return Nothing in an Integer function yields 0, so a missing or unmatched selection,
            ' or an exception in the empty Catch, makes the month 0.
            Return Nothing
        Catch ex As Exception

        End Try
    End Function

    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            ' StepCustom selects the reaction; values other than the four listed are ignored.
            Select Case e.Response.StepCustom
                Case "ERROR"
                    'Si hubiese algun error syncronizando mostramos el mensaje al usuario
                    MessageBox.Show(e.Response.MssgError)

                    'Ocultamos el splash screen
                    Splash.Hide()
                Case "INIT"
                    BarButtonItemSincronizar.Enabled = False
                    ' Blocks guarded handlers for the whole background run; the grid is cleared so
                    ' old rows cannot be marked during it.
                    Me.bEnableEvents = False
                    GridControlCancelados.DataSource = Nothing
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case "LOADDATA"
                    Splash.Hide()
                    ' Rows arrive as the grid's new data source; Sincronizar is enabled only when
                    ' there is at least one row.
                    GridControlCancelados.DataSource = e.Response.TableValue
                    If e.Response.TableValue IsNot Nothing AndAlso e.Response.TableValue.Rows.Count > 0 Then
                        BarButtonItemSincronizar.Enabled = True
                    End If
                Case "FINISHED"
                    BarButtonItemConsultar.Enabled = True
                    Me.bEnableEvents = True
                    Splash.Hide()
            End Select
        Catch ex As Exception
            ' Wraps any failure in an exception that keeps only the message and adds a prefix
            ' naming this handler.
            Throw New Exception($"CallBack_GralCallBack:{ex.Message}")
        End Try
    End Sub
End Class
End Namespace
