' Maps a menu option key to the receipt-module routine that opens a form or runs a maintenance
' process. PerformOption trims and uppercases OptionKeys, and a Select Case picks the routine.
' Most routines pass a new form to PerformForm, which docks it as an MDI child when ParentForm is
' set and otherwise shows it modally and disposes it. The configuration routines follow the same
' parent-or-modal choice, and when startup arguments are given they copy a URLDOC command-line
' value into the form. The CHKAUTO path connects a named pipe client, sends structure-check
' progress and errors through it as ASCII text, and then exits the process.
Imports CHK_NETWinForms.ChK_netWinForm
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms
Imports LORVAVEX.MINETRA.Satelites.ReciboNET.Forms
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.IO
Imports System.IO.Pipes
Imports System.Text
Imports System.Xml

Namespace Classes
    Public Class CLS_MenuOption
        Inherits BaseMenuOptions
#Region "Constants"


        ''' <summary>
        ''' Set and connected only by ExecuteCHKAUTO; SendMessage writes to it, so it has to be
        ''' assigned before any progress or error text is sent.
        ''' </summary>
        Private ClientStream As NamedPipeClientStream
        ''' <summary>
        ''' Pipe name that ExecuteCHKAUTO passes to the client constructor, which targets a server
        ''' on the local machine.
        ''' </summary>
        Public Const Server As String = "ConnectionServer"
        Public ExistParam As Boolean = False
#End Region
        ''' <summary>
        ''' Reloaded by the folio and series routines on every call so the form choice follows the
        ''' stored CFD version.
        ''' </summary>
        Public gGeneralConfig As CLS_GeneralConfigInfo
        ''' <summary>
        ''' Passed as the startup arguments to several routines; each one checks it for Nothing and
        ''' skips URLDOC handling in that case.
        ''' </summary>
        Dim e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs
        ''' <summary>
        ''' The key string goes to the base class, which exposes it as OptionKeys for PerformOption.
        ''' </summary>
        Public Sub New(ByVal MenuOptionKeys As String)
            MyBase.New(MenuOptionKeys)

        End Sub
        ''' <summary>
        ''' Keys are compared after Trim and ToUpper, so " aaa " runs the same routine as "AAA".
        ''' Visual Basic cases do not fall through, so the cases without Exit Select behave like the
        ''' others. Unknown keys show an information message.
        ''' </summary>
        Public Overrides Sub PerformOption()
            Try
                Select Case Me.OptionKeys.Trim().ToUpper()
                    Case "RECIBONET_CHK"
                        ExecuteReciboNetCHK()
                        Exit Select
                    Case "AAA"
                        ExecuteImportacionRecibos()
                        Exit Select
                    Case "AAB"
                        ExecuteGeneralConfig()
                        Exit Select
                    Case "AAC"
                        PerformRecibosGenerados()
                        Exit Select
                    Case "AAD"
                        ExecutePendientesEnvio()
                        Exit Select
                    Case "AAE"
                        'Llamar forma de recibos eFact_Recibos cancelados.
                        performRecibosPendientesDeCancelar()
                        Exit Select
                    Case "AAF"
                        ' The optional first parameter becomes the ReloadXML key. A missing or
                        ' empty list passes an empty string, which gives the same result as AAC.
                        If (Not Me.ParameterList Is Nothing AndAlso Me.ParameterList.Count > 0) Then
                            PerformRecibosGgenerados2(Me.ParameterList(0))
                        Else
                            PerformRecibosGgenerados2(String.Empty)
                        End If
                        Exit Select
                    Case "AAG"
                        performCleanProject()
                        Exit Select
                    Case "AAH"
                        PerformImportXML()
                        Exit Select
                    Case "AAI"
                        performCleaneRecibos()
                        Exit Select
                    Case "AAJ"
                        performRecibosPendientesDeCancelar()
                        Exit Select
                    Case "AAK"
                        CreateQRCodesbyDate()
                        Exit Select
                    Case "AAL"
                        ConciliacionNomina()
                    Case "AAM"
                        ' The option key itself, here "AAM", is the parameter name looked up in
                        ' the parameters XML.
                        PerformParamReciboNet(OptionKeys.Trim.ToUpper)
                    Case "AAN"
                        CatalogueSATUpdate()
                        ' Reached only when the catalogue update returns without throwing; an
                        ' exception skips this message and goes to the Catch below.
                        MessageBox.Show("Actualización: OK")
                    Case "AAO"
                        VerifyCancelacion()
                    Case "AAP"
                        Impuestos()
                    Case "AAQ"
                        ReporteConceptos()
                    Case "CHKAUTO"
                        ExecuteCHKAUTO()
                    Case "AAR"
                        ' ShowDialog does not dispose a modal form, so it is disposed explicitly
                        ' once the dialog closes.
                        Dim frm As xRNC220010 = New xRNC220010()
                        frm.ShowDialog()
                        frm.Dispose()
                    Case "AA"
                        PerformMenuCompaniaClick(e)
                    Case "AALA"
                        ' Opens the same invoice form that the invoicing module uses, with the
                        ' flag set for receipt mode.
                        Dim frmFacturas As xFEC790010 = New xFEC790010() With {.IsReciboNET = True}
                        frmFacturas.ShowDialog()
                        frmFacturas.Dispose()
                    Case "AAK2"
                        ' A Nothing parent makes the configuration form open modally.
                        PerformMenuGeneralRECIBONETConfigClick(Nothing)
                    Case "AC" 'SUCURSALES
                        PerformMenuSucursalesClick(e)
                    Case "AD" 'CERTIFICADO
                        PerformMenuCertificadoClick(Nothing, e)
                    Case "AE" 'SERIES
                        PerformMenuSeriesClick(Nothing, e)
                    Case "AG" 'FORMATO IMPRESION
                        PerformMenuFormatoImpresionClick(Nothing)
                    Case "AF" 'COMPENTE DE MENSAJE ELECTRONICO
                        PerformMenuCorreoTemplateClick(Nothing, e)
                    Case "AE3" 'FOLIOS
                        PerformMenuFoliosClick(Nothing, e)
                    Case "AAS"
                        ' Parameters are read by position: index 0 is the create flag, 1 the
                        ' billing type and 2 the user id, and any missing one keeps its default.
                        ' For example, a list with only "True" gives Create True, TipoFacturacion
                        ' 0 and IdUsuario 0. The items are converted implicitly, so text that
                        ' cannot convert throws and is shown by the Catch below.
                        Dim Create As Boolean = False
                        If Not Me.ParameterList Is Nothing AndAlso Me.ParameterList.Count > 0 Then
                            Create = Me.ParameterList(0)
                        End If
                        Dim TipoFacturacion As Integer = 0
                        If Not Me.ParameterList Is Nothing AndAlso Me.ParameterList.Count > 1 Then
                            TipoFacturacion = Me.ParameterList(1)
                        End If
                        Dim IdUsuario As Integer = 0
                        If Not Me.ParameterList Is Nothing AndAlso Me.ParameterList.Count > 2 Then
                            IdUsuario = Me.ParameterList(2)
                        End If
                        Dim oFalsosCancelados As New CLS_FalsosCancelados()
                        oFalsosCancelados.processAllCfdis = Create
                        ' The End statement after this call ends the whole application once the
                        ' process returns, so the menu flow does not continue.
                        oFalsosCancelados.RunProcess(TipoFacturacion, IdUsuario)
                        End
                    Case Else
                        MessageBox.Show("ReciboNet.EXE Opción seleccionada no existe.", "", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            Catch ex As Exception
                ' Exceptions that escape the selected routine end up here. The message includes
                ' the stack trace.
                MessageBox.Show("CheckAndPerformAppParams :" & ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End Sub
        ''' <summary>
        ''' Opens the taxes form through PerformForm, either as an MDI child or modally.
        ''' </summary>
        Private Sub Impuestos()
            PerformForm(New xRNC200010())
        End Sub
        ''' <summary>
        ''' Opens the concepts report form through PerformForm.
        ''' </summary>
        Private Sub ReporteConceptos()
            PerformForm(New xRNC210010())
        End Sub
        ''' <summary>
        ''' Opens the generic book form on the "eFact_CompanyInfo" book. If a company record with Id
        ''' &gt; 0 exists, the form opens that document. Otherwise no document number is set and the
        ''' form starts without one. OnlyOneDocument limits the book to a single record.
        ''' </summary>
        Public Sub PerformMenuCompaniaClick(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
            Dim oCompaniaInfo As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo
            Dim BookId As Integer
            Dim DocumentNumber As Integer = 0
            Try
                oCompaniaInfo = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompaniaInfo()
                ' A book id of 0 or less counts as a missing book and leads to the error message
                ' below instead of opening the form.
                BookId = New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetId("eFact_CompanyInfo")
                If (Not oCompaniaInfo Is Nothing AndAlso oCompaniaInfo.Id > 0) Then
                    DocumentNumber = oCompaniaInfo.Id
                End If
                If (BookId > 0) Then
                    Using frmCompanyInfo As xEBC110014 = New xEBC110014
                        With frmCompanyInfo
                            .BookId = BookId
                            If DocumentNumber > 0 Then
                                .DocumentNumber = DocumentNumber
                            End If
                            If e IsNot Nothing Then
                                ' The URLDOC argument from the startup command line replaces the
                                ' form's documentation link only when it is non-empty.
                                Dim urlDocumentation = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                                If Not String.IsNullOrEmpty(urlDocumentation) Then
                                    .UrlDocumentation = urlDocumentation
                                End If
                            End If
                            .WindowState = FormWindowState.Normal
                            .OnlyOneDocument = True
                            .ShowDialog()
                        End With
                    End Using
                Else
                    MessageBox.Show("No se encuentra el book de datos de la empresa.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                MessageBox.Show("ModGlobal.PerformCompanyInfo: " & ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' With a parent, the form opens as a non-modal MDI child. Without one, it opens modally.
        ''' In neither case does this routine dispose the form.
        ''' </summary>
        Public Sub PerformMenuGeneralRECIBONETConfigClick(ByVal Parent As System.Windows.Forms.Form)
            Try
                Dim oxFEC670011 = New xFEC670011
                oxFEC670011.IsRecibonet = True
                If Parent IsNot Nothing Then
                    oxFEC670011.MdiParent = Parent
                    oxFEC670011.Show()
                Else
                    oxFEC670011.ShowDialog()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("PerformMenuGeneralConfigClick: {0}", ex.Message))
            End Try
        End Sub
        ''' <summary>
        ''' Opens the branches book. Unlike the company routine, it does not check the looked-up
        ''' BookId before opening the form.
        ''' </summary>
        Public Sub PerformMenuSucursalesClick(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
            Try


                Dim BookId As Integer
                BookId = New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().GetId("eFact_Sucursales")
                Using frmSucursales As xEBC110014 = New xEBC110014
                    With frmSucursales
                        .BookId = BookId
                        If e IsNot Nothing Then
                            Dim urlDocumentation = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                            If Not String.IsNullOrEmpty(urlDocumentation) Then
                                .UrlDocumentation = urlDocumentation
                            End If
                        End If
                        .WindowState = FormWindowState.Normal
                        .ShowDialog()
                    End With
                End Using
            Catch ex As Exception
                MessageBox.Show("rbbtnNueva_ItemClick: " & ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' This routine has no Try block, so failures go up to PerformOption's handler.
        ''' </summary>
        Public Sub PerformMenuCertificadoClick(ByVal Parent As System.Windows.Forms.Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
            Dim oxFEC230011 = New xFEC230011
            If e IsNot Nothing Then
                Dim urlDocumentation = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                If Not String.IsNullOrEmpty(urlDocumentation) Then
                    oxFEC230011.UrlDocumentation = urlDocumentation
                End If
            End If
            If Parent IsNot Nothing Then
                oxFEC230011.MdiParent = Parent
                oxFEC230011.Show()
            Else
                oxFEC230011.ShowDialog()
            End If
        End Sub
        ''' <summary>
        ''' Same URLDOC and parent-or-modal pattern as the certificate routine, with its own error
        ''' message.
        ''' </summary>
        Public Sub PerformMenuCorreoTemplateClick(ByVal Parent As System.Windows.Forms.Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
            Try
                Dim oxFEC220012 = New xFEC220012
                If e IsNot Nothing Then
                    Dim urlDocumentation = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                    If Not String.IsNullOrEmpty(urlDocumentation) Then
                        oxFEC220012.UrlDocumentation = urlDocumentation
                    End If
                End If
                If Parent IsNot Nothing Then
                    oxFEC220012.MdiParent = Parent
                    oxFEC220012.Show()
                Else
                    oxFEC220012.ShowDialog()
                End If
            Catch ex As Exception
                MessageBox.Show("PerformMenuCorreoTemplateClick: " & ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' CFD version 4.0 or 4.0.1 selects xFEC260010; any other version selects xFEC240011.
        ''' oFoliosForm has no declared type, so it is an Object and its members are resolved at run
        ''' time. Both forms therefore need UrlDocumentation, MdiParent, Show and ShowDialog.
        ''' </summary>
        Public Sub PerformMenuFoliosClick(ByVal Parent As System.Windows.Forms.Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
            gGeneralConfig = New Facturak.BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            Dim oFoliosForm
            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v4_0 Or gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v4_0_1 Then
                oFoliosForm = New xFEC260010
            Else

                oFoliosForm = New xFEC240011

            End If

            If e IsNot Nothing Then
                Dim urlDocumentation = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                If Not String.IsNullOrEmpty(urlDocumentation) Then
                    oFoliosForm.UrlDocumentation = urlDocumentation
                End If
            End If
            If Parent IsNot Nothing Then
                oFoliosForm.MdiParent = Parent
                oFoliosForm.Show()
            Else
                oFoliosForm.ShowDialog()
            End If
        End Sub
        ''' <summary>
        ''' Opens the print format form. It has no URLDOC handling because it takes no startup
        ''' arguments.
        ''' </summary>
        Public Sub PerformMenuFormatoImpresionClick(ByVal Parent As System.Windows.Forms.Form)
            Try
                Dim oxFEC530011 = New xFEC530011
                If Parent IsNot Nothing Then
                    oxFEC530011.MdiParent = Parent
                    oxFEC530011.Show()
                Else
                    oxFEC530011.ShowDialog()
                End If
            Catch ex As Exception
                MessageBox.Show("rbbtnNueva_ItemClick: " & ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' Same version rule as folios: 4.0 or 4.0.1 selects xFEC240012, and other versions select
        ''' xFEC240011, using the same run-time member resolution.
        ''' </summary>
        Public Sub PerformMenuSeriesClick(ByVal Parent As System.Windows.Forms.Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)

            gGeneralConfig = New Facturak.BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
            Dim oSeriesForm
            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v4_0 Or gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.v4_0_1 Then
                oSeriesForm = New xFEC240012
            Else

                oSeriesForm = New xFEC240011

            End If

            If e IsNot Nothing Then
                Dim urlDocumentation = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                If Not String.IsNullOrEmpty(urlDocumentation) Then
                    oSeriesForm.UrlDocumentation = urlDocumentation
                End If
            End If
            If Parent IsNot Nothing Then
                oSeriesForm.MdiParent = Parent
                oSeriesForm.Show()
            Else
                oSeriesForm.ShowDialog()
            End If

        End Sub
        ''' <summary>
        ''' The order matters. Connect blocks until the pipe server accepts, the progress handler is
        ''' attached before the structure check starts, and every ProgressPercent event is then
        ''' forwarded as text. The Finally block exits with code 0 whether the check succeeds or
        ''' fails, so PerformOption never regains control on this path. Errors are reported as
        ''' "[ERROR]:" followed by the message.
        ''' </summary>
        Private Sub ExecuteCHKAUTO()
            Try
                ClientStream = New NamedPipeClientStream(Server)
                Dim oCls_ReciboNet As CLS_ReciboNet = New CLS_ReciboNet()
                ClientStream.Connect()
                AddHandler oCls_ReciboNet.ProgressPercent, AddressOf ProgressPercent
                oCls_ReciboNet.ExecuteAssemblyBookStructure()
            Catch ex As Exception
                SendMessage(String.Format("[ERROR]:{0}", ex.Message))
            Finally
                System.Environment.Exit(0)
            End Try

        End Sub
        ''' <summary>
        ''' For example, percent 45 is sent as "[PROGRESS]45". No separator or terminator is added,
        ''' so the server must split consecutive messages itself.
        ''' </summary>
        Private Sub ProgressPercent(ByVal percent As Short)
            SendMessage("[PROGRESS]" & percent.ToString())
        End Sub
        Private Sub SendMessage(ByVal Message As String)
            ' ASCII encoding replaces any non-ASCII character, such as an accented letter in an
            ' exception message, with '?'.
            Dim x As Byte() = Encoding.ASCII.GetBytes(Message)
            ClientStream.Write(x, 0, x.Length)
        End Sub
        ''' <summary>
        ''' Opens the payroll reconciliation form through PerformForm.
        ''' </summary>
        Private Sub ConciliacionNomina()
            PerformForm(New xRNC170010())
        End Sub
        ''' <summary>
        ''' Needs at least two parameters: index 0 is the start date and index 1 the end date. Both
        ''' are parsed by CLS_DateTime.ParseExact and passed on as strings through CStr. With fewer
        ''' than two parameters it throws, and PerformOption shows the message.
        ''' </summary>
        Public Sub CreateQRCodesbyDate()
            Dim params As List(Of String) = MyBase.m_ParameterList
            If params IsNot Nothing AndAlso params.Count > 1 Then
                Dim StartDate = CLS_DateTime.ParseExact(params.Item(0))
                Dim EndDate = CLS_DateTime.ParseExact(params.Item(1))
                Dim ReciboBal As New CLS_ReciboBAL()
                ReciboBal.CreateQrCodesxDates(CStr(StartDate), CStr(EndDate))
            Else
                Throw New Exception("Para usar esta funcion debe establecer fecha inicial y fecha final")
            End If
        End Sub

        ''' <summary>
        ''' Shared by options AAE and AAJ, which open the same pending-cancellation form.
        ''' </summary>
        Public Sub performRecibosPendientesDeCancelar()
            PerformForm(New xRNC160010())
        End Sub
        ''' <summary>
        ''' Both confirmations must be answered Yes before DepurateTable runs. A True result reports
        ''' completion, and False reports that there was nothing to delete.
        ''' </summary>
        Public Sub performCleaneRecibos()
            Try
                If MessageBox.Show("Con el siguiente proceso eliminara todos los registros de la base de datos que no esten procesados, confirma que desea continuar?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                    If MessageBox.Show("UNA VEZ ELIMINADA LA INFORMACION NO PODRA RECUPERARSE. DESA CONTINUAR?", "PREGUNTA", MessageBoxButtons.YesNo,
                        MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                        If New CLS_ReciboBAL().DepurateTable() = True Then
                            MessageBox.Show("Proceso terminado.")
                        Else
                            MessageBox.Show("No hay registros por eliminar.")
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace)
            End Try
        End Sub
        Public Sub PerformImportXML()
            PerformForm(New xRNC150011())
        End Sub

        ''' <summary>
        ''' After two confirmations, the series are restarted, the eRecibos and eBitacora tables are
        ''' truncated, and the fol_act counter for both in dbconf_bloq is set back to 1. Each
        ''' statement runs separately on the system connection, so an error stops the sequence at
        ''' that step and the earlier steps stay applied.
        ''' </summary>
        Private Sub performCleanProject()
            Try
                If MessageBox.Show(String.Format("CON ESTE PROCESO SUS RECIBOS EMITIDOS SE ELIMINAN; ADEMÁS SUS FOLIOS COMIENZAN DESDE 1. ¿DESEA CONTINUAR CON EL PROCESO DE REINICIO? {0}{0}ADVERTENCIA: LAS RECIBOS SE ELIMINARÁN POR COMPLETO Y NO PODRÁN RECUPERARSE.", Environment.NewLine), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                    If MessageBox.Show(String.Format("ADVERTENCIA: LOS RECIBOS SE ELIMINARÁN POR COMPLETO Y NO PODRÁN RECUPERARSE.", Environment.NewLine), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                        Call New CLS_SerieBAL().RestartSeries()
                        SqlHelper.ExecuteNonQuery("truncate table eRecibos", CONFIG.SystemConnectionString)
                        SqlHelper.ExecuteNonQuery("Truncate table eBitacora", CONFIG.SystemConnectionString)
                        SqlHelper.ExecuteNonQuery("Update dbconf_bloq set fol_act = 1 where des_bloq = 'eRecibos' ", CONFIG.SystemConnectionString)
                        SqlHelper.ExecuteNonQuery("Update dbconf_bloq set fol_act = 1 where des_bloq = 'eBitacora' ", CONFIG.SystemConnectionString)
                        MessageBox.Show("Proyecto de Recibos Electronicos Reiniciado.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try


        End Sub
        ''' <summary>
        ''' The key is assigned to ReloadXML on the generated-receipts form before it is shown.
        ''' </summary>
        Private Sub PerformRecibosGgenerados2(ByVal Key As String)
            PerformForm(New xRNC140010() With {.ReloadXML = Key})
        End Sub
        ''' <summary>
        ''' Opens the generated-receipts form with an empty ReloadXML key.
        ''' </summary>
        Private Sub PerformRecibosGenerados()
            PerformRecibosGgenerados2(String.Empty)
        End Sub

        Private Sub ExecuteGeneralConfig()
            PerformForm(New xRNC120010())
        End Sub
        Private Sub ExecuteImportacionRecibos()
            PerformForm(New xRNC100010())
        End Sub
        ''' <summary>
        ''' Asks for confirmation, shows a non-modal progress form bound to ProgressTable, then runs
        ''' the structure check. The completion message appears only when the check returns a value
        ''' above 0. The progress form is disposed in Finally on success and on failure. Exceptions
        ''' are rethrown as a new Exception carrying only the message, so the stack trace that
        ''' PerformOption shows starts here.
        ''' </summary>
        Private Function ExecuteReciboNetCHK() As Boolean
            Dim Result = False

            Dim ShowProgress As xFrmProgress = Nothing
            Try
                If (MessageBox.Show("Con este proceso verificará la estructura de las tablas que usa el Módulo de ReciboNET. El proceso puede tardar un par de minutos. ¿Confirma que desea ejecutar el proceso de verificación de tablas?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then

                    Dim oCls_ReciboNet As CLS_ReciboNet = New CLS_ReciboNet()
                    ShowProgress = New xFrmProgress(oCls_ReciboNet.ProgressTable())
                    ShowProgress.Show()
                    If oCls_ReciboNet.ExecuteAssemblyBookStructure() > 0 Then
                        MessageBox.Show("Proceso terminado.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message)
            Finally
                If ShowProgress IsNot Nothing Then
                    ShowProgress.Dispose()
                End If
            End Try
            Return Result
        End Function


        ''' <summary>
        ''' Opens the pending-send form from the invoicing module in receipt mode through
        ''' PerformForm.
        ''' </summary>
        Private Sub ExecutePendientesEnvio()
            PerformForm(New xFEC510010() With {.IsRecibonet = True})

        End Sub
        Private Sub ExecuteRecibosCancelados()

        End Sub
        ''' <summary>
        ''' A form shown non-modally as an MDI child is disposed by Windows Forms when it closes.
        ''' ShowDialog does not dispose, so the modal branch disposes the form itself after the
        ''' dialog returns.
        ''' </summary>
        Private Sub PerformForm(ByVal frm As System.Windows.Forms.Form)
            If Me.ParentForm IsNot Nothing Then
                frm.MdiParent = Me.ParentForm
                frm.Show()
            Else
                frm.ShowDialog()
                frm.Dispose()
            End If
        End Sub

        ''' <summary>
        ''' The form is filled with the whole parameters table, and the Using block disposes it
        ''' after the modal dialog closes.
        ''' </summary>
        Public Sub PerformParamReciboNet(ByVal Param As String)
            Try
                Using frm As xRNC180010 = New xRNC180010
                    frm.SetDataSource(GetParametrosFacturak(Param, False))
                    frm.ShowDialog()
                End Using
            Catch ex As Exception
                MessageBox.Show("PerformParamReciboNet: " & ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Each call rewrites ParametrosReciboNET.xml in the current working directory from the
        ''' embedded resource, deleting any existing copy first, so edits to that file are not kept.
        ''' The file is then read into a DataSet, and its first table is returned. The return type
        ''' is not declared, so callers receive an Object.
        ''' </summary>
        Public Function GetParametrosFacturak(ByVal Param As String, ByRef Exist As Boolean)
            Dim DT As New DataTable
            Dim DS As DataSet
            Exist = False
            Dim Sw As StreamWriter
            Dim FilePath As String = ""
            Try
                FilePath = String.Format("{0}\ParametrosReciboNET.xml", System.Environment.CurrentDirectory)
                If File.Exists(FilePath) = False Then
                    Sw = New StreamWriter(FilePath)
                    Sw.Write(My.Resources.ParametrosReciboNET)
                    Sw.Close()
                Else

                    File.Delete(FilePath)
                    Sw = New StreamWriter(FilePath)
                    Sw.Write(My.Resources.ParametrosReciboNET)
                    Sw.Close()

                End If

                DS = New DataSet
                DS.ReadXml(FilePath)

                If Not DS Is Nothing AndAlso DS.Tables.Count > 0 Then

                    DT = DS.Tables(0)
                    For Each Rw As DataRow In DT.Rows

                        ' Exist becomes True only when a row's trimmed Parameter equals Param
                        ' exactly, with case counting and Param itself not trimmed, and that row's
                        ' Description is not blank. For example, Param "AAM" matches a row " AAM "
                        ' but not "aam".
                        If Param.Equals(Rw.Item("Parameter").ToString().Trim) Then

                            If Not String.IsNullOrEmpty(Rw.Item("Description").ToString().Trim) Then
                                Exist = True
                                Exit For
                            End If

                        End If

                    Next

                    If DT.Rows.Count > 0 Then
                        Return DT
                    End If

                    Return DT

                Else
                    ' A file that loads with no tables is treated as an error, and the Catch below
                    ' rethrows it unchanged.
                    Throw New Exception("El archivo ParametrosReciboNET.xml no tiene registros.")
                End If

            Catch ex As Exception
                Throw
            End Try
            Return DT
        End Function

        ''' <summary>
        ''' Runs the catalogue refresh with its flag set to True; any exception goes up to
        ''' PerformOption.
        ''' </summary>
        Public Sub CatalogueSATUpdate()
            Dim CatalogosSatBal As CLS_CatalogosSAT_BAL = New CLS_CatalogosSAT_BAL
            CatalogosSatBal.GetCatalogueSAT(True)
        End Sub

        ''' <summary>
        ''' Opens the cancellation verification form through PerformForm.
        ''' </summary>
        Private Sub VerifyCancelacion()
            PerformForm(New xRNC190010())
        End Sub
    End Class

End Namespace
