' Lists periods in a combo and runs a background query for the chosen year, showing the result in
' a grid and exporting it to Excel. Load must run first: it creates the shared CallBack and Splash
' and fills the combo. Search passes CallBack to the business object, whose GralCallBack events
' report progress through StepCustom codes. INIT clears the grid, MESSAGER updates the splash,
' LOADDATA binds the data and picks a view, and FINISHED re-enables events. ERROR shows a message.
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore
Imports LORVAVEX.MINETRA.WinForms

Namespace Forms
Public Class xRNC210010
    Inherits eBookGeneralRibbonForm

#Region "Variables"
    ''' <summary>
    ''' Created once in Load and shared by every search, so all progress events reach the same
    ''' handler.
    ''' </summary>
    Private CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Private Splash As PROCNASA.Controls.CTRL_LoadingSplash
#End Region

#Region "Methods"
    Private Sub LoadAnios()
        Try
            ComboBoxEditPeriodos.Properties.Items.Clear()

            '1.- instancia del objeto de Negocios
            Dim objBusinessLogic As New BusinessLayer.CLS_ReciboBAL

            ' Each row's Anio column becomes one combo item, in the order the rows arrive.
            Dim dtResult As DataTable = objBusinessLogic.GetAnio

            For Each drRow As DataRow In dtResult.Rows
                ComboBoxEditPeriodos.Properties.Items.Add(drRow.Item("Anio"))
            Next

            ' Selects the first returned value so the combo is not left blank after loading.
            ComboBoxEditPeriodos.SelectedIndex = 0

        Catch ex As Exception

            ' Only the message goes up, where the Load handler's Catch shows it.
            Throw New Exception(ex.Message)
        End Try
    End Sub
#End Region

#Region "Events"


    Private Sub xRNC210010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            FormNameBarStaticItem.Caption = Me.Name

            '1.1.-Se crea una instancia de la clase con métodos asincronos
            CallBack = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack

            '1.2.- Se agrega un manejador de eventos para recibir el retorno del método asincrono
            AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack

            Splash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Default, DevExpress.Utils.HorzAlignment.Default)

            ' A failure in LoadAnios leaves the year list empty; the Catch tells the user why.
            LoadAnios()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub PanelControl1_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub RibbonControl_Click(sender As Object, e As EventArgs) Handles RibbonControl.Click

    End Sub
    Private Sub CallBack_GralCallBack(ByVal sender As Object, ByVal e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try
            ' StepCustom sets the stage of the background work, and codes not listed here are
            ' ignored.
            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show(e.Response.MssgError)
                    Splash.Hide()
                Case "MESSAGER"
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case "INIT"

                    ' Events stay off from INIT until FINISHED, while the grid is being rebound.
                    Me.bEnableEvents = False

                    Me.GridControl1.DataSource = Nothing

                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case "LOADDATA"

                    GridControl1.DataSource = e.Response.Obj
                    ' BoolValue from the response chooses the view: True gives GridViewEmpleado,
                    ' otherwise GridViewIGroup.
                    If e.Response.BoolValue Then
                        GridControl1.MainView = Me.GridViewEmpleado
                    Else
                        GridControl1.MainView = Me.GridViewIGroup
                    End If
                Case "FINISHED"
                    Me.bEnableEvents = True
                    Splash.Hide()

            End Select
        Catch ex As Exception
            ' The method name is added to the message so the error shows where it came from.
            Throw New Exception(String.Format("CallBack_GralCallBack:{0}", ex.Message))
        End Try
    End Sub
    Private Sub SimpleButtonBuscar_Click(sender As Object, e As EventArgs) Handles SimpleButtonBuscar.Click
        Try

            Dim objBAL As New BusinessLayer.CLS_ComprobanteRecibo_BAL
            ' Sharing the form's CallBack lets GetConsultas raise its progress events into
            ' CallBack_GralCallBack.
            objBAL.CallBack = CallBack

            ' CInt fails when the combo is empty or not numeric. The Catch shows the error and no
            ' search starts.
            Dim nYear As Integer = CInt(ComboBoxEditPeriodos.Text)

            Dim bEmpleados As Boolean = CheckEditEmpleados.Checked
            ' The values are read before the thread runs, so the thread does not touch the
            ' controls for them.
            Dim thGetCon As New Threading.Thread(Sub() objBAL.GetConsultas(nYear, bEmpleados))
            Me.CallBack.RunMethod(thGetCon)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub BarButtonItemeXPORT_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemeXPORT.ItemClick
        ' Exports whatever the grid currently shows, using the view that LOADDATA chose last.
        Common.Classes.CLS_Excel.ExportAndOpenExcelFile(Me.GridControl1)
    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub
#End Region
End Class
End Namespace
