Namespace Forms
Partial Class xRNC140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Friend WithEvents ViewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents InvoicesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents InvoicesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumnId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnEmail As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnSerie As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnRfc As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnTotal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnUsuario As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnNoControl As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnNoOrden As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnNoRemision As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CurrencyGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CashGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NumEmpleadoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GeneralRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents ReEnviarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CancelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents VerXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Friend WithEvents ExportXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents TipoNominaGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents RepositoryItemTimeEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents RepositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents FilterPanelControl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents MonthComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents MonthLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents YearSpinEdit As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents YearLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SearchSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents XtraProgressControl1 As WinForms.XtraProgressControl
    Friend WithEvents RestoredefaultBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents PeriodicidadPagoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Export2ExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents seachrBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SucursalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Send2GuardataBarButtonItem As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
