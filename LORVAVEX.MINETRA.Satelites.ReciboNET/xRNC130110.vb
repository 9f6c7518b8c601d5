' Imports payroll receipt data from an Excel, text or XML file into a book dataset and saves it.
' The configured interface type name picks one of the three import controls, which is docked into
' GroupControl2 and then handles both file picking and saving. On load the controls are created
' first, then the stored configuration fills the combos and docks the matching control. Save
' validates the inputs, hands the dataset to that control, writes the description into the log
' entry keyed by IdBitacora and closes the form. Choosing another layout writes the new interface
' type back to the general configuration.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.PROCNASA
Imports CHK_NETWinForms
Imports CHK_NETWinForms.General
Imports DevExpress.XtraSplashScreen

Public Class xRNC130110
    Inherits MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Holds an enum name of the interface type, such as "Excel_1_2". The branches only test
    ''' whether it contains "Excel", "Texto" or "Xml", so every version of a family shares one
    ''' control. It stays empty until the configuration loads, and then every branch falls through.
    ''' </summary>
    Private m_InterfaceType As String = String.Empty
    Private InterfaceExcel As CTRL_ImportExcel
    Private InterfaceTxt As CTRL_ImportTXT
    Private InterfaceXml As CTRL_ImportXml
    ''' <summary>
    ''' Set once a save has finished, or once the user declines to save, so FormClosing stops
    ''' prompting.
    ''' </summary>
    Private IsSaved As Boolean = False
    Private m_Bookdataset As CoreFoundation.eBook.BusinessLayer.CLS_BookDataset

    Public Property Bookdataset As CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
        Get
            Return m_Bookdataset
        End Get
        Set(value As CoreFoundation.eBook.BusinessLayer.CLS_BookDataset)
            m_Bookdataset = value
        End Set
    End Property


#Region "Form Eventos"
    Private Sub xRNC130110_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Both flags are cleared while the form sets up and restored in Finally, so a failed setup
        ' still leaves them set for the next load.
        If bStart Then

            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    '---------- Inicio explicito de controles -----------' 
                    InterfaceExcel = New CTRL_ImportExcel()
                    InterfaceTxt = New CTRL_ImportTXT()
                    InterfaceXml = New CTRL_ImportXml()
                    FormNameBarStaticItem.Caption = Me.Name
                    LoadCombosInformation()
                    '-----------------------------------------------------' 
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    bEnableEvents = True
                    bStart = True
                End Try
            End If
        End If
    End Sub
#End Region

#Region "Eventos de obtencion de archivos"
    Private Sub FileNameButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles FileNameButtonEdit.ButtonClick
        Try
            ' The file picker is chosen by family. For example, "Xml_4_0" contains "Xml", so
            ' InterfaceXml receives the dataset and the full type name.
            If m_InterfaceType.Contains("Excel") Then
                FileNameButtonEdit.Text = InterfaceExcel.GetExcelFile(Bookdataset, m_InterfaceType)
            ElseIf m_InterfaceType.Contains("Texto") Then
                FileNameButtonEdit.Text = InterfaceTxt.GetTxtFile(Bookdataset, m_InterfaceType)
            ElseIf m_InterfaceType.Contains("Xml") Then
                FileNameButtonEdit.Text = InterfaceXml.GetXmlFiles(Bookdataset, m_InterfaceType)
            Else
                MessageBox.Show("Debe seleccionar un tipo de importación en la configuracion general de Recibonet.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region


#Region "Eventos de guardado de informacion"
    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Try
            Dim oBitacoraBAL As New ReciboNETCore.BusinessLayer.CLS_BitacoraBAL
            Dim entityitem As New ReciboNETCore.EntityLayer.CLS_BitacoraInfo
            ' ConfigurationIsValid never returns False. A failed check throws, and the message is
            ' shown by the Catch below.
            If ConfigurationIsValid() Then
                ' With no dataset or no header rows, nothing is saved, the form stays open and
                ' says so.
                If Bookdataset IsNot Nothing AndAlso Bookdataset.HeaderTable.Rows.Count > 0 Then
                    ' The log id comes only from the first header row. Without it nothing is
                    ' imported.
                    If Not IsDBNull(m_Bookdataset.HeaderTable.Rows(0).Item("IdBitacora")) Then
                        SplashScreenManager1.ShowWaitForm()

                        SplashScreenManager1.SetWaitFormCaption("Actualizando informacion")
                        SplashScreenManager1.SetWaitFormDescription("Guardando en el book de recibos")

                        ' Each family calls its own control's Save with the payroll type name. A
                        ' type name not listed here imports nothing, but it still updates the log
                        ' entry and closes the form.
                        Select Case m_InterfaceType
                            Case "Excel_1_0"
                                Me.InterfaceExcel.Save(m_Bookdataset, Me.TipoNominaLookUpEdit.Text)
                            Case "Excel_1_1", "Excel_1_2"
                                Me.InterfaceExcel.Save(m_Bookdataset, Me.TipoNominaLookUpEdit.Text)
                            Case "Texto_1_0"
                                Me.InterfaceTxt.Save(m_Bookdataset, Me.TipoNominaLookUpEdit.Text)
                            Case "Texto_1_1", "Texto_1_2"
                                Me.InterfaceTxt.Save(m_Bookdataset, Me.TipoNominaLookUpEdit.Text)
                            Case "Xml_3_2"
                                Me.InterfaceXml.Save(m_Bookdataset, Me.TipoNominaLookUpEdit.Text)
                            Case "Xml_4_0"
                                Me.InterfaceXml.Save(m_Bookdataset, Me.TipoNominaLookUpEdit.Text)
                        End Select

                        ' The stored log entry is reloaded by id, and only its description is
                        ' replaced with the trimmed text before it is saved.
                        entityitem = oBitacoraBAL.GetentityObject(CInt(Bookdataset.HeaderTable.Rows(0).Item("IdBitacora")))
                        entityitem.Descripcion = Me.DescriptionTextEdit.Text.Trim
                        oBitacoraBAL.Save(entityitem)
                        IsSaved = True
                        SplashScreenManager1.CloseWaitForm()
                        ' Closing raises FormClosing again. IsSaved is already True, so no prompt
                        ' appears and the close goes through.
                        Me.Close()
                    Else
                        Throw New Exception("No tengo el id de la bitacora para guardar.")
                    End If
                Else
                    Throw New Exception("No hay datos para guardar.")
                End If
            End If
        Catch ex As Exception
            ' A failure can happen before ShowWaitForm or after it, so the wait form is closed
            ' only when it is actually showing.
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub LayoutBarEditItem_EditValueChanged(sender As Object, e As EventArgs) Handles LayoutBarEditItem.EditValueChanged
        Me.Cursor = Cursors.WaitCursor
        Try
        Dim businesConfig As New ReciboNETCore.BusinessLayer.CLS_GeneralConfigBAL
        Dim entityitem As New ReciboNETCore.EntityLayer.CLS_GeneralConfigInfo
        entityitem = businesConfig.GetGeneralConfig()
        ' The combo text is parsed into the enum and saved as the global interface type. A text
        ' that is not an enum name throws here, so the field and the docked control keep their old
        ' values.
        entityitem.TipoInterfaz = [Enum].Parse(GetType(ReciboNETCore.EntityLayer.CLS_GeneralConfigInfo.InterfaceType), LayoutBarEditItem.EditValue)
        businesConfig.Save(entityitem)

        m_InterfaceType = LayoutBarEditItem.EditValue
        GetActiveInterface()
        ' A path picked under the previous interface is cleared so it is not saved with the new
        ' one.
        FileNameButtonEdit.Text = String.Empty
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' The cursor is reset after the Try, so it returns to default even when the change fails.
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Eventos para ejemplos de archivos"
    Private Sub DownloadExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadExcelBarButtonItem.ItemClick
        Try
            Me.SaveFileDialog1.Filter = "Archivo Excel (*.xls) |*.xls"
            Me.SaveFileDialog1.FileName = "LayoutNomina.xls"
            Me.SaveFileDialog1.Title = "Guara el archivo de excel"
            If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Not String.IsNullOrWhiteSpace(Me.SaveFileDialog1.FileName) Then
                    ' The embedded Excel layout resource is written to the chosen path. If
                    ' WriteFile returns False, no message is shown.
                    If PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(Me.SaveFileDialog1.FileName, My.Resources.layoutrecibosnomina1_0_1) Then
                        ' Success is reported by throwing an exception whose message, the saved
                        ' path, the Catch displays.
                        Throw New Exception("Se descargo el archivo a la siguiente ruta: " + vbNewLine + Me.SaveFileDialog1.FileName + " ")
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Try
            Me.SaveFileDialog1.Filter = "Archivo Plano (*.txt) |*.txt"
            Me.SaveFileDialog1.FileName = "LayoutNomina.txt"
            Me.SaveFileDialog1.Title = "Guara el archivo txt"
            If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Not String.IsNullOrWhiteSpace(Me.SaveFileDialog1.FileName) Then
                    ' The same flow as the Excel sample, using the text layout resource.
                    If PROCNASA.BusinessLayer.CLS_FileAccess.WriteFile(Me.SaveFileDialog1.FileName, My.Resources.layoutrecibonettxt_1_0_0_01) Then
                        Throw New Exception("Se descargo el archivo a la siguiente ruta: " + vbNewLine + Me.SaveFileDialog1.FileName + " ")
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

    Private Sub xRNC130110_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not IsSaved Then
            ' The prompt appears only while a dataset is loaded. Without a dataset the form closes
            ' at once.
            If Bookdataset IsNot Nothing AndAlso MessageBox.Show("CONFIRMA QUE DESEA SALIR Y GUARDAR LA INFORMACION", "Informacion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.SaveBarButtonItem.PerformClick()
                ' The close is cancelled, because a successful save closes the form itself, while
                ' a failed save leaves the form open with its error shown.
                e.Cancel = True
            Else
                ' When the user declines, the dataset is dropped and IsSaved is set so later close
                ' events pass straight through.
                Me.Bookdataset = Nothing
                IsSaved = True
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub AddSimpleButton_Click(sender As Object, e As EventArgs) Handles TNAddSimpleButton.Click
        Dim eBookBAL = New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
        ' The editor opens only when the book named "eTipoNominas" exists with a positive Id.
        ' Otherwise the click does nothing.
        Dim BookInfo = eBookBAL.GetBook("eTipoNominas")
        If BookInfo.Id > 0 Then
            Dim NewItem As New WinForms.eBook.xEBC110014
            With NewItem
                .WindowState = FormWindowState.Normal
                .StartPosition = FormStartPosition.CenterParent
                .BookId = BookInfo.Id
                .OnlyOneDocument = True
            End With
            NewItem.ShowDialog()
            ' ShowDialog does not dispose the form when it closes, so it is disposed here.
            NewItem.Dispose()
            ' Reloading shows any payroll type just added. It also resets the interface selection
            ' from the stored configuration and docks the control again.
            LoadCombosInformation()
        End If

    End Sub
    Private Function ConfigurationIsValid() As Boolean
        ' Each check moves focus to the field that failed before it throws, so the user lands on
        ' the field to fix.
        If String.IsNullOrWhiteSpace(Me.FileNameButtonEdit.Text) Then
            Me.FileNameButtonEdit.Focus()
            Throw New Exception("Debe seleccionar un archivo.")
        End If
        If String.IsNullOrWhiteSpace(Me.DescriptionTextEdit.Text) Then
            Me.DescriptionTextEdit.Focus()
            Throw New Exception("Debe establecer una descripcion.")
        End If
        ' A payroll type is required only for the Excel family, even though the Xml layout also
        ' shows the payroll type items.
        If m_InterfaceType.Contains("Excel") Then
            If String.IsNullOrWhiteSpace(Me.TipoNominaLookUpEdit.Text) Then
                Me.TipoNominaLookUpEdit.Focus()
                Throw New Exception("Debe seleccionar un tipo de nomina.")
            End If
        End If

        Return True
    End Function

    Private Sub GetActiveInterface()
        ' Removing the current control leaves the instance alive for reuse, because the fields
        ' still refer to it.
        Me.GroupControl2.Controls.Clear()
        If m_InterfaceType.Contains("Excel") Then
            InterfaceExcel.Dock = DockStyle.Fill
            GroupControl2.Controls.Add(InterfaceExcel)
            TNLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            TNLayoutControlItem3.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        ElseIf m_InterfaceType.Contains("Texto") Then

            InterfaceTxt.Dock = DockStyle.Fill
            GroupControl2.Controls.Add(InterfaceTxt)
        ElseIf m_InterfaceType.Contains("Xml") Then
            InterfaceXml.Dock = DockStyle.Fill
            GroupControl2.Controls.Add(InterfaceXml)
            TNLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            TNLayoutControlItem3.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If
    End Sub

    Private Sub LoadCombosInformation()
        Dim entConfig As New ReciboNETCore.EntityLayer.CLS_GeneralConfigInfo
        entConfig = New ReciboNETCore.BusinessLayer.CLS_GeneralConfigBAL().GetGeneralConfig()
        If entConfig IsNot Nothing Then
            ' The stored enum value becomes its name, which is the string form used by the combo
            ' and by the family checks.
            m_InterfaceType = [Enum].GetName(GetType(ReciboNETCore.EntityLayer.CLS_GeneralConfigInfo.InterfaceType), entConfig.TipoInterfaz)
            Dim enumNames As String() = [Enum].GetNames(GetType(ReciboNETCore.EntityLayer.CLS_GeneralConfigInfo.InterfaceType))
            If enumNames IsNot Nothing AndAlso enumNames.Length <> 0 Then
                LayoutRepositoryItemComboBox.Items.Clear()
                For Each enumItem As String In enumNames
                    LayoutRepositoryItemComboBox.Items.Add(enumItem)
                Next
            End If
            ' Assigning the edit value selects the stored type in the layout combo, which was just
            ' refilled with every enum name.
            LayoutBarEditItem.EditValue = m_InterfaceType
            Dim tipoNomina As New ReciboNETCore.BusinessLayer.CLS_TipoNominaBAL
            Me.TipoNominaLookUpEdit.Properties.DataSource = tipoNomina.GetEntityObjects
            Me.TipoNominaLookUpEdit.Properties.DisplayMember = "Name"
            ' Display and value are both "Name", so TipoNominaLookUpEdit.Text is the name passed
            ' to each Save.
            Me.TipoNominaLookUpEdit.Properties.ValueMember = "Name"
            ' Docking happens last, once m_InterfaceType has been read from the configuration.
            GetActiveInterface()
        End If
    End Sub


End Class
