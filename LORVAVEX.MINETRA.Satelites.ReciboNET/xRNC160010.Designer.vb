<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xRNC160010
    Inherits MINETRA.WinForms.eBookGeneralRibbonForm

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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xRNC160010))
        Dim superToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem12 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem13 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem14 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem15 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem16 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem17 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.LORVAVEX.MINETRA.Satelites.ReciboNET.WaitForm1), True, True)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.GeneralRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ViewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RetryCancelBarLargeButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.VerXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportarXMLBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportarPDFBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ShowAcuseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportarAcuseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BuscarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.bbtnExportarExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FileNameGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnIsValid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.IsValidRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnResult = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ResultMessageRepositoryItemMemoEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.InvoiceDateGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.EmisorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ReceptorRFCGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SerieGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FolioGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TotalAmountGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SubTotalGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NumEmpleadoGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.MotivoSATGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MotivoCancelacionRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.FolioSustitucionGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemHyperLinkEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.CFDStructRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.OriginalStringRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CertificateRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FoliosRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.DigitalSealRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.BasicContentRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ImportedRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.VerAcuseBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultMessageRepositoryItemMemoEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MotivoCancelacionRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CFDStructRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OriginalStringRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CertificateRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FoliosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DigitalSealRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BasicContentRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportedRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RetryCancelBarLargeButtonItem, Me.bbtnExportarExcel, Me.PreviewBarButtonItem, Me.BuscarBarButtonItem, Me.ViewBarButtonItem, Me.VerXMLBarButtonItem, Me.ExportarXMLBarButtonItem, Me.ExportarPDFBarButtonItem, Me.ShowAcuseBarButtonItem, Me.ExportarAcuseBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImage
        Me.RibbonControl.MaxItemId = 18
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(780, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.GridControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 418)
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
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.GeneralRibbonPageGroup, Me.RibbonPageGroup2, Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Recibos Cancelados"
        '
        'GeneralRibbonPageGroup
        '
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.ViewBarButtonItem)
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.RetryCancelBarLargeButtonItem)
        Me.GeneralRibbonPageGroup.Name = "GeneralRibbonPageGroup"
        Me.GeneralRibbonPageGroup.Text = "General"
        '
        'ViewBarButtonItem
        '
        Me.ViewBarButtonItem.Caption = "Ver Recibo"
        Me.ViewBarButtonItem.Id = 12
        Me.ViewBarButtonItem.ImageOptions.LargeImageIndex = 0
        Me.ViewBarButtonItem.Name = "ViewBarButtonItem"
        toolTipTitleItem9.Text = "Ver Recibo"
        toolTipItem15.Text = "Visualiza el recibo seleccionado."
        toolTipTitleItem10.Text = "Grupo Ejemplo"
        superToolTip9.Items.Add(toolTipTitleItem9)
        superToolTip9.Items.Add(toolTipItem15)
        superToolTip9.Items.Add(toolTipSeparatorItem9)
        superToolTip9.Items.Add(toolTipTitleItem10)
        Me.ViewBarButtonItem.SuperTip = superToolTip9
        '
        'RetryCancelBarLargeButtonItem
        '
        Me.RetryCancelBarLargeButtonItem.Caption = "Reintentar Envío de Cancelación"
        Me.RetryCancelBarLargeButtonItem.Id = 8
        Me.RetryCancelBarLargeButtonItem.ImageOptions.LargeImageIndex = 2
        Me.RetryCancelBarLargeButtonItem.Name = "RetryCancelBarLargeButtonItem"
        toolTipTitleItem11.Text = "Reintentar Envío de Cancelación"
        toolTipItem16.Text = "Reintenta el envío de una cancelación seleccionada."
        toolTipTitleItem12.Text = "Grupo Ejemplo"
        superToolTip10.Items.Add(toolTipTitleItem11)
        superToolTip10.Items.Add(toolTipItem16)
        superToolTip10.Items.Add(toolTipSeparatorItem10)
        superToolTip10.Items.Add(toolTipTitleItem12)
        Me.RetryCancelBarLargeButtonItem.SuperTip = superToolTip10
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.VerXMLBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExportarXMLBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExportarPDFBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ShowAcuseBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ExportarAcuseBarButtonItem)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Opciones"
        '
        'VerXMLBarButtonItem
        '
        Me.VerXMLBarButtonItem.Caption = "Ver XML"
        Me.VerXMLBarButtonItem.Id = 13
        Me.VerXMLBarButtonItem.ImageOptions.LargeImageIndex = 9
        Me.VerXMLBarButtonItem.Name = "VerXMLBarButtonItem"
        toolTipTitleItem13.Text = "Ver XML"
        toolTipItem17.Text = "Visualiza el XML del comprobante seleccionado."
        toolTipTitleItem14.Text = "Grupo Ejemplo"
        superToolTip11.Items.Add(toolTipTitleItem13)
        superToolTip11.Items.Add(toolTipItem17)
        superToolTip11.Items.Add(toolTipSeparatorItem11)
        superToolTip11.Items.Add(toolTipTitleItem14)
        Me.VerXMLBarButtonItem.SuperTip = superToolTip11
        '
        'ExportarXMLBarButtonItem
        '
        Me.ExportarXMLBarButtonItem.Caption = "Exportar XML"
        Me.ExportarXMLBarButtonItem.Id = 14
        Me.ExportarXMLBarButtonItem.ImageOptions.LargeImageIndex = 6
        Me.ExportarXMLBarButtonItem.Name = "ExportarXMLBarButtonItem"
        toolTipTitleItem15.Text = "Exportar XML"
        toolTipItem18.Text = "Exporta el XML del comprobante seleccionado."
        toolTipTitleItem16.Text = "Grupo Ejemplo"
        superToolTip12.Items.Add(toolTipTitleItem15)
        superToolTip12.Items.Add(toolTipItem18)
        superToolTip12.Items.Add(toolTipSeparatorItem12)
        superToolTip12.Items.Add(toolTipTitleItem16)
        Me.ExportarXMLBarButtonItem.SuperTip = superToolTip12
        '
        'ExportarPDFBarButtonItem
        '
        Me.ExportarPDFBarButtonItem.Caption = "Exportar PDF"
        Me.ExportarPDFBarButtonItem.Id = 15
        Me.ExportarPDFBarButtonItem.ImageOptions.LargeImageIndex = 22
        Me.ExportarPDFBarButtonItem.Name = "ExportarPDFBarButtonItem"
        toolTipTitleItem17.Text = "Exportar PDF"
        toolTipItem19.Text = "Permite exportar la representación impresa (PDF) del recibo seleccionado."
        toolTipTitleItem18.Text = "Grupo Ejemplo"
        superToolTip13.Items.Add(toolTipTitleItem17)
        superToolTip13.Items.Add(toolTipItem19)
        superToolTip13.Items.Add(toolTipSeparatorItem13)
        superToolTip13.Items.Add(toolTipTitleItem18)
        Me.ExportarPDFBarButtonItem.SuperTip = superToolTip13
        '
        'ShowAcuseBarButtonItem
        '
        Me.ShowAcuseBarButtonItem.Caption = "Ver Acuse"
        Me.ShowAcuseBarButtonItem.Id = 16
        Me.ShowAcuseBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ShowAcuseBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ShowAcuseBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ShowAcuseBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ShowAcuseBarButtonItem.Name = "ShowAcuseBarButtonItem"
        toolTipTitleItem19.Text = "Ver Acuse"
        toolTipItem20.Text = "Ver acuse de cancelación del recibo seleccionado."
        toolTipTitleItem20.Text = "Grupo Ejemplo"
        superToolTip14.Items.Add(toolTipTitleItem19)
        superToolTip14.Items.Add(toolTipItem20)
        superToolTip14.Items.Add(toolTipSeparatorItem14)
        superToolTip14.Items.Add(toolTipTitleItem20)
        Me.ShowAcuseBarButtonItem.SuperTip = superToolTip14
        '
        'ExportarAcuseBarButtonItem
        '
        Me.ExportarAcuseBarButtonItem.Caption = "Exportar Acuse"
        Me.ExportarAcuseBarButtonItem.Id = 17
        Me.ExportarAcuseBarButtonItem.ImageOptions.Image = CType(resources.GetObject("ExportarAcuseBarButtonItem.ImageOptions.Image"), System.Drawing.Image)
        Me.ExportarAcuseBarButtonItem.ImageOptions.LargeImage = CType(resources.GetObject("ExportarAcuseBarButtonItem.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.ExportarAcuseBarButtonItem.Name = "ExportarAcuseBarButtonItem"
        toolTipTitleItem21.Text = "Exportar Acuse"
        toolTipItem21.Text = "Exporta el acuse de cancelación del recibo seleccionado."
        toolTipTitleItem22.Text = "Grupo Ejemplo"
        superToolTip15.Items.Add(toolTipTitleItem21)
        superToolTip15.Items.Add(toolTipItem21)
        superToolTip15.Items.Add(toolTipSeparatorItem15)
        superToolTip15.Items.Add(toolTipTitleItem22)
        Me.ExportarAcuseBarButtonItem.SuperTip = superToolTip15
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BuscarBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.PreviewBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbtnExportarExcel)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Herramientas"
        '
        'BuscarBarButtonItem
        '
        Me.BuscarBarButtonItem.Caption = "Buscar"
        Me.BuscarBarButtonItem.Id = 11
        Me.BuscarBarButtonItem.ImageOptions.LargeImageIndex = 19
        Me.BuscarBarButtonItem.Name = "BuscarBarButtonItem"
        toolTipTitleItem23.Text = "Buscar"
        toolTipItem22.Text = "Permitir la busqueda de un registro de la tabla."
        toolTipTitleItem24.Text = "Grupo Ejemplo"
        superToolTip16.Items.Add(toolTipTitleItem23)
        superToolTip16.Items.Add(toolTipItem22)
        superToolTip16.Items.Add(toolTipSeparatorItem16)
        superToolTip16.Items.Add(toolTipTitleItem24)
        Me.BuscarBarButtonItem.SuperTip = superToolTip16
        '
        'PreviewBarButtonItem
        '
        Me.PreviewBarButtonItem.Caption = "Vista previa"
        Me.PreviewBarButtonItem.Id = 10
        Me.PreviewBarButtonItem.ImageOptions.LargeImageIndex = 26
        Me.PreviewBarButtonItem.Name = "PreviewBarButtonItem"
        toolTipTitleItem25.Text = "Vista Previa"
        toolTipItem23.Text = "Despliega la vista previa de la impresión de la tabla."
        toolTipTitleItem26.Text = "Grupo Ejemplo"
        superToolTip17.Items.Add(toolTipTitleItem25)
        superToolTip17.Items.Add(toolTipItem23)
        superToolTip17.Items.Add(toolTipSeparatorItem17)
        superToolTip17.Items.Add(toolTipTitleItem26)
        Me.PreviewBarButtonItem.SuperTip = superToolTip17
        '
        'bbtnExportarExcel
        '
        Me.bbtnExportarExcel.Caption = "Exportar a excel"
        Me.bbtnExportarExcel.Id = 9
        Me.bbtnExportarExcel.ImageOptions.LargeImageIndex = 17
        Me.bbtnExportarExcel.Name = "bbtnExportarExcel"
        Dim toolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        toolTipTitleItem1.Text = "Exportar a Excel"
        toolTipItem1.Text = "Exporta los registros de la tabla a un formato Excel."
        toolTipTitleItem2.Text = "Grupo Ejemplo"
        superToolTip1.Items.Add(toolTipTitleItem1)
        superToolTip1.Items.Add(toolTipItem1)
        superToolTip1.Items.Add(toolTipSeparatorItem1)
        superToolTip1.Items.Add(toolTipTitleItem2)
        Me.bbtnExportarExcel.SuperTip = superToolTip1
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
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemHyperLinkEdit2, Me.CFDStructRepositoryItemCheckEdit, Me.OriginalStringRepositoryItemCheckEdit, Me.CertificateRepositoryItemCheckEdit, Me.FoliosRepositoryItemCheckEdit, Me.DigitalSealRepositoryItemCheckEdit, Me.BasicContentRepositoryItemCheckEdit, Me.IsValidRepositoryItemCheckEdit, Me.ImportedRepositoryItemCheckEdit, Me.ResultMessageRepositoryItemMemoEdit, Me.RepositoryItemCheckEdit3, Me.MotivoCancelacionRepositoryItemLookUpEdit})
        Me.GridControl1.Size = New System.Drawing.Size(780, 418)
        Me.GridControl1.TabIndex = 10
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.FileNameGridColumn, Me.GridColumnIsValid, Me.GridColumnResult, Me.InvoiceDateGridColumn, Me.EmisorRFCGridColumn, Me.ReceptorRFCGridColumn, Me.SerieGridColumn, Me.FolioGridColumn, Me.TotalAmountGridColumn, Me.SubTotalGridColumn, Me.NumEmpleadoGridColumn, Me.GridColumn1, Me.MotivoSATGridColumn, Me.FolioSustitucionGridColumn})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.PreviewFieldName = "ResultMessage"
        '
        'FileNameGridColumn
        '
        Me.FileNameGridColumn.Caption = "Folio"
        Me.FileNameGridColumn.FieldName = "FolioNumber"
        Me.FileNameGridColumn.Name = "FileNameGridColumn"
        Me.FileNameGridColumn.OptionsColumn.ReadOnly = True
        Me.FileNameGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "FileName", "{0} Archivos")})
        Me.FileNameGridColumn.Visible = True
        Me.FileNameGridColumn.VisibleIndex = 0
        Me.FileNameGridColumn.Width = 54
        '
        'GridColumnIsValid
        '
        Me.GridColumnIsValid.Caption = "Estatus"
        Me.GridColumnIsValid.ColumnEdit = Me.IsValidRepositoryItemCheckEdit
        Me.GridColumnIsValid.FieldName = "isCancelled"
        Me.GridColumnIsValid.MaxWidth = 60
        Me.GridColumnIsValid.MinWidth = 60
        Me.GridColumnIsValid.Name = "GridColumnIsValid"
        Me.GridColumnIsValid.OptionsColumn.ReadOnly = True
        Me.GridColumnIsValid.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.GridColumnIsValid.Visible = True
        Me.GridColumnIsValid.VisibleIndex = 8
        Me.GridColumnIsValid.Width = 60
        '
        'IsValidRepositoryItemCheckEdit
        '
        Me.IsValidRepositoryItemCheckEdit.AutoHeight = False
        Me.IsValidRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.IsValidRepositoryItemCheckEdit.DisplayValueChecked = "1"
        Me.IsValidRepositoryItemCheckEdit.DisplayValueUnchecked = "0"
        Me.IsValidRepositoryItemCheckEdit.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.ReciboNET.My.Resources.Resources.Symbol_Delete_12x12
        Me.IsValidRepositoryItemCheckEdit.Name = "IsValidRepositoryItemCheckEdit"
        '
        'GridColumnResult
        '
        Me.GridColumnResult.Caption = "Mensaje"
        Me.GridColumnResult.ColumnEdit = Me.ResultMessageRepositoryItemMemoEdit
        Me.GridColumnResult.FieldName = "ResultMessage"
        Me.GridColumnResult.Name = "GridColumnResult"
        Me.GridColumnResult.OptionsColumn.ReadOnly = True
        Me.GridColumnResult.Width = 59
        '
        'ResultMessageRepositoryItemMemoEdit
        '
        Me.ResultMessageRepositoryItemMemoEdit.Name = "ResultMessageRepositoryItemMemoEdit"
        '
        'InvoiceDateGridColumn
        '
        Me.InvoiceDateGridColumn.Caption = "Fha. Cancelado SAT"
        Me.InvoiceDateGridColumn.FieldName = "CancelledOnSAT"
        Me.InvoiceDateGridColumn.Name = "InvoiceDateGridColumn"
        Me.InvoiceDateGridColumn.OptionsColumn.ReadOnly = True
        Me.InvoiceDateGridColumn.Visible = True
        Me.InvoiceDateGridColumn.VisibleIndex = 10
        Me.InvoiceDateGridColumn.Width = 85
        '
        'EmisorRFCGridColumn
        '
        Me.EmisorRFCGridColumn.Caption = "UUID"
        Me.EmisorRFCGridColumn.FieldName = "UUID"
        Me.EmisorRFCGridColumn.Name = "EmisorRFCGridColumn"
        Me.EmisorRFCGridColumn.OptionsColumn.ReadOnly = True
        Me.EmisorRFCGridColumn.Visible = True
        Me.EmisorRFCGridColumn.VisibleIndex = 2
        Me.EmisorRFCGridColumn.Width = 63
        '
        'ReceptorRFCGridColumn
        '
        Me.ReceptorRFCGridColumn.Caption = "Fecha Cancelacion"
        Me.ReceptorRFCGridColumn.FieldName = "CancelledOn"
        Me.ReceptorRFCGridColumn.Name = "ReceptorRFCGridColumn"
        Me.ReceptorRFCGridColumn.OptionsColumn.ReadOnly = True
        Me.ReceptorRFCGridColumn.Visible = True
        Me.ReceptorRFCGridColumn.VisibleIndex = 3
        Me.ReceptorRFCGridColumn.Width = 63
        '
        'SerieGridColumn
        '
        Me.SerieGridColumn.Caption = "RFC"
        Me.SerieGridColumn.FieldName = "ReceptorRFC"
        Me.SerieGridColumn.Name = "SerieGridColumn"
        Me.SerieGridColumn.OptionsColumn.ReadOnly = True
        Me.SerieGridColumn.Visible = True
        Me.SerieGridColumn.VisibleIndex = 4
        Me.SerieGridColumn.Width = 63
        '
        'FolioGridColumn
        '
        Me.FolioGridColumn.Caption = "Empleado"
        Me.FolioGridColumn.FieldName = "ReceptorName"
        Me.FolioGridColumn.Name = "FolioGridColumn"
        Me.FolioGridColumn.OptionsColumn.ReadOnly = True
        Me.FolioGridColumn.Visible = True
        Me.FolioGridColumn.VisibleIndex = 5
        Me.FolioGridColumn.Width = 63
        '
        'TotalAmountGridColumn
        '
        Me.TotalAmountGridColumn.Caption = "Total"
        Me.TotalAmountGridColumn.DisplayFormat.FormatString = "{0:c2}"
        Me.TotalAmountGridColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TotalAmountGridColumn.FieldName = "Total"
        Me.TotalAmountGridColumn.Name = "TotalAmountGridColumn"
        Me.TotalAmountGridColumn.OptionsColumn.ReadOnly = True
        Me.TotalAmountGridColumn.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "TotalAmount", "{0:c2}")})
        Me.TotalAmountGridColumn.Visible = True
        Me.TotalAmountGridColumn.VisibleIndex = 7
        Me.TotalAmountGridColumn.Width = 63
        '
        'SubTotalGridColumn
        '
        Me.SubTotalGridColumn.Caption = "Subtotal"
        Me.SubTotalGridColumn.FieldName = "SubTotal"
        Me.SubTotalGridColumn.Name = "SubTotalGridColumn"
        Me.SubTotalGridColumn.OptionsColumn.ReadOnly = True
        Me.SubTotalGridColumn.Visible = True
        Me.SubTotalGridColumn.VisibleIndex = 6
        Me.SubTotalGridColumn.Width = 63
        '
        'NumEmpleadoGridColumn
        '
        Me.NumEmpleadoGridColumn.Caption = "Serie"
        Me.NumEmpleadoGridColumn.FieldName = "FolioSeries"
        Me.NumEmpleadoGridColumn.Name = "NumEmpleadoGridColumn"
        Me.NumEmpleadoGridColumn.OptionsColumn.ReadOnly = True
        Me.NumEmpleadoGridColumn.Visible = True
        Me.NumEmpleadoGridColumn.VisibleIndex = 1
        Me.NumEmpleadoGridColumn.Width = 50
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Cancela SAT"
        Me.GridColumn1.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.GridColumn1.FieldName = "IsCancelledSAT"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 9
        Me.GridColumn1.Width = 73
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.RepositoryItemCheckEdit3.DisplayValueChecked = "1"
        Me.RepositoryItemCheckEdit3.DisplayValueUnchecked = "0"
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.Satelites.ReciboNET.My.Resources.Resources.Symbol_Delete_12x12
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'MotivoSATGridColumn
        '
        Me.MotivoSATGridColumn.Caption = "Motivo Cancelación SAT"
        Me.MotivoSATGridColumn.ColumnEdit = Me.MotivoCancelacionRepositoryItemLookUpEdit
        Me.MotivoSATGridColumn.FieldName = "MotivoSAT"
        Me.MotivoSATGridColumn.Name = "MotivoSATGridColumn"
        Me.MotivoSATGridColumn.OptionsColumn.ReadOnly = True
        Me.MotivoSATGridColumn.Visible = True
        Me.MotivoSATGridColumn.VisibleIndex = 11
        '
        'MotivoCancelacionRepositoryItemLookUpEdit
        '
        Me.MotivoCancelacionRepositoryItemLookUpEdit.AutoHeight = False
        Me.MotivoCancelacionRepositoryItemLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.MotivoCancelacionRepositoryItemLookUpEdit.Name = "MotivoCancelacionRepositoryItemLookUpEdit"
        Me.MotivoCancelacionRepositoryItemLookUpEdit.NullText = " "
        '
        'FolioSustitucionGridColumn
        '
        Me.FolioSustitucionGridColumn.Caption = "Folio Sustitución"
        Me.FolioSustitucionGridColumn.FieldName = "FolioSustitucion"
        Me.FolioSustitucionGridColumn.Name = "FolioSustitucionGridColumn"
        Me.FolioSustitucionGridColumn.OptionsColumn.ReadOnly = True
        Me.FolioSustitucionGridColumn.Visible = True
        Me.FolioSustitucionGridColumn.VisibleIndex = 12
        '
        'RepositoryItemHyperLinkEdit2
        '
        Me.RepositoryItemHyperLinkEdit2.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit2.Name = "RepositoryItemHyperLinkEdit2"
        Me.RepositoryItemHyperLinkEdit2.SingleClick = True
        '
        'CFDStructRepositoryItemCheckEdit
        '
        Me.CFDStructRepositoryItemCheckEdit.AutoHeight = False
        Me.CFDStructRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.CFDStructRepositoryItemCheckEdit.Name = "CFDStructRepositoryItemCheckEdit"
        '
        'OriginalStringRepositoryItemCheckEdit
        '
        Me.OriginalStringRepositoryItemCheckEdit.AutoHeight = False
        Me.OriginalStringRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.OriginalStringRepositoryItemCheckEdit.Name = "OriginalStringRepositoryItemCheckEdit"
        '
        'CertificateRepositoryItemCheckEdit
        '
        Me.CertificateRepositoryItemCheckEdit.AutoHeight = False
        Me.CertificateRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.CertificateRepositoryItemCheckEdit.Name = "CertificateRepositoryItemCheckEdit"
        '
        'FoliosRepositoryItemCheckEdit
        '
        Me.FoliosRepositoryItemCheckEdit.AutoHeight = False
        Me.FoliosRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.FoliosRepositoryItemCheckEdit.Name = "FoliosRepositoryItemCheckEdit"
        '
        'DigitalSealRepositoryItemCheckEdit
        '
        Me.DigitalSealRepositoryItemCheckEdit.AutoHeight = False
        Me.DigitalSealRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.DigitalSealRepositoryItemCheckEdit.Name = "DigitalSealRepositoryItemCheckEdit"
        '
        'BasicContentRepositoryItemCheckEdit
        '
        Me.BasicContentRepositoryItemCheckEdit.AutoHeight = False
        Me.BasicContentRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.BasicContentRepositoryItemCheckEdit.Name = "BasicContentRepositoryItemCheckEdit"
        '
        'ImportedRepositoryItemCheckEdit
        '
        Me.ImportedRepositoryItemCheckEdit.AutoHeight = False
        Me.ImportedRepositoryItemCheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ImportedRepositoryItemCheckEdit.Name = "ImportedRepositoryItemCheckEdit"
        '
        'VerAcuseBarButtonItem
        '
        Me.VerAcuseBarButtonItem.Caption = "Ver Acuse"
        Me.VerAcuseBarButtonItem.Id = 27
        Me.VerAcuseBarButtonItem.ImageOptions.LargeImageIndex = 26
        Me.VerAcuseBarButtonItem.Name = "VerAcuseBarButtonItem"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Ver Acuse"
        Me.BarButtonItem2.Id = 27
        Me.BarButtonItem2.ImageOptions.LargeImageIndex = 26
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'xRNC160010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 579)
        Me.IconOptions.Icon = CType(resources.GetObject("xRNC160010.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xRNC160010"
        Me.Text = "Recibos pendientes de envio"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IsValidRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultMessageRepositoryItemMemoEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MotivoCancelacionRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CFDStructRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OriginalStringRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CertificateRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FoliosRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DigitalSealRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BasicContentRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportedRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RetryCancelBarLargeButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImageOLD As DevExpress.Utils.ImageCollection
    Friend WithEvents bbtnExportarExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PreviewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BuscarBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ViewBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents FileNameGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnIsValid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IsValidRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnResult As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ResultMessageRepositoryItemMemoEdit As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents InvoiceDateGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmisorRFCGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ReceptorRFCGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SerieGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FolioGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TotalAmountGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SubTotalGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NumEmpleadoGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemHyperLinkEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents CFDStructRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents OriginalStringRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents CertificateRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents FoliosRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents DigitalSealRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BasicContentRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImportedRepositoryItemCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents VerXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportarXMLBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportarPDFBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Friend WithEvents GeneralRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents MotivoSATGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MotivoCancelacionRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents FolioSustitucionGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ShowAcuseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents VerAcuseBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportarAcuseBarButtonItem As DevExpress.XtraBars.BarButtonItem
End Class
