' Settings form that loads the single general configuration record, shows its version, interface
' type, automatic-sending flag, project id and two print-order fields, and writes them back on
' save. On load, the print-order list and both print-order combos are filled before the stored
' configuration is applied. The version and interface combos hold enum names, so stored values are
' selected by name and parsed back on save. IdConfig carries the loaded record's Id to Save. The
' second print-order combo is rebuilt without the first combo's value whenever the first selection
' changes.
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.WinForms

Public Class xRNC120010
    ''' <summary>
    ''' Id of the loaded configuration; stays 0 unless Load finds a record with Id greater than 0.
    ''' </summary>
    Dim IdConfig As Integer = 0
    ''' <summary>
    ''' Lista de orden
    ''' </summary>
    Dim ListOrden As List(Of String) = New List(Of String)

    Private Sub xRNC120010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' LoadList must run before LoadPrintOrder, which copies ListOrden into the combos;
            ' reversed, both combos would start empty.
            LoadList()
            ' Setting the first combo's index inside LoadPrintOrder can also raise its
            ' SelectedIndexChanged handler, which rebuilds the second combo through LoadPrint.
            LoadPrintOrder()
            FormNameBarStaticItem.Caption = Me.Name
            Dim oGeneralConfigInfo = New CLS_GeneralConfigBAL().GetGeneralConfig()
            Dim ListNameVersion = [Enum].GetNames(GetType(CLS_GeneralConfigInfo.eVersion))
            If ListNameVersion IsNot Nothing AndAlso ListNameVersion.Length <> 0 Then
                For Each Version As String In ListNameVersion
                    VersionComboBoxEdit.Properties.Items.Add(Version)
                Next
            End If

            Dim Listinterfaces = [Enum].GetNames(GetType(CLS_GeneralConfigInfo.InterfaceType))
            If Listinterfaces IsNot Nothing AndAlso Listinterfaces.Length <> 0 Then
                For Each inter As String In Listinterfaces
                    LayoutComboBoxEdit.Properties.Items.Add(inter)
                Next
            End If

            ' Only a record with a positive Id is applied; otherwise the combos keep their
            ' defaults and a save sends Id 0.
            If oGeneralConfigInfo IsNot Nothing AndAlso oGeneralConfigInfo.Id > 0 Then
                VersionComboBoxEdit.SelectedItem = [Enum].GetName(GetType(CLS_GeneralConfigInfo.eVersion), oGeneralConfigInfo.Version)
                LayoutComboBoxEdit.SelectedItem = [Enum].GetName(GetType(CLS_GeneralConfigInfo.InterfaceType), oGeneralConfigInfo.TipoInterfaz)
                Send2CheckEdit.Checked = oGeneralConfigInfo.IsAutomaticSending2Guardata
                ProjectIdButtonEdit.EditValue = oGeneralConfigInfo.IdGuardataProject
                If oGeneralConfigInfo.PrintOrderPrincipal IsNot Nothing Then
                    ' Assigning the principal order raises the change handler, which refills the
                    ' second combo without that value, so the secondary must be assigned
                    ' afterwards. Example: principal "Nombre" leaves Departamento, NumEmpleado and
                    ' Sucursal for the secondary.
                    ComboBoxEditPrintOrder1.SelectedItem = oGeneralConfigInfo.PrintOrderPrincipal
                    ComboBoxEditPrintOrder2.SelectedItem = oGeneralConfigInfo.PrintOrderSecondary
                Else
                    ' With no stored print order, the principal falls back to Departamento, the
                    ' first entry of ListOrden.
                    ComboBoxEditPrintOrder1.SelectedIndex = 0
                End If

                IdConfig = oGeneralConfigInfo.Id
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Try
            If FormIsValid() Then
                Dim oGeneralConfigInfo = New CLS_GeneralConfigInfo
                oGeneralConfigInfo.Id = IdConfig
                ' Enum.Parse turns the displayed name back into its enum value; FormIsValid has
                ' already required a selection.
                oGeneralConfigInfo.Version = CType(CInt([Enum].Parse(GetType(CLS_GeneralConfigInfo.eVersion), VersionComboBoxEdit.Text)), CLS_GeneralConfigInfo.eVersion)
                oGeneralConfigInfo.TipoInterfaz = CType(CInt([Enum].Parse(GetType(CLS_GeneralConfigInfo.InterfaceType), LayoutComboBoxEdit.Text)), CLS_GeneralConfigInfo.InterfaceType)
                ' FormIsValid replaces an empty project id with 0, so CInt receives a number
                ' instead of empty text.
                oGeneralConfigInfo.IdGuardataProject = CInt(ProjectIdButtonEdit.EditValue)
                oGeneralConfigInfo.IsAutomaticSending2Guardata = Send2CheckEdit.Checked
                oGeneralConfigInfo.PrintOrderPrincipal = CStr(ComboBoxEditPrintOrder1.EditValue)
                oGeneralConfigInfo.PrintOrderSecondary = CStr(ComboBoxEditPrintOrder2.EditValue)
                ' The form closes only if Save returns without an exception; otherwise the message
                ' is shown and the form stays open with its edits.
                Call New CLS_GeneralConfigBAL().Save(oGeneralConfigInfo)
                MessageBox.Show("Configuracion actualizada", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub ProjectIdButtonEdit_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles ProjectIdButtonEdit.ButtonClick
        ' While the picker dialog is running, further clicks are ignored; Finally restores the
        ' flag even when the dialog fails.
        If bEnableEvents Then
            bEnableEvents = False

            Try
                Cursor = Cursors.WaitCursor

                Using Form As New Chk_Net.Forms.xCNC120011
                    With Form
                        ' Only an OK result with project info changes the id; cancelling keeps the
                        ' previous value.
                        If .ShowDialog() = DialogResult.OK AndAlso .ProjectInfo IsNot Nothing Then
                            ProjectIdButtonEdit.EditValue = .ProjectInfo.Id
                        End If
                    End With
                End Using
            Catch ex As Exception
                MessageBox.Show(String.Format("ProjectIdButtonEdit_ButtonClick: {0}", ex.Message))
            Finally
                SetProgramMessage("")

                Cursor = Cursors.Default

                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks the version first, then the interface, focusing the first missing one. As a side
    ''' effect it writes 0 into an empty project id editor before returning True.
    ''' </summary>
    Private Function FormIsValid() As Boolean
        If VersionComboBoxEdit.SelectedIndex < 0 Then
            MessageBox.Show("Debe seleccionar una versión del complemento.")
            VersionComboBoxEdit.Focus()
            Return False
        End If

        If LayoutComboBoxEdit.SelectedIndex < 0 Then
            MessageBox.Show("Debe seleccionar una tipo de interfaz.")
            LayoutComboBoxEdit.Focus()
            Return False
        End If

        If ProjectIdButtonEdit.EditValue Is Nothing OrElse String.IsNullOrEmpty(CStr(ProjectIdButtonEdit.EditValue)) Then
            ProjectIdButtonEdit.EditValue = 0
        End If

        Return True
    End Function
    ''' <summary>
    ''' Carga el tipo de orden de impresion
    ''' </summary>
    Private Sub LoadPrintOrder()
        Try

            ComboBoxEditPrintOrder1.Properties.Items.Clear()
            ComboBoxEditPrintOrder1.Properties.Items.AddRange(ListOrden)
            ComboBoxEditPrintOrder1.SelectedIndex = 0
            ComboBoxEditPrintOrder2.Properties.Items.Clear()
            Dim listaOrden = ListOrden.ToList()
            ' Removing the principal from a copy keeps the two orders different while leaving
            ' ListOrden intact for later rebuilds.
            listaOrden.Remove(CStr(ComboBoxEditPrintOrder1.SelectedItem))
            ComboBoxEditPrintOrder2.Properties.Items.AddRange(listaOrden)
            ComboBoxEditPrintOrder2.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(String.Format(":{0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Carga una lista de impresiones
    ''' </summary>
    Private Sub LoadPrint()

        Try

            ' Runs on every change of the first combo and resets the secondary to the first
            ' remaining item, so an earlier secondary choice is lost.
            ComboBoxEditPrintOrder2.Properties.Items.Clear()
            Dim listaorden2 = ListOrden.ToList()
            listaorden2.Remove(CStr(ComboBoxEditPrintOrder1.SelectedItem))
            ComboBoxEditPrintOrder2.Properties.Items.AddRange(listaorden2)
            ComboBoxEditPrintOrder2.SelectedIndex = 0

        Catch ex As Exception
            MessageBox.Show(String.Format(":{0}", ex.Message))
        End Try
    End Sub
    Private Sub LoadList()
        ' This order fixes the defaults: Departamento becomes the initial principal and
        ' NumEmpleado the initial secondary.
        ListOrden.Add("Departamento")
        ListOrden.Add("NumEmpleado")
        ListOrden.Add("Nombre")
        ListOrden.Add("Sucursal")
    End Sub

    Private Sub ComboBoxEditPrintOrder1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditPrintOrder1.SelectedIndexChanged
        LoadPrint()

    End Sub
End Class
