Namespace Forms
Partial Class xRNC140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xRNC140010))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ViewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReEnviarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CancelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.VerXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ExportXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.GuardataRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Send2GuardataBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.seachrBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.Export2ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemReload = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RestoredefaultBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.Validaciones = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ValidaContraSATBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.RepositoryItemSpinEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.InvoicesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.InvoicesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnClaveEntFed = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnEmail = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnSerie = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnRfc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnUUID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnUsuario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNoControl = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNoOrden = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNoRemision = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CurrencyGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CashGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumEmpleadoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaPagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TipoNominaGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PeriodicidadPagoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SucursalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsInGuardataGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GeneralRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RepositoryItemTimeEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.FilterPanelControl = New DevExpress.XtraEditors.PanelControl()
        Me.MonthComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.MonthLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.YearSpinEdit = New DevExpress.XtraEditors.SpinEdit()
        Me.YearLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.SearchSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.XtraProgressControl1 = New LORVAVEX.MINETRA.WinForms.XtraProgressControl()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoicesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoicesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterPanelControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterPanelControl.SuspendLayout()
        CType(Me.MonthComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YearSpinEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ViewBarButtonItem, Me.ReEnviarBarButtonItem, Me.CancelBarButtonItem, Me.VerXMLBarButtonItem, Me.ExportXMLBarButtonItem, Me.ExportPDFBarButtonItem, Me.PrintPDFBarButtonItem, Me.RestoredefaultBarButtonItem, Me.Export2ExcelBarButtonItem, Me.seachrBarButtonItem, Me.PreviewBarButtonItem, Me.Send2GuardataBarButtonItem, Me.BarButtonItemReload, Me.ValidaContraSATBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImage
        Me.RibbonControl.MaxItemId = 30
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTimeEdit1, Me.RepositoryItemDateEdit1, Me.RepositoryItemSpinEdit1, Me.RepositoryItemSpinEdit2})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(772, 154)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.XtraProgressControl1)
        Me.ClientPanel.Dock = System.Windows.Forms.DockStyle.None
        Me.ClientPanel.Location = New System.Drawing.Point(0, 226)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 322)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2, Me.GuardataRibbonPageGroup, Me.RibbonPageGroup4, Me.RibbonPageGroup3, Me.Validaciones})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Recibos Generados"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ViewBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ReEnviarBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CancelBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.VerXMLBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "General"
        '
        'ViewBarButtonItem
        '
        Me.ViewBarButtonItem.Caption = "Visualizar"
        Me.ViewBarButtonItem.Id = 8
        Me.ViewBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.ViewBarButtonItem.Name = "ViewBarButtonItem"
        '
        'ReEnviarBarButtonItem
        '
        Me.ReEnviarBarButtonItem.Caption = "Reenviar"
        Me.ReEnviarBarButtonItem.Id = 9
        Me.ReEnviarBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.ReEnviarBarButtonItem.Name = "ReEnviarBarButtonItem"
        '
        'CancelBarButtonItem
        '
        Me.CancelBarButtonItem.Caption = "Cancelar"
        Me.CancelBarButtonItem.Id = 10
        Me.CancelBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.CancelBarButtonItem.Name = "CancelBarButtonItem"
        '
        'VerXMLBarButtonItem
        '
        Me.VerXMLBarButtonItem.Caption = "Ver XML"
        Me.VerXMLBarButtonItem.Id = 11
        Me.VerXMLBarButtonItem.ImageOptions.LargeImageIndex = 6
        Me.VerXMLBarButtonItem.Name = "VerXMLBarButtonItem"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExportXMLBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExportPDFBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.PrintPDFBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Opciones"
        '
        'ExportXMLBarButtonItem
        '
        Me.ExportXMLBarButtonItem.Caption = "Exportar XML"
        Me.ExportXMLBarButtonItem.Id = 12
        Me.ExportXMLBarButtonItem.ImageOptions.LargeImageIndex = 9
        Me.ExportXMLBarButtonItem.Name = "ExportXMLBarButtonItem"
        '
        'ExportPDFBarButtonItem
        '
        Me.ExportPDFBarButtonItem.Caption = "Exportar PDF"
        Me.ExportPDFBarButtonItem.Id = 13
        Me.ExportPDFBarButtonItem.ImageOptions.LargeImageIndex = 22
        Me.ExportPDFBarButtonItem.Name = "ExportPDFBarButtonItem"
        '
        'PrintPDFBarButtonItem
        '
        Me.PrintPDFBarButtonItem.Caption = "Imprimir PDF"
        Me.PrintPDFBarButtonItem.Id = 14
        Me.PrintPDFBarButtonItem.ImageOptions.LargeImageIndex = 14
        Me.PrintPDFBarButtonItem.Name = "PrintPDFBarButtonItem"
        '
        'GuardataRibbonPageGroup
        '
        Me.GuardataRibbonPageGroup.ItemLinks.Add(Me.Send2GuardataBarButtonItem)
        Me.GuardataRibbonPageGroup.Name = "GuardataRibbonPageGroup"
        Me.GuardataRibbonPageGroup.Text = "Guardata"
        Me.GuardataRibbonPageGroup.Visible = False
        '
        'Send2GuardataBarButtonItem
        '
        Me.Send2GuardataBarButtonItem.Caption = "Enviar a Guardata"
        Me.Send2GuardataBarButtonItem.Id = 27
        Me.Send2GuardataBarButtonItem.ImageOptions.LargeImageIndex = 28
        Me.Send2GuardataBarButtonItem.Name = "Send2GuardataBarButtonItem"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.seachrBarButtonItem)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.Export2ExcelBarButtonItem)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonItemReload)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Herramientas"
        '
        'seachrBarButtonItem
        '
        Me.seachrBarButtonItem.Caption = "Buscar"
        Me.seachrBarButtonItem.Id = 24
        Me.seachrBarButtonItem.ImageOptions.LargeImageIndex = 27
        Me.seachrBarButtonItem.Name = "seachrBarButtonItem"
        '
        'PreviewBarButtonItem
        '
        Me.PreviewBarButtonItem.Caption = "Vista Previa"
        Me.PreviewBarButtonItem.Id = 25
        Me.PreviewBarButtonItem.ImageOptions.LargeImageIndex = 26
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        '
        'Export2ExcelBarButtonItem
        '
        Me.Export2ExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.Export2ExcelBarButtonItem.Id = 23
        Me.Export2ExcelBarButtonItem.ImageOptions.LargeImageIndex = 25
        Me.Export2ExcelBarButtonItem.Name = "Export2ExcelBarButtonItem"
        '
        'BarButtonItemReload
        '
        Me.BarButtonItemReload.Caption = "Reload XML"
        Me.BarButtonItemReload.Id = 28
        Me.BarButtonItemReload.ImageOptions.LargeImageIndex = 24
        Me.BarButtonItemReload.Name = "BarButtonItemReload"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.RestoredefaultBarButtonItem)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Grid"
        '
        'RestoredefaultBarButtonItem
        '
        Me.RestoredefaultBarButtonItem.Caption = "Restaurar Grid"
        Me.RestoredefaultBarButtonItem.Id = 22
        Me.RestoredefaultBarButtonItem.ImageOptions.LargeImageIndex = 24
        Me.RestoredefaultBarButtonItem.Name = "RestoredefaultBarButtonItem"
        '
        'Validaciones
        '
        Me.Validaciones.ItemLinks.Add(Me.ValidaContraSATBarButtonItem)
        Me.Validaciones.Name = "Validaciones"
        Me.Validaciones.Text = "Validaciones"
        '
        'ValidaContraSATBarButtonItem
        '
        Me.ValidaContraSATBarButtonItem.Caption = "Validar contra SAT"
        Me.ValidaContraSATBarButtonItem.Id = 29
        Me.ValidaContraSATBarButtonItem.ImageOptions.Image = My.Resources._32
        Me.ValidaContraSATBarButtonItem.Name = "ValidaContraSATBarButtonItem"
        Me.ValidaContraSATBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        ToolTipItem1.Text = "Permite validar la vigencia de la factura ante el SAT"
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ValidaContraSATBarButtonItem.SuperTip = SuperToolTip1
        '
        'RepositoryItemSpinEdit1
        '
        Me.RepositoryItemSpinEdit1.AutoHeight = False
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'RepositoryItemSpinEdit2
        '
        Me.RepositoryItemSpinEdit2.AutoHeight = False
        Me.RepositoryItemSpinEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit2.Name = "RepositoryItemSpinEdit2"
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemDateEdit1.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.RepositoryItemDateEdit1.DisplayFormat.FormatString = "yyyy"
        Me.RepositoryItemDateEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEdit1.EditFormat.FormatString = "yyyy"
        Me.RepositoryItemDateEdit1.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEdit1.Mask.EditMask = "yyyy"
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        Me.RepositoryItemDateEdit1.VistaCalendarViewStyle = DevExpress.XtraEditors.VistaCalendarViewStyle.CenturyView
        Me.RepositoryItemDateEdit1.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[True]
        '
        'InvoicesGridControl
        '
        Me.InvoicesGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InvoicesGridControl.Location = New System.Drawing.Point(0, 181)
        Me.InvoicesGridControl.MainView = Me.InvoicesGridView
        Me.InvoicesGridControl.Name = "InvoicesGridControl"
        Me.InvoicesGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemCheckEdit2})
        Me.InvoicesGridControl.Size = New System.Drawing.Size(772, 361)
        Me.InvoicesGridControl.TabIndex = 10
        Me.InvoicesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.InvoicesGridView})
        '
        'InvoicesGridView
        '
        Me.InvoicesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnClaveEntFed, Me.GridColumnId, Me.GridColumnEmail, Me.GridColumnSerie, Me.GridColumnRfc, Me.GridColumnTotal, Me.GridColumnUUID, Me.GridColumnUsuario, Me.GridColumnNoControl, Me.GridColumnNoOrden, Me.GridColumnNoRemision, Me.CurrencyGridColumn, Me.CashGridColumn, Me.NumEmpleadoGridColumn, Me.FechaPagoGridColumn, Me.TipoNominaGridColumn, Me.PeriodicidadPagoGridColumn, Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.SucursalGridColumn, Me.IsInGuardataGridColumn})
        Me.InvoicesGridView.GridControl = Me.InvoicesGridControl
        Me.InvoicesGridView.GroupCount = 3
        Me.InvoicesGridView.GroupPanelText = "Arrastre la columna por la que desea agrupar."
        Me.InvoicesGridView.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", Me.GridColumnTotal, "{0:c2}"), New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Count, "Email", Me.GridColumnEmail, "{0} Recibos")})
        Me.InvoicesGridView.Name = "InvoicesGridView"
        Me.InvoicesGridView.OptionsView.ShowFooter = True
        Me.InvoicesGridView.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.TipoNominaGridColumn, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.PeriodicidadPagoGridColumn, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.FechaPagoGridColumn, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumn4, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'GridColumnClaveEntFed
        '
        Me.GridColumnClaveEntFed.Caption = "Clave Ent Fed"
        Me.GridColumnClaveEntFed.FieldName = "ClaveEntFed"
        Me.GridColumnClaveEntFed.MinWidth = 25
        Me.GridColumnClaveEntFed.Name = "GridColumnClaveEntFed"
        Me.GridColumnClaveEntFed.Visible = True
        Me.GridColumnClaveEntFed.VisibleIndex = 0
        Me.GridColumnClaveEntFed.Width = 94
        '
        'GridColumnId
        '
        Me.GridColumnId.Caption = "Departamento"
        Me.GridColumnId.FieldName = "Departamento"
        Me.GridColumnId.Name = "GridColumnId"
        Me.GridColumnId.OptionsColumn.AllowEdit = False
        Me.GridColumnId.OptionsColumn.ReadOnly = True
        Me.GridColumnId.Visible = True
        Me.GridColumnId.VisibleIndex = 11
        '
        'GridColumnEmail
        '
        Me.GridColumnEmail.Caption = "Email"
        Me.GridColumnEmail.FieldName = "Email"
        Me.GridColumnEmail.Name = "GridColumnEmail"
        Me.GridColumnEmail.Visible = True
        Me.GridColumnEmail.VisibleIndex = 1
        Me.GridColumnEmail.Width = 89
        '
        'GridColumnSerie
        '
        Me.GridColumnSerie.Caption = "Serie"
        Me.GridColumnSerie.FieldName = "Serie"
        Me.GridColumnSerie.Name = "GridColumnSerie"
        Me.GridColumnSerie.OptionsColumn.AllowEdit = False
        Me.GridColumnSerie.OptionsColumn.ReadOnly = True
        Me.GridColumnSerie.Visible = True
        Me.GridColumnSerie.VisibleIndex = 5
        '
        'GridColumnRfc
        '
        Me.GridColumnRfc.Caption = "RFC"
        Me.GridColumnRfc.FieldName = "RFC"
        Me.GridColumnRfc.Name = "GridColumnRfc"
        Me.GridColumnRfc.OptionsColumn.AllowEdit = False
        Me.GridColumnRfc.OptionsColumn.ReadOnly = True
        Me.GridColumnRfc.Visible = True
        Me.GridColumnRfc.VisibleIndex = 4
        '
        'GridColumnTotal
        '
        Me.GridColumnTotal.Caption = "Total"
        Me.GridColumnTotal.DisplayFormat.FormatString = "{0:c2}"
        Me.GridColumnTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnTotal.FieldName = "Total"
        Me.GridColumnTotal.Name = "GridColumnTotal"
        Me.GridColumnTotal.OptionsColumn.AllowEdit = False
        Me.GridColumnTotal.OptionsColumn.ReadOnly = True
        Me.GridColumnTotal.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:c2}")})
        Me.GridColumnTotal.Visible = True
        Me.GridColumnTotal.VisibleIndex = 8
        '
        'GridColumnUUID
        '
        Me.GridColumnUUID.Caption = "UUID"
        Me.GridColumnUUID.FieldName = "UUID"
        Me.GridColumnUUID.Name = "GridColumnUUID"
        Me.GridColumnUUID.OptionsColumn.AllowEdit = False
        Me.GridColumnUUID.OptionsColumn.ReadOnly = True
        Me.GridColumnUUID.Visible = True
        Me.GridColumnUUID.VisibleIndex = 12
        Me.GridColumnUUID.Width = 83
        '
        'GridColumnUsuario
        '
        Me.GridColumnUsuario.Caption = "Usuario"
        Me.GridColumnUsuario.FieldName = "USUARIO"
        Me.GridColumnUsuario.Name = "GridColumnUsuario"
        Me.GridColumnUsuario.OptionsColumn.AllowEdit = False
        Me.GridColumnUsuario.OptionsColumn.ReadOnly = True
        '
        'GridColumnNoControl
        '
        Me.GridColumnNoControl.Caption = "No. Control"
        Me.GridColumnNoControl.FieldName = "NoControl"
        Me.GridColumnNoControl.Name = "GridColumnNoControl"
        Me.GridColumnNoControl.OptionsColumn.AllowEdit = False
        Me.GridColumnNoControl.OptionsColumn.ReadOnly = True
        Me.GridColumnNoControl.Visible = True
        Me.GridColumnNoControl.VisibleIndex = 6
        '
        'GridColumnNoOrden
        '
        Me.GridColumnNoOrden.Caption = "No. Orden"
        Me.GridColumnNoOrden.FieldName = "NoDeOrden"
        Me.GridColumnNoOrden.Name = "GridColumnNoOrden"
        Me.GridColumnNoOrden.OptionsColumn.AllowEdit = False
        Me.GridColumnNoOrden.OptionsColumn.ReadOnly = True
        '
        'GridColumnNoRemision
        '
        Me.GridColumnNoRemision.Caption = "No. Remision"
        Me.GridColumnNoRemision.FieldName = "NoRemision"
        Me.GridColumnNoRemision.Name = "GridColumnNoRemision"
        Me.GridColumnNoRemision.OptionsColumn.AllowEdit = False
        Me.GridColumnNoRemision.OptionsColumn.ReadOnly = True
        '
        'CurrencyGridColumn
        '
        Me.CurrencyGridColumn.Caption = "Moneda"
        Me.CurrencyGridColumn.FieldName = "Moneda"
        Me.CurrencyGridColumn.Name = "CurrencyGridColumn"
        Me.CurrencyGridColumn.OptionsColumn.AllowEdit = False
        Me.CurrencyGridColumn.OptionsColumn.ReadOnly = True
        '
        'CashGridColumn
        '
        Me.CashGridColumn.Caption = "Tipo de Cambio"
        Me.CashGridColumn.DisplayFormat.FormatString = "{0:c2}"
        Me.CashGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.CashGridColumn.FieldName = "Paridad"
        Me.CashGridColumn.Name = "CashGridColumn"
        Me.CashGridColumn.OptionsColumn.AllowEdit = False
        Me.CashGridColumn.OptionsColumn.ReadOnly = True
        '
        'NumEmpleadoGridColumn
        '
        Me.NumEmpleadoGridColumn.Caption = "NumEmpleado"
        Me.NumEmpleadoGridColumn.FieldName = "NumEmpleado"
        Me.NumEmpleadoGridColumn.Name = "NumEmpleadoGridColumn"
        Me.NumEmpleadoGridColumn.OptionsColumn.AllowEdit = False
        Me.NumEmpleadoGridColumn.OptionsColumn.ReadOnly = True
        Me.NumEmpleadoGridColumn.Visible = True
        Me.NumEmpleadoGridColumn.VisibleIndex = 2
        '
        'FechaPagoGridColumn
        '
        Me.FechaPagoGridColumn.Caption = "Fecha de Pago"
        Me.FechaPagoGridColumn.FieldName = "FechaPago"
        Me.FechaPagoGridColumn.Name = "FechaPagoGridColumn"
        Me.FechaPagoGridColumn.OptionsColumn.AllowEdit = False
        Me.FechaPagoGridColumn.OptionsColumn.ReadOnly = True
        Me.FechaPagoGridColumn.Visible = True
        Me.FechaPagoGridColumn.VisibleIndex = 4
        '
        'TipoNominaGridColumn
        '
        Me.TipoNominaGridColumn.Caption = "Tipo de Nomina"
        Me.TipoNominaGridColumn.FieldName = "ConceptoPago"
        Me.TipoNominaGridColumn.Name = "TipoNominaGridColumn"
        Me.TipoNominaGridColumn.OptionsColumn.AllowEdit = False
        Me.TipoNominaGridColumn.OptionsColumn.ReadOnly = True
        Me.TipoNominaGridColumn.Visible = True
        Me.TipoNominaGridColumn.VisibleIndex = 9
        '
        'PeriodicidadPagoGridColumn
        '
        Me.PeriodicidadPagoGridColumn.Caption = "Periodicidad de pago"
        Me.PeriodicidadPagoGridColumn.FieldName = "PeriodicidadPago"
        Me.PeriodicidadPagoGridColumn.Name = "PeriodicidadPagoGridColumn"
        Me.PeriodicidadPagoGridColumn.Visible = True
        Me.PeriodicidadPagoGridColumn.VisibleIndex = 5
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Empleado"
        Me.GridColumn1.FieldName = "RazonSocial"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 3
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "ComprobanteId"
        Me.GridColumn2.FieldName = "ComprobanteId"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 10
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "ComprobanteBookId"
        Me.GridColumn3.FieldName = "ComprobanteBookId"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.ReadOnly = True
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Series_Folios"
        Me.GridColumn4.FieldName = "Series_Folios"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.ReadOnly = True
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 7
        '
        'SucursalGridColumn
        '
        Me.SucursalGridColumn.Caption = "Sucursal"
        Me.SucursalGridColumn.FieldName = "Sucursal"
        Me.SucursalGridColumn.Name = "SucursalGridColumn"
        '
        'IsInGuardataGridColumn
        '
        Me.IsInGuardataGridColumn.Caption = "En Guardata"
        Me.IsInGuardataGridColumn.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.IsInGuardataGridColumn.FieldName = "EnGuardata"
        Me.IsInGuardataGridColumn.Name = "IsInGuardataGridColumn"
        Me.IsInGuardataGridColumn.OptionsColumn.AllowEdit = False
        Me.IsInGuardataGridColumn.OptionsColumn.ReadOnly = True
        Me.IsInGuardataGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum)})
        Me.IsInGuardataGridColumn.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.IsInGuardataGridColumn.Visible = True
        Me.IsInGuardataGridColumn.VisibleIndex = 9
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageChecked = My.Resources.Symbol_Check
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'GeneralRibbonPage
        '
        Me.GeneralRibbonPage.Name = "GeneralRibbonPage"
        Me.GeneralRibbonPage.Text = "General"
        '
        'LargeImage
        '
        Me.LargeImage.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "Documents Search_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Documents Delete_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Mail Send Recieve 2_32x32.png")
        Me.LargeImage.Images.SetKeyName(3, "SpreadSheet Progress_32x32.png")
        Me.LargeImage.Images.SetKeyName(4, "Symbol Check_32x32.png")
        Me.LargeImage.Images.SetKeyName(5, "Symbol Up 2.png")
        Me.LargeImage.Images.SetKeyName(6, "XML Data 1_32x32.png")
        Me.LargeImage.Images.SetKeyName(7, "Copy.png")
        Me.LargeImage.Images.SetKeyName(8, "Table Row Add Before.png")
        Me.LargeImage.Images.SetKeyName(9, "iconoxml.jpg")
        Me.LargeImage.Images.SetKeyName(10, "exit_32_hot.png")
        Me.LargeImage.Images.SetKeyName(11, "Help.png")
        Me.LargeImage.Images.SetKeyName(12, "Printing-and-Publishing.png")
        Me.LargeImage.Images.SetKeyName(13, "Filter.png")
        Me.LargeImage.Images.SetKeyName(14, "Printer 2.png")
        Me.LargeImage.Images.SetKeyName(15, "1373486328_Microsoft Office 2007 Word.png")
        Me.LargeImage.Images.SetKeyName(16, "Calender New.png")
        Me.LargeImage.Images.SetKeyName(17, "Excel.png")
        Me.LargeImage.Images.SetKeyName(18, "Printer.png")
        Me.LargeImage.Images.SetKeyName(19, "Search.png")
        Me.LargeImage.Images.SetKeyName(20, "1383960032_Word_alt_1.png")
        Me.LargeImage.Images.SetKeyName(21, "1383959910_application-xml.png")
        Me.LargeImage.Images.SetKeyName(22, "1383959951_ACP_PDF 2_file_document.png")
        Me.LargeImage.Images.SetKeyName(23, "1372127946_xmag.png")
        Me.LargeImage.Images.SetKeyName(24, "1372119855_interact.png")
        Me.LargeImage.Images.SetKeyName(25, "Excel.png")
        Me.LargeImage.Images.SetKeyName(26, "Printer.png")
        Me.LargeImage.Images.SetKeyName(27, "Search.png")
        Me.LargeImage.Images.SetKeyName(28, "guardata-01.png")
        '
        'RepositoryItemTimeEdit1
        '
        Me.RepositoryItemTimeEdit1.AutoHeight = False
        Me.RepositoryItemTimeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemTimeEdit1.Name = "RepositoryItemTimeEdit1"
        '
        'FilterPanelControl
        '
        Me.FilterPanelControl.Controls.Add(Me.MonthComboBoxEdit)
        Me.FilterPanelControl.Controls.Add(Me.MonthLabelControl)
        Me.FilterPanelControl.Controls.Add(Me.YearSpinEdit)
        Me.FilterPanelControl.Controls.Add(Me.YearLabelControl)
        Me.FilterPanelControl.Controls.Add(Me.SearchSimpleButton)
        Me.FilterPanelControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterPanelControl.Location = New System.Drawing.Point(0, 154)
        Me.FilterPanelControl.Name = "FilterPanelControl"
        Me.FilterPanelControl.Size = New System.Drawing.Size(772, 27)
        Me.FilterPanelControl.TabIndex = 11
        '
        'MonthComboBoxEdit
        '
        Me.MonthComboBoxEdit.Location = New System.Drawing.Point(150, 2)
        Me.MonthComboBoxEdit.Name = "MonthComboBoxEdit"
        Me.MonthComboBoxEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MonthComboBoxEdit.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.MonthComboBoxEdit.Size = New System.Drawing.Size(100, 22)
        Me.MonthComboBoxEdit.TabIndex = 6
        '
        'MonthLabelControl
        '
        Me.MonthLabelControl.Location = New System.Drawing.Point(123, 6)
        Me.MonthLabelControl.Name = "MonthLabelControl"
        Me.MonthLabelControl.Size = New System.Drawing.Size(23, 13)
        Me.MonthLabelControl.TabIndex = 5
        Me.MonthLabelControl.Text = "Mes:"
        '
        'YearSpinEdit
        '
        Me.YearSpinEdit.EditValue = New Decimal(New Integer() {2014, 0, 0, 0})
        Me.YearSpinEdit.Location = New System.Drawing.Point(41, 2)
        Me.YearSpinEdit.Name = "YearSpinEdit"
        Me.YearSpinEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.YearSpinEdit.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.YearSpinEdit.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.YearSpinEdit.Properties.IsFloatValue = False
        Me.YearSpinEdit.Properties.Mask.EditMask = "N00"
        Me.YearSpinEdit.Properties.MaxLength = 4
        Me.YearSpinEdit.Properties.MaxValue = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.YearSpinEdit.Properties.MinValue = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.YearSpinEdit.Size = New System.Drawing.Size(61, 22)
        Me.YearSpinEdit.TabIndex = 4
        '
        'YearLabelControl
        '
        Me.YearLabelControl.Location = New System.Drawing.Point(12, 6)
        Me.YearLabelControl.Name = "YearLabelControl"
        Me.YearLabelControl.Size = New System.Drawing.Size(23, 13)
        Me.YearLabelControl.TabIndex = 3
        Me.YearLabelControl.Text = "Año:"
        '
        'SearchSimpleButton
        '
        Me.SearchSimpleButton.Location = New System.Drawing.Point(268, 0)
        Me.SearchSimpleButton.Name = "SearchSimpleButton"
        Me.SearchSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.SearchSimpleButton.TabIndex = 2
        Me.SearchSimpleButton.Text = "Buscar"
        '
        'XtraProgressControl1
        '
        Me.XtraProgressControl1.Location = New System.Drawing.Point(236, 62)
        Me.XtraProgressControl1.MaxValue = 100
        Me.XtraProgressControl1.MinValue = 0
        Me.XtraProgressControl1.Name = "XtraProgressControl1"
        Me.XtraProgressControl1.ShowPorcentage = False
        Me.XtraProgressControl1.Size = New System.Drawing.Size(126, 121)
        Me.XtraProgressControl1.Step = 0
        Me.XtraProgressControl1.TabIndex = 12
        Me.XtraProgressControl1.Value = 0
        Me.XtraProgressControl1.Visible = False
        '
        'xRNC140010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 579)
        Me.Controls.Add(Me.InvoicesGridControl)
        Me.Controls.Add(Me.FilterPanelControl)
        Me.IconOptions.Icon = CType(resources.GetObject("xRNC140010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xRNC140010"
        Me.Text = "Recibos Generados"
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        Me.Controls.SetChildIndex(Me.FilterPanelControl, 0)
        Me.Controls.SetChildIndex(Me.InvoicesGridControl, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoicesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoicesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterPanelControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterPanelControl.ResumeLayout(False)
        Me.FilterPanelControl.PerformLayout()
        CType(Me.MonthComboBoxEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YearSpinEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
