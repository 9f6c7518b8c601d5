''' <summary>
''' Parámetros en uso (menu AAM): lists the option keys the program takes, with their description.
''' </summary>
Public Class xRNC180010
    Inherits DevExpress.XtraEditors.XtraForm

    Private ParametersGridControl As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill}
    Private ParametersGridView As New DevExpress.XtraGrid.Views.Grid.GridView

    Public Sub New()
        Text = "Parámetros en uso"
        Size = New Size(700, 450)
        ParametersGridControl.MainView = ParametersGridView
        Controls.Add(ParametersGridControl)
    End Sub

    Public Sub SetDataSource(ByVal Parameters As DataTable)
        ParametersGridControl.DataSource = Parameters
        ParametersGridView.BestFitColumns()
    End Sub
End Class
