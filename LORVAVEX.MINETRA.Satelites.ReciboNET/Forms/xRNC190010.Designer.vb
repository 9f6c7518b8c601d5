Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xRNC190010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
    Friend WithEvents BarButtonItemConsultar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemSincronizar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemViewXml As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xRNC190010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItemConsultar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemSincronizar = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemViewXml = New DevExpress.XtraBars.BarButtonItem()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.LabelControlRFC = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControlRazonSocial = New DevExpress.XtraEditors.LabelControl()
        Me.GridControlCancelados = New DevExpress.XtraGrid.GridControl()
        Me.GridViewCancelados = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnUUID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnXML = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnyearCancellation = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnTimbrado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumncompanyRFC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNamecompany = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnBOOKID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNUM_DOC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnRfcTrabajador = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnNombretrabajador = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ButtonEditIdProyect = New DevExpress.XtraEditors.ButtonEdit()
        Me.ComboBoxEditYear = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ComboBoxEditMonth = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ImageCollectionCancelacion = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.GridControlCancelados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewCancelados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEditIdProyect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionCancelacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemConsultar, Me.BarButtonItemSincronizar, Me.BarButtonItemViewXml})
        Me.RibbonControl.LargeImages = Me.ImageCollectionCancelacion
        Me.RibbonControl.MaxItemId = 12
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(800, 141)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 141)
        Me.ClientPanel.Size = New System.Drawing.Size(800, 285)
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
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Verificar Estatus de Cancelación"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemConsultar)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemSincronizar)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemViewXml)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'BarButtonItemConsultar
        '
        Me.BarButtonItemConsultar.Caption = "Consultar"
        Me.BarButtonItemConsultar.Id = 9
        Me.BarButtonItemConsultar.ImageOptions.LargeImageIndex = 2
        Me.BarButtonItemConsultar.Name = "BarButtonItemConsultar"
        '
        'BarButtonItemSincronizar
        '
        Me.BarButtonItemSincronizar.Caption = "Sincronizar"
        Me.BarButtonItemSincronizar.Id = 10
        Me.BarButtonItemSincronizar.ImageOptions.LargeImageIndex = 1
        Me.BarButtonItemSincronizar.Name = "BarButtonItemSincronizar"
        '
        'BarButtonItemViewXml
        '
        Me.BarButtonItemViewXml.Caption = "Ver XML"
        Me.BarButtonItemViewXml.Id = 11
        Me.BarButtonItemViewXml.ImageOptions.LargeImageIndex = 3
        Me.BarButtonItemViewXml.Name = "BarButtonItemViewXml"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.LabelControlRFC)
        Me.LayoutControl1.Controls.Add(Me.LabelControl3)
        Me.LayoutControl1.Controls.Add(Me.LabelControl2)
        Me.LayoutControl1.Controls.Add(Me.LabelControlRazonSocial)
        Me.LayoutControl1.Controls.Add(Me.GridControlCancelados)
        Me.LayoutControl1.Controls.Add(Me.ButtonEditIdProyect)
        Me.LayoutControl1.Controls.Add(Me.ComboBoxEditYear)
        Me.LayoutControl1.Controls.Add(Me.ComboBoxEditMonth)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(800, 285)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'LabelControlRFC
        '
        Me.LabelControlRFC.Location = New System.Drawing.Point(224, 93)
        Me.LabelControlRFC.Name = "LabelControlRFC"
        Me.LabelControlRFC.Size = New System.Drawing.Size(66, 13)
        Me.LabelControlRFC.StyleController = Me.LayoutControl1
        Me.LabelControlRFC.TabIndex = 12
        Me.LabelControlRFC.Text = "LabelControl4"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(188, 93)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(32, 16)
        Me.LabelControl3.StyleController = Me.LayoutControl1
        Me.LabelControl3.TabIndex = 11
        Me.LabelControl3.Text = "RFC :"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(24, 93)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(90, 16)
        Me.LabelControl2.StyleController = Me.LayoutControl1
        Me.LabelControl2.TabIndex = 10
        Me.LabelControl2.Text = "Razon Social :"
        '
        'LabelControlRazonSocial
        '
        Me.LabelControlRazonSocial.Location = New System.Drawing.Point(118, 93)
        Me.LabelControlRazonSocial.Name = "LabelControlRazonSocial"
        Me.LabelControlRazonSocial.Size = New System.Drawing.Size(66, 13)
        Me.LabelControlRazonSocial.StyleController = Me.LayoutControl1
        Me.LabelControlRazonSocial.TabIndex = 9
        Me.LabelControlRazonSocial.Text = "LabelControl1"
        '
        'GridControlCancelados
        '
        Me.GridControlCancelados.Location = New System.Drawing.Point(12, 125)
        Me.GridControlCancelados.MainView = Me.GridViewCancelados
        Me.GridControlCancelados.MenuManager = Me.RibbonControl
        Me.GridControlCancelados.Name = "GridControlCancelados"
        Me.GridControlCancelados.Size = New System.Drawing.Size(776, 148)
        Me.GridControlCancelados.TabIndex = 8
        Me.GridControlCancelados.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewCancelados})
        '
        'GridViewCancelados
        '
        Me.GridViewCancelados.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnUUID, Me.GridColumnXML, Me.GridColumnyearCancellation, Me.GridColumnTimbrado, Me.GridColumncompanyRFC, Me.GridColumnNamecompany, Me.GridColumnBOOKID, Me.GridColumnNUM_DOC, Me.GridColumnRfcTrabajador, Me.GridColumnNombretrabajador})
        Me.GridViewCancelados.GridControl = Me.GridControlCancelados
        Me.GridViewCancelados.Name = "GridViewCancelados"
        Me.GridViewCancelados.OptionsSelection.MultiSelect = True
        Me.GridViewCancelados.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GridViewCancelados.OptionsView.ShowFooter = True
        '
        'GridColumnUUID
        '
        Me.GridColumnUUID.Caption = "UUID"
        Me.GridColumnUUID.FieldName = "UUID"
        Me.GridColumnUUID.Name = "GridColumnUUID"
        Me.GridColumnUUID.Visible = True
        Me.GridColumnUUID.VisibleIndex = 5
        '
        'GridColumnXML
        '
        Me.GridColumnXML.Caption = "XML"
        Me.GridColumnXML.FieldName = "XMLDOC"
        Me.GridColumnXML.Name = "GridColumnXML"
        Me.GridColumnXML.Visible = True
        Me.GridColumnXML.VisibleIndex = 6
        '
        'GridColumnyearCancellation
        '
        Me.GridColumnyearCancellation.Caption = "Fecha de cancelacion"
        Me.GridColumnyearCancellation.FieldName = "FECHACANCELADO"
        Me.GridColumnyearCancellation.Name = "GridColumnyearCancellation"
        '
        'GridColumnTimbrado
        '
        Me.GridColumnTimbrado.Caption = "Fecha Timbrado"
        Me.GridColumnTimbrado.FieldName = "FECHATIMBRADO"
        Me.GridColumnTimbrado.Name = "GridColumnTimbrado"
        Me.GridColumnTimbrado.Visible = True
        Me.GridColumnTimbrado.VisibleIndex = 7
        '
        'GridColumncompanyRFC
        '
        Me.GridColumncompanyRFC.Caption = "RFC Emisor"
        Me.GridColumncompanyRFC.FieldName = "EmisorRFC"
        Me.GridColumncompanyRFC.Name = "GridColumncompanyRFC"
        Me.GridColumncompanyRFC.Visible = True
        Me.GridColumncompanyRFC.VisibleIndex = 2
        '
        'GridColumnNamecompany
        '
        Me.GridColumnNamecompany.Caption = "Emisor"
        Me.GridColumnNamecompany.FieldName = "EmisorName"
        Me.GridColumnNamecompany.Name = "GridColumnNamecompany"
        Me.GridColumnNamecompany.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "EmisorRFC", "Total Registros:{0}")})
        Me.GridColumnNamecompany.Visible = True
        Me.GridColumnNamecompany.VisibleIndex = 1
        '
        'GridColumnBOOKID
        '
        Me.GridColumnBOOKID.Caption = "BookId"
        Me.GridColumnBOOKID.FieldName = "BookId"
        Me.GridColumnBOOKID.Name = "GridColumnBOOKID"
        '
        'GridColumnNUM_DOC
        '
        Me.GridColumnNUM_DOC.Caption = "ID"
        Me.GridColumnNUM_DOC.FieldName = "ID"
        Me.GridColumnNUM_DOC.Name = "GridColumnNUM_DOC"
        '
        'GridColumnRfcTrabajador
        '
        Me.GridColumnRfcTrabajador.Caption = "RFC Receptor"
        Me.GridColumnRfcTrabajador.FieldName = "RFCTRABAJADOR"
        Me.GridColumnRfcTrabajador.Name = "GridColumnRfcTrabajador"
        Me.GridColumnRfcTrabajador.Visible = True
        Me.GridColumnRfcTrabajador.VisibleIndex = 4
        '
        'GridColumnNombretrabajador
        '
        Me.GridColumnNombretrabajador.Caption = "Receptor"
        Me.GridColumnNombretrabajador.FieldName = "NOMBRETRABAJADOR"
        Me.GridColumnNombretrabajador.Name = "GridColumnNombretrabajador"
        Me.GridColumnNombretrabajador.Visible = True
        Me.GridColumnNombretrabajador.VisibleIndex = 3
        '
        'ButtonEditIdProyect
        '
        Me.ButtonEditIdProyect.Location = New System.Drawing.Point(84, 45)
        Me.ButtonEditIdProyect.MenuManager = Me.RibbonControl
        Me.ButtonEditIdProyect.Name = "ButtonEditIdProyect"
        Me.ButtonEditIdProyect.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEditIdProyect.Size = New System.Drawing.Size(692, 20)
        Me.ButtonEditIdProyect.StyleController = Me.LayoutControl1
        Me.ButtonEditIdProyect.TabIndex = 4
        '
        'ComboBoxEditYear
        '
        Me.ComboBoxEditYear.Location = New System.Drawing.Point(84, 69)
        Me.ComboBoxEditYear.Name = "ComboBoxEditYear"
        Me.ComboBoxEditYear.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEditYear.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxEditYear.Size = New System.Drawing.Size(314, 20)
        Me.ComboBoxEditYear.StyleController = Me.LayoutControl1
        Me.ComboBoxEditYear.TabIndex = 5
        '
        'ComboBoxEditMonth
        '
        Me.ComboBoxEditMonth.Location = New System.Drawing.Point(462, 69)
        Me.ComboBoxEditMonth.Name = "ComboBoxEditMonth"
        Me.ComboBoxEditMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEditMonth.Properties.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.ComboBoxEditMonth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxEditMonth.Size = New System.Drawing.Size(314, 20)
        Me.ComboBoxEditMonth.StyleController = Me.LayoutControl1
        Me.ComboBoxEditMonth.TabIndex = 6
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup1, Me.LayoutControlItem2})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(800, 285)
        Me.Root.TextVisible = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem1})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(780, 113)
        Me.LayoutControlGroup1.Text = "Datos Generales"
        '
        'LayoutControlItem
        '
        Me.LayoutControlItem.Control = Me.ButtonEditIdProyect
        Me.LayoutControlItem.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem.Name = "LayoutControlItem"
        Me.LayoutControlItem.Size = New System.Drawing.Size(756, 24)
        Me.LayoutControlItem.Text = "ID Proyecto"
        Me.LayoutControlItem.TextSize = New System.Drawing.Size(57, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.ComboBoxEditYear
        Me.LayoutControlItem1.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutControlItem1.CustomizationFormText = "Año"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(378, 24)
        Me.LayoutControlItem1.Text = "Año"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(57, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.ComboBoxEditMonth
        Me.LayoutControlItem3.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutControlItem3.CustomizationFormText = "Mes"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(378, 24)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(378, 24)
        Me.LayoutControlItem3.Text = "Mes"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(57, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.LabelControlRazonSocial
        Me.LayoutControlItem4.Location = New System.Drawing.Point(94, 48)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(70, 20)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.LabelControl2
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(94, 20)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.LabelControl3
        Me.LayoutControlItem6.Location = New System.Drawing.Point(164, 48)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(36, 20)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.LabelControlRFC
        Me.LayoutControlItem7.Location = New System.Drawing.Point(200, 48)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(556, 20)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.GridControlCancelados
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 113)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(780, 152)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'ImageCollectionCancelacion
        '
        Me.ImageCollectionCancelacion.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollectionCancelacion.ImageStream = CType(resources.GetObject("ImageCollectionCancelacion.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionCancelacion.Images.SetKeyName(0, "Contact Search.png")
        Me.ImageCollectionCancelacion.Images.SetKeyName(1, "Symbol Refresh 4.png")
        Me.ImageCollectionCancelacion.Images.SetKeyName(2, "Symbol Search.png")
        Me.ImageCollectionCancelacion.Images.SetKeyName(3, "xml.png")
        '
        'xRNC190010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.IconOptions.Icon = CType(resources.GetObject("xRNC190010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xRNC190010"
        Me.Text = "xRNC190010"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.GridControlCancelados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewCancelados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEditIdProyect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionCancelacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GridControlCancelados As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewCancelados As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumnUUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnXML As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnyearCancellation As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnTimbrado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumncompanyRFC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnNamecompany As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnBOOKID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnNUM_DOC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnRfcTrabajador As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnNombretrabajador As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ButtonEditIdProyect As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ComboBoxEditYear As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ComboBoxEditMonth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControlRFC As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControlRazonSocial As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImageCollectionCancelacion As DevExpress.Utils.ImageCollection

End Class
End Namespace
