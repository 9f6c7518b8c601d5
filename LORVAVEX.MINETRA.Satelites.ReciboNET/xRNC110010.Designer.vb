<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xRNC110010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xRNC110010))
        Me.OkImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IdGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FechaImportacionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.FechaGeneracionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumRegistrosGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumRecibosGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumRecinosGeneradosGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CompletoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NombreArchivoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.HasErrorGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SelectBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.NomalizeBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.Export2ExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit1.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        '
        'RibbonControl.ExpandCollapseItem
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SelectBarButtonItem, Me.PreviewBarButtonItem, Me.Export2ExcelBarButtonItem, Me.SearchBarButtonItem, Me.NomalizeBarButtonItem})
        Me.RibbonControl.LargeImages = Me.OkImageCollection
        Me.RibbonControl.MaxItemId = 16
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(780, 131)
        '
        'RibbonControl.Toolbar
        '
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GridControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 417)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        '
        'OkImageCollection
        '
        Me.OkImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.OkImageCollection.ImageStream = CType(resources.GetObject("OkImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.OkImageCollection.Images.SetKeyName(0, "1386194298_hand-right.png")
        Me.OkImageCollection.Images.SetKeyName(1, "1386368509_Select.png")
        Me.OkImageCollection.Images.SetKeyName(2, "Excel.png")
        Me.OkImageCollection.Images.SetKeyName(3, "Printer.png")
        Me.OkImageCollection.Images.SetKeyName(4, "Search.png")
        Me.OkImageCollection.Images.SetKeyName(5, "Cleaner.png")
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.RibbonControl
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemDateEdit1, Me.RepositoryItemCheckEdit1})
        Me.GridControl1.Size = New System.Drawing.Size(780, 417)
        Me.GridControl1.TabIndex = 6
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.IdGridColumn, Me.FechaImportacionGridColumn, Me.FechaGeneracionGridColumn, Me.NumRegistrosGridColumn, Me.NumRecibosGridColumn, Me.NumRecinosGeneradosGridColumn, Me.CompletoGridColumn, Me.NombreArchivoGridColumn, Me.HasErrorGridColumn})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupPanelText = "Arrastre aqui un a columna para agrupar por dicha columna."
        Me.GridView1.Name = "GridView1"
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.FechaImportacionGridColumn, DevExpress.Data.ColumnSortOrder.Descending)})
        '
        'IdGridColumn
        '
        Me.IdGridColumn.Caption = "Id"
        Me.IdGridColumn.FieldName = "Id"
        Me.IdGridColumn.Name = "IdGridColumn"
        Me.IdGridColumn.OptionsColumn.AllowEdit = False
        Me.IdGridColumn.OptionsColumn.ReadOnly = True
        Me.IdGridColumn.Visible = True
        Me.IdGridColumn.VisibleIndex = 0
        Me.IdGridColumn.Width = 52
        '
        'FechaImportacionGridColumn
        '
        Me.FechaImportacionGridColumn.Caption = "Fecha Importacion"
        Me.FechaImportacionGridColumn.ColumnEdit = Me.RepositoryItemDateEdit1
        Me.FechaImportacionGridColumn.FieldName = "FechaImportacion"
        Me.FechaImportacionGridColumn.Name = "FechaImportacionGridColumn"
        Me.FechaImportacionGridColumn.OptionsColumn.AllowEdit = False
        Me.FechaImportacionGridColumn.OptionsColumn.ReadOnly = True
        Me.FechaImportacionGridColumn.Visible = True
        Me.FechaImportacionGridColumn.VisibleIndex = 1
        Me.FechaImportacionGridColumn.Width = 111
        '
        'RepositoryItemDateEdit1
        '
        Me.RepositoryItemDateEdit1.AutoHeight = False
        Me.RepositoryItemDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit1.DisplayFormat.FormatString = "f"
        Me.RepositoryItemDateEdit1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEdit1.EditFormat.FormatString = "f"
        Me.RepositoryItemDateEdit1.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEdit1.Name = "RepositoryItemDateEdit1"
        Me.RepositoryItemDateEdit1.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'FechaGeneracionGridColumn
        '
        Me.FechaGeneracionGridColumn.Caption = "Fecha Generacion"
        Me.FechaGeneracionGridColumn.ColumnEdit = Me.RepositoryItemDateEdit1
        Me.FechaGeneracionGridColumn.FieldName = "FechaGeneracion"
        Me.FechaGeneracionGridColumn.Name = "FechaGeneracionGridColumn"
        Me.FechaGeneracionGridColumn.OptionsColumn.AllowEdit = False
        Me.FechaGeneracionGridColumn.OptionsColumn.ReadOnly = True
        Me.FechaGeneracionGridColumn.Visible = True
        Me.FechaGeneracionGridColumn.VisibleIndex = 2
        Me.FechaGeneracionGridColumn.Width = 108
        '
        'NumRegistrosGridColumn
        '
        Me.NumRegistrosGridColumn.Caption = "Num Registros"
        Me.NumRegistrosGridColumn.FieldName = "NumRegistros"
        Me.NumRegistrosGridColumn.Name = "NumRegistrosGridColumn"
        Me.NumRegistrosGridColumn.OptionsColumn.AllowEdit = False
        Me.NumRegistrosGridColumn.OptionsColumn.ReadOnly = True
        Me.NumRegistrosGridColumn.Visible = True
        Me.NumRegistrosGridColumn.VisibleIndex = 4
        Me.NumRegistrosGridColumn.Width = 86
        '
        'NumRecibosGridColumn
        '
        Me.NumRecibosGridColumn.Caption = "Num Recibos"
        Me.NumRecibosGridColumn.FieldName = "NumRecibos"
        Me.NumRecibosGridColumn.Name = "NumRecibosGridColumn"
        Me.NumRecibosGridColumn.OptionsColumn.AllowEdit = False
        Me.NumRecibosGridColumn.OptionsColumn.ReadOnly = True
        Me.NumRecibosGridColumn.Visible = True
        Me.NumRecibosGridColumn.VisibleIndex = 5
        Me.NumRecibosGridColumn.Width = 86
        '
        'NumRecinosGeneradosGridColumn
        '
        Me.NumRecinosGeneradosGridColumn.Caption = "Num Recibos Generados"
        Me.NumRecinosGeneradosGridColumn.FieldName = "NumRecinosGenerados"
        Me.NumRecinosGeneradosGridColumn.Name = "NumRecinosGeneradosGridColumn"
        Me.NumRecinosGeneradosGridColumn.OptionsColumn.AllowEdit = False
        Me.NumRecinosGeneradosGridColumn.OptionsColumn.ReadOnly = True
        Me.NumRecinosGeneradosGridColumn.Visible = True
        Me.NumRecinosGeneradosGridColumn.VisibleIndex = 6
        Me.NumRecinosGeneradosGridColumn.Width = 114
        '
        'CompletoGridColumn
        '
        Me.CompletoGridColumn.Caption = "Completo"
        Me.CompletoGridColumn.FieldName = "Completo"
        Me.CompletoGridColumn.Name = "CompletoGridColumn"
        Me.CompletoGridColumn.OptionsColumn.AllowEdit = False
        Me.CompletoGridColumn.OptionsColumn.ReadOnly = True
        Me.CompletoGridColumn.Visible = True
        Me.CompletoGridColumn.VisibleIndex = 8
        Me.CompletoGridColumn.Width = 84
        '
        'NombreArchivoGridColumn
        '
        Me.NombreArchivoGridColumn.Caption = "Nombre Archivo"
        Me.NombreArchivoGridColumn.FieldName = "NombreArchivo"
        Me.NombreArchivoGridColumn.Name = "NombreArchivoGridColumn"
        Me.NombreArchivoGridColumn.OptionsColumn.AllowEdit = False
        Me.NombreArchivoGridColumn.OptionsColumn.ReadOnly = True
        Me.NombreArchivoGridColumn.Visible = True
        Me.NombreArchivoGridColumn.VisibleIndex = 3
        Me.NombreArchivoGridColumn.Width = 149
        '
        'HasErrorGridColumn
        '
        Me.HasErrorGridColumn.Caption = "Tiene Errores"
        Me.HasErrorGridColumn.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.HasErrorGridColumn.FieldName = "HasError"
        Me.HasErrorGridColumn.Name = "HasErrorGridColumn"
        Me.HasErrorGridColumn.OptionsColumn.AllowEdit = False
        Me.HasErrorGridColumn.OptionsColumn.ReadOnly = True
        Me.HasErrorGridColumn.Visible = True
        Me.HasErrorGridColumn.VisibleIndex = 7
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        Me.RepositoryItemCheckEdit1.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Bitacora"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SelectBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.NomalizeBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'SelectBarButtonItem
        '
        Me.SelectBarButtonItem.Caption = "Seleccionar"
        Me.SelectBarButtonItem.Id = 11
        Me.SelectBarButtonItem.LargeImageIndex = 1
        Me.SelectBarButtonItem.Name = "SelectBarButtonItem"
        '
        'NomalizeBarButtonItem
        '
        Me.NomalizeBarButtonItem.Caption = "Normalizar Bitacora"
        Me.NomalizeBarButtonItem.Id = 15
        Me.NomalizeBarButtonItem.LargeImageIndex = 5
        Me.NomalizeBarButtonItem.Name = "NomalizeBarButtonItem"
        Me.NomalizeBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.Export2ExcelBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.SearchBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Herramientas"
        '
        'PreviewBarButtonItem
        '
        Me.PreviewBarButtonItem.Caption = "Vista Previa"
        Me.PreviewBarButtonItem.Id = 12
        Me.PreviewBarButtonItem.LargeImageIndex = 3
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        '
        'Export2ExcelBarButtonItem
        '
        Me.Export2ExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.Export2ExcelBarButtonItem.Id = 13
        Me.Export2ExcelBarButtonItem.LargeImageIndex = 2
        Me.Export2ExcelBarButtonItem.Name = "Export2ExcelBarButtonItem"
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 14
        Me.SearchBarButtonItem.LargeImageIndex = 4
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        '
        'xRNC110010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 579)
        Me.Name = "xRNC110010"
        Me.Text = "Bitacora recibos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OkImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents IdGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaImportacionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FechaGeneracionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents NumRegistrosGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NumRecibosGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NumRecinosGeneradosGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CompletoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NombreArchivoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SelectBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Export2ExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents HasErrorGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents NomalizeBarButtonItem As DevExpress.XtraBars.BarButtonItem
End Class
