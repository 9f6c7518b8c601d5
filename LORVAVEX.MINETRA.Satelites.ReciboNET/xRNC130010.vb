' Runs a screen that imports a payroll file into the book. On load it reads the general
' configuration to choose an Excel or text import control, fills the interface and payroll-type
' choices, and docks the chosen control in GroupControl2. The user picks a file through that
' control, enters a description and, for Excel, a payroll type. Saving hands the dataset to the
' matching control's Save and then writes the description onto the log record whose id is in the
' dataset's first header row. m_InterfaceType is shared by every handler and decides which control
' is used, and closing with unsaved data asks whether to save first.
Option Strict On
Imports LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Application
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports eFacturasCore.BusinessLayer
Imports DevExpress.XtraGrid.Columns

Public Class xRNC130010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Holds an InterfaceType enum member name such as "Excel_1_1". It stays empty until the
    ''' configuration loads, so every Contains check on it fails until then.
    ''' </summary>
    Private m_InterfaceType As String = String.Empty
    Private InterfaceExcel As CTRL_ImportExcel
    Private InterfaceTxt As CTRL_ImportTXT
    ''' <summary>
    ''' Set once the data is saved or deliberately discarded, so FormClosing stops prompting and
    ''' lets the close go through.
    ''' </summary>
    Private IsSaved As Boolean = False
    ''' <summary>
    ''' Raised only by LoadCombosInformation when no general configuration exists; Load reads it to
    ''' choose the message icon and whether to close.
    ''' </summary>
    Private MissingConfiguration As Boolean = False
    ''' <summary>
    ''' Save reads IdBitacora from its first header row, and FormClosing only offers to save when it
    ''' is set.
    ''' </summary>
    Private m_Bookdataset As CLS_BookDataset

    Public Property Bookdataset() As CLS_BookDataset
        Get
            Return m_Bookdataset
        End Get
        Set(value As CLS_BookDataset)
            m_Bookdataset = value
        End Set
    End Property

    Private Sub xRNC130010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The body runs only when both inherited flags are True; both are lowered for the duration
        ' and restored in Finally even if loading throws.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Try
                    ' Both import controls are built up front so that GetActiveInterface can dock
                    ' either one whenever the interface changes.
                    InterfaceExcel = New CTRL_ImportExcel
                    InterfaceTxt = New CTRL_ImportTXT
                    FormNameBarStaticItem.Caption = Me.Name
                    Call LoadCombosInformation()
                Catch ex As Exception
                    ' MissingConfiguration is true only when no general configuration exists. That case shows
                    ' an error icon and then closes the form, because nothing can be imported
                    ' without a layout.
                    If MissingConfiguration Then
                        MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Finally
                    ' Restoring the flags before the conditional Close keeps them correct even
                    ' when the form closes straight from Load.
                    bEnableEvents = True
                    bStart = True
                    If MissingConfiguration Then
                        Me.Close()
                    End If
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Substring matching routes every Excel version to the Excel control and every Texto version
    ''' to the text control. An empty m_InterfaceType matches neither and shows the configuration
    ''' message instead.
    ''' </summary>
    Private Sub FileNameButtonEdit_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles FileNameButtonEdit.ButtonClick
        Try
            If m_InterfaceType.Contains("Excel") Then
                FileNameButtonEdit.Text = InterfaceExcel.GetExcelFile(Bookdataset, m_InterfaceType)
            ElseIf m_InterfaceType.Contains("Texto") Then
                FileNameButtonEdit.Text = InterfaceTxt.GetTxtFile(Bookdataset, m_InterfaceType)
            Else
                MessageBox.Show("Debe seleccionar un tipo de importación en la configuracion general de Recibonet.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Try
            Dim oBitacoraBAL As New CLS_BitacoraBAL
            Dim oBitacoraInfo As CLS_BitacoraInfo = New CLS_BitacoraInfo
            ' ConfigurationIsValid either returns True or throws, so a missing field lands in the
            ' Catch below with its own message.
            If ConfigurationIsValid() Then
                ' With no dataset or no header row, nothing is saved, the form stays open and says so.
                If Me.Bookdataset IsNot Nothing AndAlso Me.Bookdataset.HeaderTable.Rows.Count > 0 Then
                    ' A null log id aborts before any import is saved, so the dataset and the log
                    ' record are never written separately in that case.
                    If Not IsDBNull(Me.m_Bookdataset.HeaderTable.Rows(0)("IdBitacora")) Then
                        SplashScreenManager1.ShowWaitForm()
                        SplashScreenManager1.SetWaitFormCaption("Actualizando informacion")
                        SplashScreenManager1.SetWaitFormDescription("Guardando en el book de recibos")
                        ' Each version only picks the control; the version name itself is not
                        ' passed on. A name outside these six saves no import data but still
                        ' updates the log description below.
                        Select Case m_InterfaceType
                            Case "Excel_1_0"
                                Me.InterfaceExcel.Save(Me.m_Bookdataset, TipoNominaLookUpEdit.Text)
                            Case "Excel_1_1"
                                Me.InterfaceExcel.Save(Me.m_Bookdataset, TipoNominaLookUpEdit.Text)
                            Case "Excel_1_2"
                                Me.InterfaceExcel.Save(Me.m_Bookdataset, TipoNominaLookUpEdit.Text)
                            Case "Texto_1_0"
                                Me.InterfaceTxt.Save(Me.m_Bookdataset, TipoNominaLookUpEdit.Text)
                            Case "Texto_1_1"
                                Me.InterfaceTxt.Save(Me.m_Bookdataset, TipoNominaLookUpEdit.Text)
                            Case "Texto_1_2"
                                Me.InterfaceTxt.Save(Me.m_Bookdataset, TipoNominaLookUpEdit.Text)
                            Case Else
                                ' Do Nothing
                        End Select

                        ' The log record is reloaded by id and only its description is changed, so
                        ' its other fields keep their stored values.
                        oBitacoraInfo = oBitacoraBAL.GetentityObject(CInt(Me.Bookdataset.HeaderTable.Rows(0)("IdBitacora")))
                        oBitacoraInfo.Descripcion = DescriptionTextEdit.Text.Trim
                        oBitacoraBAL.Save(oBitacoraInfo)

                        ' IsSaved must be True before Me.Close, otherwise FormClosing would ask to
                        ' save again and cancel the close.
                        IsSaved = True
                        SplashScreenManager1.CloseWaitForm()
                        Me.Close()
                    Else
                        Throw New Exception("No tengo el id de la bitacora para guardar.")
                    End If
                Else
                    Throw New Exception("No hay datos para guardar.")
                End If
            End If
        Catch ex As Exception
            ' The wait form may or may not be open, depending on where the failure happened, so it
            ' is closed only if visible.
            If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the picked name back into the enum and stores it in the general configuration, so the
    ''' choice becomes the default the next time the form opens. For example, picking "Texto_1_0"
    ''' saves that member, swaps in the text control and blanks the file path.
    ''' </summary>
    Private Sub LayoutBarEditItem_EditValueChanged(sender As Object, e As EventArgs) Handles LayoutBarEditItem.EditValueChanged
        Me.Cursor = Cursors.WaitCursor
        Try
        Dim configurationBussiness As New CLS_GeneralConfigBAL
        Dim configurationInfo As New CLS_GeneralConfigInfo

        configurationInfo = configurationBussiness.GetGeneralConfig()
        ' Enum.Parse succeeds because the combo items come from Enum.GetNames in
        ' LoadCombosInformation.
        configurationInfo.TipoInterfaz = CType([Enum].Parse(GetType(CLS_GeneralConfigInfo.InterfaceType), CStr(LayoutBarEditItem.EditValue)), CLS_GeneralConfigInfo.InterfaceType)

        configurationBussiness.Save(configurationInfo)
        m_InterfaceType = CStr(LayoutBarEditItem.EditValue)
        GetActiveInterface()

        ' A path chosen for the previous interface would not belong to the new control, so it is
        ' cleared.
        Me.FileNameButtonEdit.Text = String.Empty
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' Sits outside the Try, so the cursor is reset on both success and failure.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the embedded Excel layout template to a path the user chooses.
    ''' </summary>
    Private Sub DownloadExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DownloadExcelBarButtonItem.ItemClick
        Try
            SaveFileDialog1.Filter = "Archivo Excel (*.xls) |*.xls"
            SaveFileDialog1.FileName = "LayoutNomina.xls"
            SaveFileDialog1.Title = "Guara el archivo de excel"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrWhiteSpace(SaveFileDialog1.FileName) Then
                ' The success notice is thrown as an exception, so the shared Catch displays it. A
                ' False result from WriteFile shows nothing.
                If CLS_FileAccess.WriteFile(SaveFileDialog1.FileName, My.Resources.LayoutRecibosNomina1_0_2) = True Then
                    Throw New Exception("Se descargo el archivo a la siguiente ruta: " & vbNewLine & SaveFileDialog1.FileName & " ")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the Excel download, but it writes the embedded text layout template.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Try
            SaveFileDialog1.Filter = "Archivo Plano (*.txt) |*.txt"
            SaveFileDialog1.FileName = "LayoutNomina.txt"
            SaveFileDialog1.Title = "Guara el archivo txt"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not String.IsNullOrWhiteSpace(SaveFileDialog1.FileName) Then
                    If CLS_FileAccess.WriteFile(SaveFileDialog1.FileName, My.Resources.layoutrecibonettxt_1_0_0_01) = True Then
                        Throw New Exception("Se descargo el archivo a la siguiente ruta: " & vbNewLine & SaveFileDialog1.FileName & " ")
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' With data loaded and a Yes answer, the close is cancelled and Save runs instead; Save closes
    ''' the form itself after setting IsSaved. If Save fails, the form stays open.
    ''' </summary>
    Private Sub xRNC130010_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not IsSaved Then
            If m_Bookdataset IsNot Nothing AndAlso MessageBox.Show("CONFIRMA QUE DESEA SALIR Y GUARDAR LA INFORMACION", "Informacion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.SaveBarButtonItem.PerformClick()
                e.Cancel = True
            Else
                ' A No answer, or no dataset at all, drops the data and marks it handled so the
                ' close proceeds.
                m_Bookdataset = Nothing
                IsSaved = True
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the book editor for "eTipoNominas" modally when that book exists, then reloads the
    ''' combos so new payroll types appear. The reload also resets the interface from the stored
    ''' configuration.
    ''' </summary>
    Private Sub AddSimpleButton_Click(sender As System.Object, e As System.EventArgs) Handles TNAddSimpleButton.Click
        Dim oBookInfo As CLS_BookInfo = New CLS_Book().GetBook("eTipoNominas")
        If oBookInfo.Id > 0 Then
            Dim xForm As Form = New WinForms.eBook.xEBC110014 With {.WindowState = System.Windows.Forms.FormWindowState.Normal, .StartPosition = FormStartPosition.CenterParent, .BookId = oBookInfo.Id, .OnlyOneDocument = True}
            xForm.ShowDialog()
            xForm.Dispose()
        End If

        Call Me.LoadCombosInformation()
    End Sub

#Region "Methods..."

    ''' <summary>
    ''' Checks the file path, then the description, then (for Excel only) the payroll type. Failures
    ''' are reported by throwing after focusing the first blank field.
    ''' </summary>
    Private Function ConfigurationIsValid() As Boolean
        If String.IsNullOrWhiteSpace(FileNameButtonEdit.Text) Then
            FileNameButtonEdit.Focus()
            Throw New Exception("Debe seleccionar un archivo.")
        ElseIf String.IsNullOrWhiteSpace(DescriptionTextEdit.Text) Then
            DescriptionTextEdit.Focus()
            Throw New Exception("Debe establecer una descripcion.")
        ElseIf m_InterfaceType.Contains("Excel") Then
            If String.IsNullOrWhiteSpace(TipoNominaLookUpEdit.Text) Then
                TipoNominaLookUpEdit.Focus()
                Throw New Exception("Debe seleccionar un tipo de nomina.")
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Empties GroupControl2 and docks the control for the current interface. Only the Excel branch
    ''' shows the payroll-type layout items; the text branch leaves their visibility unchanged.
    ''' </summary>
    Private Sub GetActiveInterface()
        GroupControl2.Controls.Clear()

        If m_InterfaceType.Contains("Excel") Then
            InterfaceExcel.Dock = DockStyle.Fill
            Me.GroupControl2.Controls.Add(InterfaceExcel)

            Me.TNLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Me.TNLayoutControlItem3.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        ElseIf m_InterfaceType.Contains("Texto") Then
            InterfaceTxt.Dock = DockStyle.Fill
            Me.GroupControl2.Controls.Add(InterfaceTxt)
        Else
            'Nothing to do.
        End If
    End Sub

    ''' <summary>
    ''' Throws when the configuration is missing or its stored interface is not a defined enum
    ''' member. Both failures are handled by the caller.
    ''' </summary>
    Private Sub LoadCombosInformation()
        Dim configurationInfo As New CLS_GeneralConfigInfo
        Dim configurationBussiness As New CLS_GeneralConfigBAL

        configurationInfo = configurationBussiness.GetGeneralConfig()

        If configurationInfo Is Nothing Then
            MissingConfiguration = True
            Throw New Exception("Favor de agregar la configuración")
        End If

        If Not configurationInfo Is Nothing Then
            ' Enum.GetName returns Nothing for a value that is not a defined member, which the
            ' next check turns into an error.
            m_InterfaceType = [Enum].GetName(GetType(CLS_GeneralConfigInfo.InterfaceType), configurationInfo.TipoInterfaz)
            If m_InterfaceType Is Nothing Then
                Throw New Exception("Interfaz no valida. Favor de seleccionar un tipo de interfaz de importación valida en la configuración general.")
            End If
            Dim types As String() = [Enum].GetNames(GetType(CLS_GeneralConfigInfo.InterfaceType))
            If (Not types Is Nothing) AndAlso (types.Length <> 0) Then
                Me.LayoutRepositoryItemComboBox.Items.Clear()
                For Each typeValues As String In types
                    Me.LayoutRepositoryItemComboBox.Items.Add(typeValues)
                Next
            End If


            ' Selects the stored interface in the combo, whose items were just rebuilt from every
            ' enum name.
            Me.LayoutBarEditItem.EditValue = m_InterfaceType

            Dim oTipoNominaBAL = New CLS_TipoNominaBAL()
            TipoNominaLookUpEdit.Properties.DataSource = oTipoNominaBAL.GetEntityObjects()
            ' Display and value are both the name, so the text passed to Save is the payroll type
            ' name.
            TipoNominaLookUpEdit.Properties.DisplayMember = "Name"
            TipoNominaLookUpEdit.Properties.ValueMember = "Name"

            GetActiveInterface()
        End If
    End Sub

    ''' <summary>
    ''' Exports whatever grid the active import control holds; an absent grid or an unbound grid
    ''' gets the empty-report message.
    ''' </summary>
    Private Sub ExportarExcelBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportarExcelBarButtonItem.ItemClick
        Try
            Dim grid As DevExpress.XtraGrid.GridControl = BuscarGridControl(Me.GroupControl2)

            If Not grid Is Nothing AndAlso Not grid.DataSource Is Nothing Then
                WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(grid)
            Else
                MessageBox.Show(String.Format("Reporte de mensajes vacio."), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xRNC130010.ExportarExcelBarButtonItem [{0}] .", ex.Message), "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Searches depth first in Controls order and returns the first GridControl found, or Nothing
    ''' when the tree has none.
    ''' </summary>
    Public Function BuscarGridControl(ByVal controlPadre As Control) As DevExpress.XtraGrid.GridControl
        For Each ctr As Control In controlPadre.Controls
            If TypeOf (ctr) Is DevExpress.XtraGrid.GridControl Then
                Return DirectCast(ctr, DevExpress.XtraGrid.GridControl)
            ElseIf ctr.HasChildren Then
                Dim childGrid As DevExpress.XtraGrid.GridControl = Me.BuscarGridControl(ctr)
                If Not childGrid Is Nothing Then
                    Return childGrid
                End If
            End If
        Next
        Return Nothing
    End Function

#End Region

End Class
