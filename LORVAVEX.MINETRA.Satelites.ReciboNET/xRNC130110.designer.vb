<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xRNC130110
    Inherits MINETRA.WinForms.eBookGeneralRibbonForm

    'Component overrides dispose to clean up the component list.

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xRNC130110))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.DownloadExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.LayoutBarEditItem = New DevExpress.XtraBars.BarEditItem()
        Me.LayoutRepositoryItemComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemComboBox2 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.TNAddSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DescriptionTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FileNameButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.TipoNominaLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TNLayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TNLayoutControlItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.CompletoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutRepositoryItemComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.DescriptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileNameButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TipoNominaLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TNLayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TNLayoutControlItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SaveBarButtonItem, Me.DownloadExcelBarButtonItem, Me.BarButtonItem2, Me.LayoutBarEditItem})
        Me.RibbonControl.LargeImages = Me.ImageCollection
        Me.RibbonControl.MaxItemId = 12
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemComboBox2})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(776, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.SplitContainerControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(776, 400)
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
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup3, Me.RibbonPageGroup2})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Importacion"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Herramientas"
        '
        'SaveBarButtonItem
        '
        Me.SaveBarButtonItem.Caption = "Guardar"
        Me.SaveBarButtonItem.Id = 8
        Me.SaveBarButtonItem.ImageOptions.LargeImageIndex = 2
        Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.AllowTextClipping = False
        Me.RibbonPageGroup3.ItemLinks.Add(Me.DownloadExcelBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem2)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Ejemplos"
        '
        'DownloadExcelBarButtonItem
        '
        Me.DownloadExcelBarButtonItem.Caption = "Descargar Formato Excel"
        Me.DownloadExcelBarButtonItem.Id = 12
        Me.DownloadExcelBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.DownloadExcelBarButtonItem.Name = "DownloadExcelBarButtonItem"
        Me.DownloadExcelBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Descargar Formato Txt"
        Me.BarButtonItem2.Id = 13
        Me.BarButtonItem2.ImageOptions.LargeImageIndex = 1
        Me.BarButtonItem2.Name = "BarButtonItem2"
        Me.BarButtonItem2.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.LayoutBarEditItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Tipo de importacion"
        '
        'LayoutBarEditItem
        '
        Me.LayoutBarEditItem.Caption = "Importacion de:"
        Me.LayoutBarEditItem.Edit = Me.LayoutRepositoryItemComboBox
        Me.LayoutBarEditItem.EditWidth = 120
        Me.LayoutBarEditItem.Id = 11
        Me.LayoutBarEditItem.Name = "LayoutBarEditItem"
        '
        'LayoutRepositoryItemComboBox
        '
        Me.LayoutRepositoryItemComboBox.AutoHeight = False
        Me.LayoutRepositoryItemComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LayoutRepositoryItemComboBox.Name = "LayoutRepositoryItemComboBox"
        '
        'RepositoryItemComboBox2
        '
        Me.RepositoryItemComboBox2.AutoHeight = False
        Me.RepositoryItemComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox2.Name = "RepositoryItemComboBox2"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.GroupControl1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.GroupControl2)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(776, 400)
        Me.SplitContainerControl1.SplitterPosition = 119
        Me.SplitContainerControl1.TabIndex = 0
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LayoutControl1)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(776, 119)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Informacion de la importacion"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TNAddSimpleButton)
        Me.LayoutControl1.Controls.Add(Me.DescriptionTextEdit)
        Me.LayoutControl1.Controls.Add(Me.FileNameButtonEdit)
        Me.LayoutControl1.Controls.Add(Me.TipoNominaLookUpEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(2, 20)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(772, 97)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'TNAddSimpleButton
        '
        Me.TNAddSimpleButton.Location = New System.Drawing.Point(677, 60)
        Me.TNAddSimpleButton.Name = "TNAddSimpleButton"
        Me.TNAddSimpleButton.Size = New System.Drawing.Size(83, 22)
        Me.TNAddSimpleButton.StyleController = Me.LayoutControl1
        Me.TNAddSimpleButton.TabIndex = 7
        Me.TNAddSimpleButton.Text = "Agregar"
        '
        'DescriptionTextEdit
        '
        Me.DescriptionTextEdit.Location = New System.Drawing.Point(101, 36)
        Me.DescriptionTextEdit.MenuManager = Me.RibbonControl
        Me.DescriptionTextEdit.Name = "DescriptionTextEdit"
        Me.DescriptionTextEdit.Size = New System.Drawing.Size(659, 20)
        Me.DescriptionTextEdit.StyleController = Me.LayoutControl1
        Me.DescriptionTextEdit.TabIndex = 5
        '
        'FileNameButtonEdit
        '
        Me.FileNameButtonEdit.Location = New System.Drawing.Point(101, 12)
        Me.FileNameButtonEdit.MenuManager = Me.RibbonControl
        Me.FileNameButtonEdit.Name = "FileNameButtonEdit"
        Me.FileNameButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.FileNameButtonEdit.Size = New System.Drawing.Size(659, 20)
        Me.FileNameButtonEdit.StyleController = Me.LayoutControl1
        Me.FileNameButtonEdit.TabIndex = 4
        '
        'TipoNominaLookUpEdit
        '
        Me.TipoNominaLookUpEdit.Location = New System.Drawing.Point(101, 60)
        Me.TipoNominaLookUpEdit.MenuManager = Me.RibbonControl
        Me.TipoNominaLookUpEdit.Name = "TipoNominaLookUpEdit"
        Me.TipoNominaLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TipoNominaLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name", "TipoNomina")})
        Me.TipoNominaLookUpEdit.Properties.NullText = ""
        Me.TipoNominaLookUpEdit.Size = New System.Drawing.Size(572, 20)
        Me.TipoNominaLookUpEdit.StyleController = Me.LayoutControl1
        ToolTipTitleItem1.Text = "Tipo de Nomina"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "RalleNia"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = " Se podrán incluir las siguientes denominaciones: Pago de nómina, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Aguinaldo, Prima vacacional, fondo de ahorro, liquidación, finiquito, etc. "
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.TipoNominaLookUpEdit.SuperTip = SuperToolTip1
        Me.TipoNominaLookUpEdit.TabIndex = 6
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.TNLayoutControlItem3, Me.TNLayoutControlItem})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(772, 97)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem1.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem1.Control = Me.FileNameButtonEdit
        Me.LayoutControlItem1.CustomizationFormText = "Archivo"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(752, 24)
        Me.LayoutControlItem1.Text = "Archivo"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(86, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem2.Control = Me.DescriptionTextEdit
        Me.LayoutControlItem2.CustomizationFormText = "Descripcion"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(752, 24)
        Me.LayoutControlItem2.Text = "Descripcion"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(86, 13)
        '
        'TNLayoutControlItem3
        '
        Me.TNLayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TNLayoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.TNLayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.TNLayoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.TNLayoutControlItem3.Control = Me.TipoNominaLookUpEdit
        Me.TNLayoutControlItem3.CustomizationFormText = "Tipo de Nomina"
        Me.TNLayoutControlItem3.Location = New System.Drawing.Point(0, 48)
        Me.TNLayoutControlItem3.Name = "TNLayoutControlItem3"
        Me.TNLayoutControlItem3.Size = New System.Drawing.Size(665, 29)
        Me.TNLayoutControlItem3.Text = "Tipo de Nomina"
        Me.TNLayoutControlItem3.TextSize = New System.Drawing.Size(86, 13)
        '
        'TNLayoutControlItem
        '
        Me.TNLayoutControlItem.Control = Me.TNAddSimpleButton
        Me.TNLayoutControlItem.CustomizationFormText = "Agregar"
        Me.TNLayoutControlItem.Location = New System.Drawing.Point(665, 48)
        Me.TNLayoutControlItem.Name = "TNLayoutControlItem"
        Me.TNLayoutControlItem.Size = New System.Drawing.Size(87, 29)
        Me.TNLayoutControlItem.Text = "Agregar"
        Me.TNLayoutControlItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TNLayoutControlItem.TextVisible = False
        '
        'GroupControl2
        '
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl2.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(776, 276)
        Me.GroupControl2.TabIndex = 0
        Me.GroupControl2.Text = "Informacion de Importacion"
        '
        'CompletoGridColumn
        '
        Me.CompletoGridColumn.Caption = "Completo"
        Me.CompletoGridColumn.FieldName = "Completo"
        Me.CompletoGridColumn.Name = "CompletoGridColumn"
        Me.CompletoGridColumn.OptionsColumn.AllowEdit = False
        Me.CompletoGridColumn.OptionsColumn.ReadOnly = True
        Me.CompletoGridColumn.Visible = True
        Me.CompletoGridColumn.VisibleIndex = 6
        Me.CompletoGridColumn.Width = 84
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'ImageCollection
        '
        Me.ImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection.ImageStream = CType(resources.GetObject("ImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection.Images.SetKeyName(0, "1387320489_export_excel.png")
        Me.ImageCollection.Images.SetKeyName(1, "1381444078_ticket.png")
        Me.ImageCollection.Images.SetKeyName(2, "Save.png")
        '
        'xRNC130110
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 561)
        Me.IconOptions.Icon = CType(resources.GetObject("xRNC130110.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xRNC130110"
        Me.Text = "Importacion de archivos XML"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutRepositoryItemComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.DescriptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileNameButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TipoNominaLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TNLayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TNLayoutControlItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents DescriptionTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FileNameButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CompletoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LayoutBarEditItem As DevExpress.XtraBars.BarEditItem
    Friend WithEvents LayoutRepositoryItemComboBox As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents DownloadExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents TNLayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TipoNominaLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents TNAddSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TNLayoutControlItem As DevExpress.XtraLayout.LayoutControlItem
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
