' Main ribbon menu form for the receipts module. Almost every ribbon button passes a short option
' code to ExecuteOption. ExecuteOption creates a Classes.CLS_MenuOption for that code, sets this
' form as its parent and runs it, with the bEnableEvents flag blocking overlapping runs. Two
' handlers work on their own instead: one repairs repeated num_doc values in erecibos with direct
' SQL against the system connection, and one starts eFacturas.exe from the application folder.
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.WinForms.Reports
Imports LORVAVEX.MinetraLogic
Imports DevExpress.XtraEditors
Imports System.Text

Public Class xRNM100010
    Inherits LORVAVEX.MINETRA.WinForms.MinetraMainMenuRibbonMDIForm

    ''' <summary>
    ''' Runs the check option. Any exception that gets past ExecuteOption is shown to the user here.
    ''' </summary>
    Private Sub CHKBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CHKBarButtonItem.ItemClick
        Try
            ExecuteOption("RECIBONET_CHK")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the same code, AAH, as ImportacionRecibosBarButtonItem, so both buttons open the same
    ''' option.
    ''' </summary>
    Private Sub BarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem.ItemClick
        ExecuteOption("AAH")
    End Sub

    Private Sub ImportExcelBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportExcelBarButtonItem.ItemClick
        ExecuteOption("AAA")
    End Sub

    Private Sub GeneralConfigBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles GeneralConfigBarButtonItem.ItemClick
        ExecuteOption("AAB")
    End Sub

    ''' <summary>
    ''' Sends AAC, the same code that BarButtonItem3 sends.
    ''' </summary>
    Private Sub RecibosGeneradosBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles RecibosGeneradosBarButtonItem.ItemClick
        ExecuteOption("AAC")
    End Sub

    Private Sub PendienteEnvioBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PendienteEnvioBarButtonItem.ItemClick
        ExecuteOption("AAD")
    End Sub

    Private Sub GeneradosBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles GeneradosBarButtonItem.ItemClick
        ExecuteOption("AAF")
    End Sub

    Private Sub CleanBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CleanBarButtonItem.ItemClick
        ExecuteOption("AAG")
    End Sub

    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        ' The repair runs only when the user answers Yes; any other answer returns with no
        ' database change.
        If MessageBox.Show("Con este proceso se corrige el problema del num_doc repetido probocado por el BookDataSet. " & vbNewLine & "IMPORTANTE TOMAR NOTA DE LOS NUMEROS QUE SALDRAN AL FINALIZAR EL PROCESO. ", "Informacion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            SplashScreenManager1.ShowWaitForm()
            SplashScreenManager1.SetWaitFormCaption("Buscando Problemas en la BD")
            SplashScreenManager1.SetWaitFormDescription("Espere....")
            ' Collects the IdBitacora of each reset row as newline-prefixed entries, for example
            ' "\n41\n57", and shows them when the repair finishes.
            Dim duplicados As String = String.Empty
            Try
                Dim sBuilder As New StringBuilder()
                With sBuilder
                    ' Returns each num_doc that appears on more than one erecibos row, with its
                    ' count. For example, num_doc 15 on three rows gives (15, 3).
                    .AppendLine("select Num_doc, count(*)")
                    .AppendLine("from erecibos")
                    .AppendLine("group by num_doc")
                    .AppendLine("having count(*) >1")
                End With
                SplashScreenManager1.SetWaitFormDescription("Registros duplicados....")
                Dim dtResult = SqlHelper.ExecuteDatatable(sBuilder.ToString, [GLOBAL].CONFIG.SystemConnectionString)
                ' When there are no duplicates, nothing is updated and no list is shown; the wait
                ' form is still closed below.
                If Not IsNothing(dtResult) AndAlso dtResult.Rows.Count > 0 Then
                    For Each regOr As DataRow In dtResult.Rows
                        ' Column 0 is num_doc, converted implicitly to Integer. A value that
                        ' cannot convert throws, and the Catch below reports it.
                        Dim numDOc As Integer = regOr(0)
                        'buscar el Id de bitacora.
                        sBuilder = New StringBuilder()
                        ' Loads every erecibos row that shares this repeated num_doc, so each row
                        ' can be checked on its own.
                        sBuilder.AppendLine("Select * from erecibos where num_doc = " & numDOc & " ")
                        Dim dtOri = SqlHelper.ExecuteDatatable(sBuilder.ToString, [GLOBAL].CONFIG.SystemConnectionString)
                        SplashScreenManager1.SetWaitFormDescription("Obteniendo Ids....")
                        If Not IsNothing(dtOri) AndAlso dtResult.Rows.Count > 0 Then
                            For Each reg_ As DataRow In dtOri.Rows
                                ' The row's ComprobanteBookId chooses a per-book table named dbenc
                                ' plus the id; for example, id 7 gives dbenc7.
                                Dim bookDb As String = String.Format("dbenc{0}", reg_("ComprobanteBookId"))
                                Dim rfc As String = reg_("rfc")
                                Dim serie As String = reg_("Serie")
                                Dim folio As String = reg_("Series_Folios")

                                'validar que no tenga timbres realizados.
                                sBuilder = New StringBuilder()
                                ' Looks for a voucher in that book with the same receptor RFC,
                                ' where FolioSeries concatenated with FolioNumber equals the row's
                                ' Series_Folios. Single quotes are doubled so they stay inside the
                                ' string literals.
                                sBuilder.AppendLine("select * from " & bookDb & " where receptorrfc = '" & rfc.Replace("'", "''") & "' and FolioSeries + FolioNumber = '" & folio.Replace("'", "''") & "'  ")
                                Dim booktable As DataTable = SqlHelper.ExecuteDatatable(sBuilder.ToString, [GLOBAL].CONFIG.SystemConnectionString)
                                SplashScreenManager1.SetWaitFormDescription("Buscando comprbantes....")
                                ' With no matching voucher, the row is treated as never stamped:
                                ' its id is recorded and its processing fields are reset. Rows
                                ' that do have a voucher are left as they are.
                                If IsNothing(booktable) OrElse booktable.Rows.Count < 1 Then
                                    ' Wrapping both sides in newlines makes the test match whole
                                    ' entries only. With duplicados "\n123", checking for "\n12\n"
                                    ' fails, so 12 is still added.
                                    If Not (duplicados & vbNewLine).Contains(vbNewLine & CStr(reg_("IdBitacora")) & vbNewLine) Then
                                        duplicados = String.Format("{0}{1}{2}", duplicados, vbNewLine, reg_("IdBitacora"))
                                    End If
                                    ' Targets the single row by CVE_ENC, because its num_doc is
                                    ' shared with the other duplicates. Zeroing procesado and the
                                    ' voucher ids lets the row be processed again.
                                    sBuilder = New StringBuilder("Update erecibos set procesado = 0, ComprobanteId = 0, ComprobanteBookId = 0 where CVE_ENC = " + reg_("CVE_ENC").ToString() + " ")
                                    ' ExecuteScalar runs the UPDATE, and its return value is not
                                    ' used.
                                    SqlHelper.ExecuteScalar(sBuilder.ToString, [GLOBAL].CONFIG.SystemConnectionString)
                                    SplashScreenManager1.SetWaitFormDescription("Actualizando informacion....")

                                End If

                            Next
                        End If
                    Next
                    SplashScreenManager1.SetWaitFormDescription("Normalizando num_doc....")
                    sBuilder = New StringBuilder()
                    ' Runs once, after every duplicate has been checked. It rewrites num_doc on
                    ' every row of erecibos, not just the duplicated ones, so num_doc becomes as
                    ' unique as cve_enc.
                    sBuilder.AppendLine("update erecibos set num_doc = cve_enc;")
                    SqlHelper.ExecuteScalar(sBuilder.ToString, [GLOBAL].CONFIG.SystemConnectionString)
                    ' Shows the collected IdBitacora list, which the confirmation text tells the
                    ' user to write down.
                    MessageBox.Show(duplicados)
                End If
                ' Closes the wait form on the success path; the Catch closes it as well, so it
                ' never stays open after an error.
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()

                End If
            Catch ex As Exception
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                MessageBox.Show(ex.Message)
            End Try

        End If

    End Sub

    Private Sub QrCodeBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles QrCodeBarButtonItem.ItemClick
        ' The executable is looked up only in Application.StartupPath. It is started with a fixed
        ' argument string and is not waited on.
        Dim exeFile As String = IO.Path.Combine(Application.StartupPath, "eFacturas.exe")
        If IO.File.Exists(exeFile) Then
            Process.Start(exeFile, "LORVAVEX XXXX DII")
            Return
        End If
        MessageBox.Show("No encontre el ejecutable eFacturas.exe ")
    End Sub

    Private Sub ImportacionRecibosBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportacionRecibosBarButtonItem.ItemClick
        ExecuteOption("AAH")
    End Sub

    Private Sub CleanerecibosBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles CleanerecibosBarButtonItem.ItemClick
        ExecuteOption("AAI")

    End Sub

    Private Sub RecibosFaltantesBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles RecibosFaltantesBarButtonItem.ItemClick
        ExecuteOption("AAJ")
    End Sub

    Private Sub ConciliacionBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConciliacionBarButtonItem.ItemClick
        ExecuteOption("AAL")
    End Sub

    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        ExecuteOption("AAE")
    End Sub

    Private Sub BarButtonItem3_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        ExecuteOption("AAC")
    End Sub

    Private Sub BarButtonItem4_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        ExecuteOption("AAK")
    End Sub

    Private Sub ParametrosUsoBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ParametrosUsoBarButtonItem.ItemClick
        ExecuteOption("AAM")
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the ribbon items whose events the
    ''' Handles clauses wire up.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Single entry point for menu options. While one option is running, bEnableEvents is False, so
    ''' further clicks are ignored silently rather than queued.
    ''' </summary>
    Private Sub ExecuteOption(ByVal OptionName As String)

        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                ' CLS_MenuOption receives the option code. ParentForm is set before PerformOption
                ' so the option can use this MDI form as its parent.
                Dim cme As New Classes.CLS_MenuOption(OptionName)
                cme.ParentForm = Me
                cme.PerformOption()

            Catch ex As Exception

                ' Errors from the option are shown and not rethrown, so a failing option does not
                ' close the main menu.
                MessageBox.Show(ex.Message)

            Finally

                ' The Finally block clears the program message, turns events back on and restores
                ' the cursor even when the option throws; otherwise every later click would be
                ' ignored.
                SetProgramMessage("")
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub BarButtonItemImpuestos_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemImpuestos.ItemClick
        ExecuteOption("AAP")
    End Sub

    Private Sub BarButtonItemConceptos_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemConceptos.ItemClick
        ExecuteOption("AAQ")
    End Sub

    ''' <summary>
    ''' AAK2 is a separate code from the AAK that BarButtonItem4 sends.
    ''' </summary>
    Private Sub BarButtonItemFACTURAK_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemFACTURAK.ItemClick
        ExecuteOption("AAK2")
    End Sub

    Private Sub BarButtonItemSucursal_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSucursal.ItemClick
        ExecuteOption("AC")
    End Sub

    Private Sub BarButtonItemPlantillasImpresion_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemPlantillasImpresion.ItemClick
        ExecuteOption("AG")
    End Sub

    Private Sub BarButtonItemEmpresa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemEmpresa.ItemClick
        ExecuteOption("AA")
    End Sub

    Private Sub BarButtonItem5_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        ExecuteOption("AE")
    End Sub

    Private Sub BarButtonItemExpotacionXML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemExpotacionXML.ItemClick

        ' Like the other handlers, this relies on ExecuteOption for error display and for guarding
        ' against repeat clicks.
        ExecuteOption("AAR")

    End Sub

End Class
