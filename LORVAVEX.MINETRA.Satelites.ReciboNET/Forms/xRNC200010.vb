' Lets the user pick a year from a list filled by the business layer, runs a tax report for that
' year on a separate thread, and shows the result in a grid that can be exported to Excel. The
' report code gets the shared CallBack object and reports progress through its GralCallBack event.
' That event's step codes drive the loading splash and the grid. Load must create CallBack and
' Splash before the search button is used.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Namespace Forms
Public Class xRNC200010
    Dim CallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Dim Splash As PROCNASA.Controls.CTRL_LoadingSplash

    Private Sub LoadAnios()
		Try
			Me.ComboBoxEditPeriodos.Properties.Items.Clear()

			Dim _reciboBAL As New ReciboNETCore.BusinessLayer.CLS_ReciboBAL()
			' Each row's "Anio" column becomes one item, in the order GetAnio returns the rows.
			For Each drFila As DataRow In _reciboBAL.GetAnio.Rows
				Me.ComboBoxEditPeriodos.Properties.Items.Add(drFila("Anio"))
			Next
			Me.ComboBoxEditPeriodos.SelectedIndex = 0
		Catch ex As Exception
			' Only the message is kept; the Load handler catches it and shows it in a message box.
			Throw New Exception(ex.Message)
		End Try
	End Sub
    Private Sub xRNC200010_Load(sender As Object, e As EventArgs) Handles Me.Load
		Try
			Me.FormNameBarStaticItem.Caption = Me.Name
			CallBack = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
			AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack
			Splash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Windows, DevExpress.Utils.HorzAlignment.Default)
			Me.LoadAnios()
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Sub

    Private Sub PanelControl1_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub RibbonControl_Click(sender As Object, e As EventArgs) Handles RibbonControl.Click

    End Sub

    Private Sub CallBack_GralCallBack(sender As Object, e As PROCNASA.BackgroundTask.CLS_BackgroundResponse)
		Try
			' INIT clears the grid and shows the splash, MESSAGER updates its text, LOADDATA binds
			' the result table, and FINISHED hides the splash. ERROR shows the error and hides the
			' splash.
			Select Case e.Response.StepCustom

				Case "ERROR"
					MessageBox.Show(e.Response.MssgError)
					Me.Splash.Hide()
				Case "MESSAGER"
					Me.Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
				Case "INIT"
					' bEnableEvents stays False from INIT until FINISHED.
					Me.bEnableEvents = False
					Me.GridControl1.DataSource = Nothing
					Me.Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
				Case "LOADDATA"
					Me.GridControl1.DataSource = e.Response.TableValue
				Case "FINISHED"
					Me.bEnableEvents = True
					Me.Splash.Hide()

			End Select

		Catch ex As Exception
			Throw New Exception(String.Format("CallBack_GralCallBack:{0}", ex.Message))
		End Try
	End Sub

    Private Sub SimpleButtonBuscar_Click(sender As Object, e As EventArgs) Handles SimpleButtonBuscar.Click
		' Text that is not an integer makes Convert.ToInt32 throw a FormatException.
		Dim iANIO As Integer = Convert.ToInt32(Me.ComboBoxEditPeriodos.Text)
		Dim _reciboBAL As New ReciboNETCore.BusinessLayer.CLS_ReciboBAL
		' The lambda captures iANIO and passes CallBack, so GetRePortImpuestos can raise the steps
		' handled in CallBack_GralCallBack.
		CallBack.RunMethod(New Threading.Thread(Sub() _reciboBAL.GetRePortImpuestos(Me.CallBack, iANIO)))
	End Sub
    Private Sub BarButtonItemeXPORT_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemeXPORT.ItemClick
		' Exports whatever the grid currently holds, so it is empty before the first search.
		CLS_Excel.ExportAndOpenExcelFile(Me.GridControl1)
	End Sub
End Class
End Namespace
