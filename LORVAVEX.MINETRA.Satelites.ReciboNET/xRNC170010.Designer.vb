<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xRNC170010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xRNC170010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ConciliarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Export2ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DockPanel4_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.DockPanel4 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ButtonEdit1 = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.DateEdit1 = New DevExpress.XtraEditors.DateEdit()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.BandedGridView1 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.gridBand2 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.Num_EmpleadoGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.TotalGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.ExistReciboGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.gridBand3 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.TipoNominaGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.ClaveNominaGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.Series_FoliosGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.ComprobanteBookIdGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.ComprobanteIdGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.IsCanceledGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.TimbreTotalGridColumn = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.BandedGridColumn1 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEdit2 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanel4.SuspendLayout()
        CType(Me.ButtonEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BandedGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ConciliarBarButtonItem, Me.Export2ExcelBarButtonItem, Me.PreviewBarButtonItem, Me.SearchBarButtonItem, Me.BarEditItem1, Me.BarEditItem2})
        Me.RibbonControl.LargeImages = Me.LargeImage
        Me.RibbonControl.MaxItemId = 15
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1, Me.RepositoryItemPictureEdit1})
        Me.RibbonControl.Size = New System.Drawing.Size(981, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LabelControl4)
        Me.ClientPanel.Controls.Add(Me.LabelControl3)
        Me.ClientPanel.Controls.Add(Me.TextEdit2)
        Me.ClientPanel.Controls.Add(Me.TextEdit1)
        Me.ClientPanel.Controls.Add(Me.GridControl1)
        Me.ClientPanel.Controls.Add(Me.DateEdit1)
        Me.ClientPanel.Controls.Add(Me.LabelControl2)
        Me.ClientPanel.Controls.Add(Me.LabelControl1)
        Me.ClientPanel.Controls.Add(Me.ButtonEdit1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(981, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "1412975925_Revert.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Conciliacion"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.ConciliarBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'ConciliarBarButtonItem
        '
        Me.ConciliarBarButtonItem.Caption = "Conciliar"
        Me.ConciliarBarButtonItem.Id = 9
        Me.ConciliarBarButtonItem.LargeImageIndex = 11
        Me.ConciliarBarButtonItem.Name = "ConciliarBarButtonItem"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.Export2ExcelBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Herramientas"
        '
        'Export2ExcelBarButtonItem
        '
        Me.Export2ExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.Export2ExcelBarButtonItem.Id = 10
        Me.Export2ExcelBarButtonItem.LargeImageIndex = 7
        Me.Export2ExcelBarButtonItem.Name = "Export2ExcelBarButtonItem"
        '
        'PreviewBarButtonItem
        '
        Me.PreviewBarButtonItem.Caption = "Vista previa"
        Me.PreviewBarButtonItem.Id = 11
        Me.PreviewBarButtonItem.LargeImageIndex = 8
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 12
        Me.SearchBarButtonItem.LargeImageIndex = 9
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "ecM4q8Mcn.png")
        '
        'LargeImage
        '
        Me.LargeImage.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "Documents Search_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Documents Delete_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Mail Send Recieve 2_32x32.png")
        Me.LargeImage.Images.SetKeyName(3, "SpreadSheet Progress_32x32.png")
        Me.LargeImage.Images.SetKeyName(4, "Copy.png")
        Me.LargeImage.Images.SetKeyName(5, "Help.png")
        Me.LargeImage.Images.SetKeyName(6, "exit_32_hot.png")
        Me.LargeImage.Images.SetKeyName(7, "Excel.png")
        Me.LargeImage.Images.SetKeyName(8, "Printer.png")
        Me.LargeImage.Images.SetKeyName(9, "Search.png")
        Me.LargeImage.Images.SetKeyName(10, "conciliation_128.png")
        Me.LargeImage.Images.SetKeyName(11, "1420594929_Go.png")
        '
        'DockPanel4_Container
        '
        Me.DockPanel4_Container.Location = New System.Drawing.Point(4, 23)
        Me.DockPanel4_Container.Name = "DockPanel4_Container"
        Me.DockPanel4_Container.Size = New System.Drawing.Size(372, 173)
        Me.DockPanel4_Container.TabIndex = 0
        '
        'DockPanel4
        '
        Me.DockPanel4.Controls.Add(Me.DockPanel4_Container)
        Me.DockPanel4.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.DockPanel4.ID = New System.Guid("1dbe3920-1f44-4bb3-800d-ccdb5dcbb29d")
        Me.DockPanel4.Location = New System.Drawing.Point(200, 348)
        Me.DockPanel4.Name = "DockPanel4"
        Me.DockPanel4.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockPanel4.Size = New System.Drawing.Size(580, 200)
        Me.DockPanel4.Text = "DockPanel4"
        '
        'ButtonEdit1
        '
        Me.ButtonEdit1.Location = New System.Drawing.Point(387, 8)
        Me.ButtonEdit1.MenuManager = Me.RibbonControl
        Me.ButtonEdit1.Name = "ButtonEdit1"
        Me.ButtonEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEdit1.Size = New System.Drawing.Size(307, 20)
        Me.ButtonEdit1.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(289, 11)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(92, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Archivo conciliación"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemButtonEdit1
        Me.BarEditItem1.Id = 13
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(9, 11)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(71, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Fecha de pago"
        '
        'DateEdit1
        '
        Me.DateEdit1.EditValue = Nothing
        Me.DateEdit1.Location = New System.Drawing.Point(86, 8)
        Me.DateEdit1.MenuManager = Me.RibbonControl
        Me.DateEdit1.Name = "DateEdit1"
        Me.DateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEdit1.Size = New System.Drawing.Size(159, 20)
        Me.DateEdit1.TabIndex = 3
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Location = New System.Drawing.Point(3, 34)
        Me.GridControl1.MainView = Me.BandedGridView1
        Me.GridControl1.MenuManager = Me.RibbonControl
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.GridControl1.Size = New System.Drawing.Size(975, 380)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.BandedGridView1})
        '
        'BandedGridView1
        '
        Me.BandedGridView1.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.gridBand2, Me.gridBand3})
        Me.BandedGridView1.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.Num_EmpleadoGridColumn, Me.TotalGridColumn, Me.TipoNominaGridColumn, Me.ComprobanteIdGridColumn, Me.ComprobanteBookIdGridColumn, Me.ClaveNominaGridColumn, Me.Series_FoliosGridColumn, Me.IsCanceledGridColumn, Me.TimbreTotalGridColumn, Me.ExistReciboGridColumn, Me.BandedGridColumn1})
        Me.BandedGridView1.GridControl = Me.GridControl1
        Me.BandedGridView1.Name = "BandedGridView1"
        Me.BandedGridView1.OptionsView.ShowFooter = True
        '
        'gridBand2
        '
        Me.gridBand2.Caption = "Excel"
        Me.gridBand2.Columns.Add(Me.Num_EmpleadoGridColumn)
        Me.gridBand2.Columns.Add(Me.TotalGridColumn)
        Me.gridBand2.Columns.Add(Me.ExistReciboGridColumn)
        Me.gridBand2.Name = "gridBand2"
        Me.gridBand2.Width = 230
        '
        'Num_EmpleadoGridColumn
        '
        Me.Num_EmpleadoGridColumn.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Num_EmpleadoGridColumn.AppearanceCell.Options.UseBackColor = True
        Me.Num_EmpleadoGridColumn.Caption = "Num Empleado"
        Me.Num_EmpleadoGridColumn.FieldName = "Num_Empleado"
        Me.Num_EmpleadoGridColumn.Name = "Num_EmpleadoGridColumn"
        Me.Num_EmpleadoGridColumn.OptionsColumn.AllowEdit = False
        Me.Num_EmpleadoGridColumn.OptionsColumn.ReadOnly = True
        Me.Num_EmpleadoGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Num_Empleado", "{0} Registros")})
        Me.Num_EmpleadoGridColumn.Visible = True
        Me.Num_EmpleadoGridColumn.Width = 76
        '
        'TotalGridColumn
        '
        Me.TotalGridColumn.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.TotalGridColumn.AppearanceCell.Options.UseBackColor = True
        Me.TotalGridColumn.Caption = "Total"
        Me.TotalGridColumn.DisplayFormat.FormatString = "C"
        Me.TotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TotalGridColumn.FieldName = "Total"
        Me.TotalGridColumn.GroupFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TotalGridColumn.Name = "TotalGridColumn"
        Me.TotalGridColumn.OptionsColumn.AllowEdit = False
        Me.TotalGridColumn.OptionsColumn.ReadOnly = True
        Me.TotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Total", "{0:C2}")})
        Me.TotalGridColumn.Visible = True
        Me.TotalGridColumn.Width = 76
        '
        'ExistReciboGridColumn
        '
        Me.ExistReciboGridColumn.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.ExistReciboGridColumn.AppearanceCell.Options.UseBackColor = True
        Me.ExistReciboGridColumn.Caption = "Existe recibo"
        Me.ExistReciboGridColumn.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.ExistReciboGridColumn.FieldName = "ExistRecibo"
        Me.ExistReciboGridColumn.Name = "ExistReciboGridColumn"
        Me.ExistReciboGridColumn.Visible = True
        Me.ExistReciboGridColumn.Width = 78
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        Me.RepositoryItemCheckEdit1.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'gridBand3
        '
        Me.gridBand3.Caption = "ReciboNet"
        Me.gridBand3.Columns.Add(Me.TipoNominaGridColumn)
        Me.gridBand3.Columns.Add(Me.ClaveNominaGridColumn)
        Me.gridBand3.Columns.Add(Me.Series_FoliosGridColumn)
        Me.gridBand3.Columns.Add(Me.ComprobanteBookIdGridColumn)
        Me.gridBand3.Columns.Add(Me.ComprobanteIdGridColumn)
        Me.gridBand3.Columns.Add(Me.IsCanceledGridColumn)
        Me.gridBand3.Columns.Add(Me.TimbreTotalGridColumn)
        Me.gridBand3.Name = "gridBand3"
        Me.gridBand3.Width = 526
        '
        'TipoNominaGridColumn
        '
        Me.TipoNominaGridColumn.Caption = "TipoNomina"
        Me.TipoNominaGridColumn.FieldName = "TipoNomina"
        Me.TipoNominaGridColumn.Name = "TipoNominaGridColumn"
        Me.TipoNominaGridColumn.OptionsColumn.AllowEdit = False
        Me.TipoNominaGridColumn.OptionsColumn.ReadOnly = True
        Me.TipoNominaGridColumn.Visible = True
        Me.TipoNominaGridColumn.Width = 74
        '
        'ClaveNominaGridColumn
        '
        Me.ClaveNominaGridColumn.Caption = "ClaveNomina"
        Me.ClaveNominaGridColumn.FieldName = "ClaveNomina"
        Me.ClaveNominaGridColumn.Name = "ClaveNominaGridColumn"
        Me.ClaveNominaGridColumn.OptionsColumn.AllowEdit = False
        Me.ClaveNominaGridColumn.OptionsColumn.ReadOnly = True
        Me.ClaveNominaGridColumn.Visible = True
        Me.ClaveNominaGridColumn.Width = 74
        '
        'Series_FoliosGridColumn
        '
        Me.Series_FoliosGridColumn.Caption = "Serie Folio "
        Me.Series_FoliosGridColumn.FieldName = "Series_Folios"
        Me.Series_FoliosGridColumn.Name = "Series_FoliosGridColumn"
        Me.Series_FoliosGridColumn.OptionsColumn.AllowEdit = False
        Me.Series_FoliosGridColumn.OptionsColumn.ReadOnly = True
        Me.Series_FoliosGridColumn.Visible = True
        Me.Series_FoliosGridColumn.Width = 74
        '
        'ComprobanteBookIdGridColumn
        '
        Me.ComprobanteBookIdGridColumn.Caption = "ComprobanteBookId"
        Me.ComprobanteBookIdGridColumn.FieldName = "ComprobanteBookId"
        Me.ComprobanteBookIdGridColumn.Name = "ComprobanteBookIdGridColumn"
        Me.ComprobanteBookIdGridColumn.OptionsColumn.AllowEdit = False
        Me.ComprobanteBookIdGridColumn.OptionsColumn.ReadOnly = True
        Me.ComprobanteBookIdGridColumn.Visible = True
        Me.ComprobanteBookIdGridColumn.Width = 74
        '
        'ComprobanteIdGridColumn
        '
        Me.ComprobanteIdGridColumn.Caption = "ComprobanteId"
        Me.ComprobanteIdGridColumn.FieldName = "ComprobanteId"
        Me.ComprobanteIdGridColumn.Name = "ComprobanteIdGridColumn"
        Me.ComprobanteIdGridColumn.OptionsColumn.AllowEdit = False
        Me.ComprobanteIdGridColumn.OptionsColumn.ReadOnly = True
        Me.ComprobanteIdGridColumn.Visible = True
        Me.ComprobanteIdGridColumn.Width = 74
        '
        'IsCanceledGridColumn
        '
        Me.IsCanceledGridColumn.Caption = "Esta cancelado"
        Me.IsCanceledGridColumn.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.IsCanceledGridColumn.FieldName = "IsCanceled"
        Me.IsCanceledGridColumn.Name = "IsCanceledGridColumn"
        Me.IsCanceledGridColumn.OptionsColumn.AllowEdit = False
        Me.IsCanceledGridColumn.OptionsColumn.ReadOnly = True
        Me.IsCanceledGridColumn.Visible = True
        Me.IsCanceledGridColumn.Width = 74
        '
        'TimbreTotalGridColumn
        '
        Me.TimbreTotalGridColumn.Caption = "Timbre Total"
        Me.TimbreTotalGridColumn.DisplayFormat.FormatString = "C"
        Me.TimbreTotalGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TimbreTotalGridColumn.FieldName = "TimbreTotal"
        Me.TimbreTotalGridColumn.GroupFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TimbreTotalGridColumn.Name = "TimbreTotalGridColumn"
        Me.TimbreTotalGridColumn.OptionsColumn.AllowEdit = False
        Me.TimbreTotalGridColumn.OptionsColumn.ReadOnly = True
        Me.TimbreTotalGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TimbreTotal", "{0:c2}")})
        Me.TimbreTotalGridColumn.Visible = True
        Me.TimbreTotalGridColumn.Width = 82
        '
        'BandedGridColumn1
        '
        Me.BandedGridColumn1.Caption = "BandedGridColumn1"
        Me.BandedGridColumn1.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.BandedGridColumn1.FieldName = "Duplicado"
        Me.BandedGridColumn1.Name = "BandedGridColumn1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemPictureEdit1
        Me.BarEditItem2.Glyph = My.Resources.Resources._1407447721_advance_search
        Me.BarEditItem2.Id = 14
        Me.BarEditItem2.LargeGlyph = My.Resources.Resources._1407447721_advance_search
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.HtmlImages = Me.LargeImage
        Me.RepositoryItemPictureEdit1.InitialImage = My.Resources.Resources._1407447721_advance_search
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'TextEdit1
        '
        Me.TextEdit1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextEdit1.Location = New System.Drawing.Point(829, 6)
        Me.TextEdit1.MenuManager = Me.RibbonControl
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Salmon
        Me.TextEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.TextEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.TextEdit1.Size = New System.Drawing.Size(46, 20)
        Me.TextEdit1.TabIndex = 5
        '
        'TextEdit2
        '
        Me.TextEdit2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextEdit2.Location = New System.Drawing.Point(932, 6)
        Me.TextEdit2.MenuManager = Me.RibbonControl
        Me.TextEdit2.Name = "TextEdit2"
        Me.TextEdit2.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TextEdit2.Properties.Appearance.Options.UseBackColor = True
        Me.TextEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.TextEdit2.Size = New System.Drawing.Size(46, 20)
        Me.TextEdit2.TabIndex = 6
        '
        'LabelControl3
        '
        Me.LabelControl3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl3.Location = New System.Drawing.Point(715, 9)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(108, 13)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "Cancelado o Duplicado"
        '
        'LabelControl4
        '
        Me.LabelControl4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl4.Location = New System.Drawing.Point(881, 9)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(45, 13)
        Me.LabelControl4.TabIndex = 8
        Me.LabelControl4.Text = "No existe"
        '
        'xRNC170010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(981, 579)
        Me.Controls.Add(Me.DockPanel4)
        Me.Name = "xRNC170010"
        Me.Text = "Conciliación con Espirit"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.DockPanel4, 0)
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.ClientPanel, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        Me.ClientPanel.PerformLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanel4.ResumeLayout(False)
        CType(Me.ButtonEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BandedGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents ConciliarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Export2ExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Friend WithEvents DockPanel4_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DockPanel4 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ButtonEdit1 As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents DateEdit1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BandedGridView1 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents gridBand2 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents Num_EmpleadoGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents TotalGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents ExistReciboGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents gridBand3 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents TipoNominaGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents ClaveNominaGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents Series_FoliosGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents ComprobanteBookIdGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents ComprobanteIdGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents IsCanceledGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents TimbreTotalGridColumn As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEdit2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BandedGridColumn1 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
End Class
