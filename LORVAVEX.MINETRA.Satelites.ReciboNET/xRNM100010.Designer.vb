<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xRNM100010
    Inherits LORVAVEX.MINETRA.WinForms.MinetraMainMenuRibbonMDIForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xRNM100010))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem12 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem13 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem14 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.GeneralConfigBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemFACTURAK = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemSucursal = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemPlantillasImpresion = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemEmpresa = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.CHKBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CleanBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.QrCodeBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CleanerecibosBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ParametrosUsoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage3 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PendienteEnvioBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RecibosFaltantesBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.GeneradosBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemImpuestos = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemConceptos = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionRecibosBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RecibosGeneradosBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CanceladosBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.RibbonPage4 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ConciliacionBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage5 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItemExpotacionXML = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainApplicationMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonDropDownControl = Me.PopupMenu1
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.CHKBarButtonItem, Me.ImportExcelBarButtonItem, Me.GeneralConfigBarButtonItem, Me.RecibosGeneradosBarButtonItem, Me.PendienteEnvioBarButtonItem, Me.CanceladosBarButtonItem, Me.GeneradosBarButtonItem, Me.CleanBarButtonItem, Me.BarButtonItem1, Me.QrCodeBarButtonItem, Me.ImportacionRecibosBarButtonItem, Me.CleanerecibosBarButtonItem, Me.RecibosFaltantesBarButtonItem, Me.BarButtonItem, Me.ConciliacionBarButtonItem, Me.BarSubItem1, Me.BarSubItem2, Me.BarSubItem3, Me.BarSubItem4, Me.BarSubItem5, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.ParametrosUsoBarButtonItem, Me.BarButtonItemImpuestos, Me.BarButtonItemConceptos, Me.BarButtonItemFACTURAK, Me.BarButtonItemSucursal, Me.BarButtonItemPlantillasImpresion, Me.BarButtonItemEmpresa, Me.BarButtonItem5, Me.BarButtonItemExpotacionXML})
        Me.RibbonControl.MaxItemId = 82
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage3, Me.RibbonPage1, Me.RibbonPage2, Me.RibbonPage5, Me.RibbonPage4})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(918, 175)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'MainDefaultLookAndFeel
        '
        Me.MainDefaultLookAndFeel.LookAndFeel.SkinName = "DevExpress Style"
        '
        'LargeImage
        '
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "Documents New_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Documents Timestamp_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Documents Check Out_32x32.png")
        Me.LargeImage.Images.SetKeyName(3, "Documents Check_32x32.png")
        Me.LargeImage.Images.SetKeyName(4, "Documents Delete_32x32.png")
        Me.LargeImage.Images.SetKeyName(5, "Perspective Save Configuration_32x32.png")
        Me.LargeImage.Images.SetKeyName(6, "Group_32x32.png")
        Me.LargeImage.Images.SetKeyName(7, "Shipping 2.png")
        Me.LargeImage.Images.SetKeyName(8, "Software.png")
        Me.LargeImage.Images.SetKeyName(9, "Bank 2 Add_32x32.png")
        Me.LargeImage.Images.SetKeyName(10, "Building_32x32.png")
        Me.LargeImage.Images.SetKeyName(11, "Graphic-Design_32x32.png")
        Me.LargeImage.Images.SetKeyName(12, "Industrial_32x32.png")
        Me.LargeImage.Images.SetKeyName(13, "Industrial-2_32x32.png")
        Me.LargeImage.Images.SetKeyName(14, "Mathematics_32x32.png")
        Me.LargeImage.Images.SetKeyName(15, "Printing-and-Publishing_32x32.png")
        Me.LargeImage.Images.SetKeyName(16, "Security_32x32.png")
        Me.LargeImage.Images.SetKeyName(17, "Mail List.png")
        Me.LargeImage.Images.SetKeyName(18, "Logout.png")
        Me.LargeImage.Images.SetKeyName(19, "Check Book.png")
        Me.LargeImage.Images.SetKeyName(20, "confg_32.png")
        Me.LargeImage.Images.SetKeyName(21, "1385707681_gnome-mime-application-vnd.ms-excel.png")
        Me.LargeImage.Images.SetKeyName(22, "1383956585_stamp.png")
        Me.LargeImage.Images.SetKeyName(23, "1383628480_view_text.png")
        Me.LargeImage.Images.SetKeyName(24, "1391226390_Gnome-Edit-Clear-64.png")
        Me.LargeImage.Images.SetKeyName(25, "qrcode-feat.png")
        Me.LargeImage.Images.SetKeyName(26, "1396676845_xml.png")
        Me.LargeImage.Images.SetKeyName(27, "xml.png")
        Me.LargeImage.Images.SetKeyName(28, "Cleaner.png")
        Me.LargeImage.Images.SetKeyName(29, "1398470176_button-synchronize_red.png")
        Me.LargeImage.Images.SetKeyName(30, "conciliation_128.png")
        Me.LargeImage.Images.SetKeyName(31, "1407447721_advance_search.png")
        Me.LargeImage.Images.SetKeyName(32, "Report Add.png")
        Me.LargeImage.Images.SetKeyName(33, "Report Search.png")
        '
        'SmallImageStatus
        '
        Me.SmallImageStatus.ImageStream = CType(resources.GetObject("SmallImageStatus.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImageStatus.Images.SetKeyName(0, "User 3_12x12.png")
        Me.SmallImageStatus.Images.SetKeyName(1, "Software.png")
        Me.SmallImageStatus.Images.SetKeyName(2, "Window.png")
        Me.SmallImageStatus.Images.SetKeyName(3, "Symbol New.png")
        Me.SmallImageStatus.Images.SetKeyName(4, "Symbol Information 2.png")
        Me.SmallImageStatus.Images.SetKeyName(5, "Email Edit 2.png")
        Me.SmallImageStatus.Images.SetKeyName(6, "Flag.png")
        '
        'XtraMinetraToolBar1
        '
        Me.XtraMinetraToolBar1.Location = New System.Drawing.Point(871, 175)
        Me.XtraMinetraToolBar1.Size = New System.Drawing.Size(47, 367)
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Configuracion"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.GeneralConfigBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemFACTURAK)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemSucursal)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemPlantillasImpresion)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemEmpresa)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem5)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Herramientas"
        '
        'GeneralConfigBarButtonItem
        '
        Me.GeneralConfigBarButtonItem.Caption = "Configuracion General"
        Me.GeneralConfigBarButtonItem.Id = 51
        Me.GeneralConfigBarButtonItem.ImageOptions.LargeImageIndex = 20
        Me.GeneralConfigBarButtonItem.Name = "GeneralConfigBarButtonItem"
        ToolTipTitleItem1.Text = "Configuración General"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Despliega la configuración general de ReciboNet."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Sistemas Delta"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.GeneralConfigBarButtonItem.SuperTip = SuperToolTip1
        '
        'BarButtonItemFACTURAK
        '
        Me.BarButtonItemFACTURAK.Caption = "Configuracion Facturak"
        Me.BarButtonItemFACTURAK.Id = 76
        Me.BarButtonItemFACTURAK.Name = "BarButtonItemFACTURAK"
        '
        'BarButtonItemSucursal
        '
        Me.BarButtonItemSucursal.Caption = "Sucursal"
        Me.BarButtonItemSucursal.Id = 77
        Me.BarButtonItemSucursal.Name = "BarButtonItemSucursal"
        '
        'BarButtonItemPlantillasImpresion
        '
        Me.BarButtonItemPlantillasImpresion.Caption = "Formatos de Impresión"
        Me.BarButtonItemPlantillasImpresion.Id = 78
        Me.BarButtonItemPlantillasImpresion.Name = "BarButtonItemPlantillasImpresion"
        '
        'BarButtonItemEmpresa
        '
        Me.BarButtonItemEmpresa.Caption = "Datos Empresa"
        Me.BarButtonItemEmpresa.Id = 79
        Me.BarButtonItemEmpresa.Name = "BarButtonItemEmpresa"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Serie / Folio"
        Me.BarButtonItem5.Id = 80
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'ImportExcelBarButtonItem
        '
        Me.ImportExcelBarButtonItem.Caption = "Importacion de recibos"
        Me.ImportExcelBarButtonItem.Id = 50
        Me.ImportExcelBarButtonItem.ImageOptions.LargeImageIndex = 21
        Me.ImportExcelBarButtonItem.Name = "ImportExcelBarButtonItem"
        ToolTipTitleItem4.Text = "Importación de recibos"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Esta opción abre un formulario que permite importar recibos de un archivo de tex" & _
    "to,excel o xml (Layout)."
        ToolTipTitleItem5.LeftIndent = 6
        ToolTipTitleItem5.Text = "Sistemas Delta"
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem5)
        Me.ImportExcelBarButtonItem.SuperTip = SuperToolTip2
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup4, Me.RibbonPageGroup7})
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "Procesos"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.CHKBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.CleanBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "CHK"
        '
        'CHKBarButtonItem
        '
        Me.CHKBarButtonItem.Caption = "Verificación de Tablas"
        Me.CHKBarButtonItem.Id = 49
        Me.CHKBarButtonItem.ImageOptions.LargeImageIndex = 7
        Me.CHKBarButtonItem.Name = "CHKBarButtonItem"
        ToolTipTitleItem7.Text = "Verificación de tablas"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Verifica/Actualiza las tablas de ReciboNet."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "Sistemas Delta"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.CHKBarButtonItem.SuperTip = SuperToolTip4
        '
        'CleanBarButtonItem
        '
        Me.CleanBarButtonItem.Caption = "Restaurar BD"
        Me.CleanBarButtonItem.Id = 56
        Me.CleanBarButtonItem.ImageOptions.LargeImageIndex = 24
        Me.CleanBarButtonItem.Name = "CleanBarButtonItem"
        ToolTipTitleItem9.Text = "Restaurar BD"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Esta opción ejecuta un proceso que elimina los recibos emitidos y hace que los f" & _
    "olios comienzen desde 1."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "Sistemas Delta"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.CleanBarButtonItem.SuperTip = SuperToolTip5
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.QrCodeBarButtonItem)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.CleanerecibosBarButtonItem)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Solucion"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Solucion al BookDataSet"
        Me.BarButtonItem1.Id = 57
        Me.BarButtonItem1.ImageOptions.LargeImageIndex = 14
        Me.BarButtonItem1.Name = "BarButtonItem1"
        ToolTipTitleItem11.Text = "Solución al BookDataSet"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Esta opción ejecuta un proceso que corrige el problema del Num_Doc repetido prob" & _
    "ocado por el BookDataSet."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Sistemas Delta"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.BarButtonItem1.SuperTip = SuperToolTip6
        '
        'QrCodeBarButtonItem
        '
        Me.QrCodeBarButtonItem.Caption = "Borrar QRcodes"
        Me.QrCodeBarButtonItem.Id = 58
        Me.QrCodeBarButtonItem.ImageOptions.LargeImageIndex = 25
        Me.QrCodeBarButtonItem.Name = "QrCodeBarButtonItem"
        ToolTipTitleItem13.Text = "Borrar QRCodes"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Esta opción permite borrar todos los código QR de la tabla QRCode."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "Sistemas Delta"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.QrCodeBarButtonItem.SuperTip = SuperToolTip7
        '
        'CleanerecibosBarButtonItem
        '
        Me.CleanerecibosBarButtonItem.Caption = "Depurar eRecibos"
        Me.CleanerecibosBarButtonItem.Id = 60
        Me.CleanerecibosBarButtonItem.ImageOptions.LargeImageIndex = 28
        Me.CleanerecibosBarButtonItem.Name = "CleanerecibosBarButtonItem"
        ToolTipTitleItem15.Text = "Depurar eRecibos"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Esta opción ejecuta un proceso que eliminará todos los registros de la base de da" & _
    "tos que no estén procesados."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "Sistemas Delta"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.CleanerecibosBarButtonItem.SuperTip = SuperToolTip8
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ItemLinks.Add(Me.ParametrosUsoBarButtonItem)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.Text = "Utilerias"
        '
        'ParametrosUsoBarButtonItem
        '
        Me.ParametrosUsoBarButtonItem.Caption = "Parámetros en uso"
        Me.ParametrosUsoBarButtonItem.Id = 73
        Me.ParametrosUsoBarButtonItem.ImageOptions.LargeImageIndex = 31
        Me.ParametrosUsoBarButtonItem.Name = "ParametrosUsoBarButtonItem"
        ToolTipTitleItem17.Text = "Parámetros en uso"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Permite visualizar los parámetros que son utilizados en ReciboNet."
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "Sistemas Delta"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.ParametrosUsoBarButtonItem.SuperTip = SuperToolTip9
        '
        'RibbonPage3
        '
        Me.RibbonPage3.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup3})
        Me.RibbonPage3.Name = "RibbonPage3"
        Me.RibbonPage3.Text = "Operacion"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.ImportExcelBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PendienteEnvioBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.RecibosFaltantesBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.GeneradosBarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItem)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItemImpuestos)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItemConceptos)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonItemExpotacionXML)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = " "
        '
        'PendienteEnvioBarButtonItem
        '
        Me.PendienteEnvioBarButtonItem.Caption = "Pendientes por enviar"
        Me.PendienteEnvioBarButtonItem.Id = 53
        Me.PendienteEnvioBarButtonItem.ImageOptions.LargeImageIndex = 17
        Me.PendienteEnvioBarButtonItem.Name = "PendienteEnvioBarButtonItem"
        ToolTipTitleItem19.Text = "Pendientes por enviar"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Permite enviar por correo los recibos que aun no han sido enviados."
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = "Sistemas Delta"
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem20)
        Me.PendienteEnvioBarButtonItem.SuperTip = SuperToolTip10
        '
        'RecibosFaltantesBarButtonItem
        '
        Me.RecibosFaltantesBarButtonItem.Caption = "Recibos Cancelados"
        Me.RecibosFaltantesBarButtonItem.Id = 62
        Me.RecibosFaltantesBarButtonItem.ImageOptions.LargeImageIndex = 29
        Me.RecibosFaltantesBarButtonItem.Name = "RecibosFaltantesBarButtonItem"
        ToolTipTitleItem21.Text = "Recibos Cancelados"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Permite Visualizar/Enviar a cancelar los recibos que aun no han sido cancelados " & _
    "ante el SAT."
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "Sistemas Delta"
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.RecibosFaltantesBarButtonItem.SuperTip = SuperToolTip11
        '
        'GeneradosBarButtonItem
        '
        Me.GeneradosBarButtonItem.Caption = "Recibos Generados2"
        Me.GeneradosBarButtonItem.Id = 55
        Me.GeneradosBarButtonItem.ImageOptions.LargeImageIndex = 23
        Me.GeneradosBarButtonItem.Name = "GeneradosBarButtonItem"
        ToolTipTitleItem23.Text = "Recibos Cancelados2"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Permite visualizar por fecha los recibos que han sido generados."
        ToolTipTitleItem24.LeftIndent = 6
        ToolTipTitleItem24.Text = "Sistemas Delta"
        SuperToolTip12.Items.Add(ToolTipTitleItem23)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem12)
        SuperToolTip12.Items.Add(ToolTipTitleItem24)
        Me.GeneradosBarButtonItem.SuperTip = SuperToolTip12
        '
        'BarButtonItem
        '
        Me.BarButtonItem.Caption = "Importacion de recibos2"
        Me.BarButtonItem.Id = 63
        Me.BarButtonItem.ImageOptions.LargeImageIndex = 27
        Me.BarButtonItem.Name = "BarButtonItem"
        ToolTipTitleItem25.Text = "Importación de recibos2"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Esta opción permite importar recibos de archivos XML con un formato establecido " & _
    "(Layout)."
        ToolTipTitleItem26.LeftIndent = 6
        ToolTipTitleItem26.Text = "Sistemas Delta"
        SuperToolTip13.Items.Add(ToolTipTitleItem25)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.Items.Add(ToolTipSeparatorItem13)
        SuperToolTip13.Items.Add(ToolTipTitleItem26)
        Me.BarButtonItem.SuperTip = SuperToolTip13
        '
        'BarButtonItemImpuestos
        '
        Me.BarButtonItemImpuestos.Caption = "Reporte Impuestos"
        Me.BarButtonItemImpuestos.Id = 74
        Me.BarButtonItemImpuestos.ImageOptions.LargeImageIndex = 33
        Me.BarButtonItemImpuestos.Name = "BarButtonItemImpuestos"
        '
        'BarButtonItemConceptos
        '
        Me.BarButtonItemConceptos.Caption = "Reporte Conceptos"
        Me.BarButtonItemConceptos.Id = 75
        Me.BarButtonItemConceptos.ImageOptions.LargeImageIndex = 33
        Me.BarButtonItemConceptos.Name = "BarButtonItemConceptos"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Recibos Pendientes de Cancelar"
        Me.BarButtonItem2.Id = 70
        Me.BarButtonItem2.ImageOptions.LargeImageIndex = 1
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Recibos Generados"
        Me.BarButtonItem3.Id = 71
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Crear Codigo QR por Fecha"
        Me.BarButtonItem4.Id = 72
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'ImportacionRecibosBarButtonItem
        '
        Me.ImportacionRecibosBarButtonItem.Caption = "Importacion de XML"
        Me.ImportacionRecibosBarButtonItem.Enabled = False
        Me.ImportacionRecibosBarButtonItem.Id = 59
        Me.ImportacionRecibosBarButtonItem.ImageOptions.LargeImageIndex = 27
        Me.ImportacionRecibosBarButtonItem.Name = "ImportacionRecibosBarButtonItem"
        Me.ImportacionRecibosBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RecibosGeneradosBarButtonItem
        '
        Me.RecibosGeneradosBarButtonItem.Caption = "Recibos Generados"
        Me.RecibosGeneradosBarButtonItem.Enabled = False
        Me.RecibosGeneradosBarButtonItem.Id = 52
        Me.RecibosGeneradosBarButtonItem.ImageOptions.LargeImageIndex = 22
        Me.RecibosGeneradosBarButtonItem.Name = "RecibosGeneradosBarButtonItem"
        Me.RecibosGeneradosBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'CanceladosBarButtonItem
        '
        Me.CanceladosBarButtonItem.Caption = "Recibos Cancelado"
        Me.CanceladosBarButtonItem.Enabled = False
        Me.CanceladosBarButtonItem.Id = 54
        Me.CanceladosBarButtonItem.ImageOptions.LargeImageIndex = 4
        Me.CanceladosBarButtonItem.Name = "CanceladosBarButtonItem"
        Me.CanceladosBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'SplashScreenManager1
        '
        '
        'RibbonPage4
        '
        Me.RibbonPage4.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup5})
        Me.RibbonPage4.Name = "RibbonPage4"
        Me.RibbonPage4.Text = "No borrar"
        Me.RibbonPage4.Visible = False
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.RecibosGeneradosBarButtonItem)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.ImportacionRecibosBarButtonItem)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "No borrar"
        '
        'ConciliacionBarButtonItem
        '
        Me.ConciliacionBarButtonItem.Caption = "Conciliacion Nomina"
        Me.ConciliacionBarButtonItem.Id = 64
        Me.ConciliacionBarButtonItem.ImageOptions.LargeImageIndex = 30
        Me.ConciliacionBarButtonItem.Name = "ConciliacionBarButtonItem"
        ToolTipTitleItem27.Text = "Conciliación Nómina"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Permite conciliar los registros de nómina con el sistema espirit."
        ToolTipTitleItem28.LeftIndent = 6
        ToolTipTitleItem28.Text = "Sistemas Delta"
        SuperToolTip14.Items.Add(ToolTipTitleItem27)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.Items.Add(ToolTipSeparatorItem14)
        SuperToolTip14.Items.Add(ToolTipTitleItem28)
        Me.ConciliacionBarButtonItem.SuperTip = SuperToolTip14
        '
        'RibbonPage5
        '
        Me.RibbonPage5.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup6})
        Me.RibbonPage5.Name = "RibbonPage5"
        Me.RibbonPage5.Text = "Espirit"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.ConciliacionBarButtonItem)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Herramientas"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem1)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem2)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem3)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem4)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem5)
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Ribbon = Me.RibbonControl
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Configuracion"
        Me.BarSubItem1.Id = 65
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.GeneralConfigBarButtonItem, "Configuracion General[AAB]")})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Operacion"
        Me.BarSubItem2.Id = 66
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ImportExcelBarButtonItem, "Importacion de recibos[AAA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.PendienteEnvioBarButtonItem, "Pendientes por enviar[AAD]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.RecibosFaltantesBarButtonItem, "Recibos Cancelados[AAJ]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.RecibosGeneradosBarButtonItem, "Recibos Generados2[AAF]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItem3, "Recibos Generados[AAC]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItem, "Importacion de recibos2[AAH]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItem2, "Recibos Pendientes de Cancelar[AAE]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItem4, "Crear Codigo QR por Fecha[AAK]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ParametrosUsoBarButtonItem, "Parámetros en uso [AAM]")})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Reportes"
        Me.BarSubItem3.Id = 67
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "Procesos"
        Me.BarSubItem4.Id = 68
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.CHKBarButtonItem, "Verificacion de Tablas[RECIBONET_CHK]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.CleanBarButtonItem, "Restaurar BD[AAG]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.CleanerecibosBarButtonItem, "Depurar eRecibos[AAI]")})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "Espirit"
        Me.BarSubItem5.Id = 69
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ConciliacionBarButtonItem, "Conciliacion Nomina[AAL]")})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'BarButtonItemExpotacionXML
        '
        Me.BarButtonItemExpotacionXML.Caption = "Exportación grupal PDF/XML"
        Me.BarButtonItemExpotacionXML.Id = 81
        Me.BarButtonItemExpotacionXML.Name = "BarButtonItemExpotacionXML"
        '
        'xRNM100010
        '
        Me.Appearance.Image = CType(resources.GetObject("xRNM100010.Appearance.Image"), System.Drawing.Image)
        Me.Appearance.Options.UseImage = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(918, 579)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconOptions.Icon = CType(resources.GetObject("xRNM100010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "xRNM100010"
        Me.Text = "Minetra"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainApplicationMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents CHKBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImportExcelBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GeneralConfigBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage3 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RecibosGeneradosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PendienteEnvioBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CanceladosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GeneradosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CleanBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents QrCodeBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImportacionRecibosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CleanerecibosBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RecibosFaltantesBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage4 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ConciliacionBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage5 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem5 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ParametrosUsoBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemImpuestos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemConceptos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemFACTURAK As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemSucursal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemPlantillasImpresion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemEmpresa As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemExpotacionXML As DevExpress.XtraBars.BarButtonItem
End Class
