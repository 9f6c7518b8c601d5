' Declares the controls and form-level state of a ribbon form based on eBookGeneralRibbonForm:
' grid columns, ribbon page groups, bar buttons and check editors, plus business-layer objects,
' counters and flags. The constructor builds the controls through InitializeComponent, and Dispose
' releases the components container before the base form disposes itself.
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.ReciboNET.Classes
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraPrinting
Imports LORVAVEX.EVRERA.ENUMERATIONS
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.Controls
Imports LORVAVEX.EVRERA.GLOBAL.CONFIG
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer.SendToGuardata
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.BAL
Imports LORVAVEX.MINETRA.Common

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xRNC140010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "INFO DE RECIBOS"
    ''' <summary>
    ''' These controls are declared WithEvents, so event handlers that use a Handles clause can
    ''' attach to them.
    ''' </summary>
    Friend WithEvents GuardataRibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents IsInGuardataGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnUUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CachedeFactNomina_CFDI_V12_31 As LORVAVEX.MINETRA.Satelites.ReciboNETCore.CachedeFactNomina_CFDI_V12_3
    Friend WithEvents BarButtonItemReload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ValidaContraSATBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Validaciones As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridColumnClaveEntFed As DevExpress.XtraGrid.Columns.GridColumn
#End Region

#Region "DECLARACIONES GLOBALES"
    ''' <summary>
    ''' Only TempGridCheckMarksSelection and ErrorMessage are Public, so code outside the form can
    ''' read or replace them.
    ''' </summary>
    Public TempGridCheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection
    Private InvoiceFunctions As CLS_Invoices
    Public ErrorMessage As String
    ''' <summary>
    ''' This initializer runs while the form is being constructed, so QRcodeBAL already carries
    ''' SystemConnectionString before any handler uses it.
    ''' </summary>
    Private QRcodeBAL As New CLS_QRCodeBAL With {.ConnectionString = SystemConnectionString}
    Private CallBack As CLS_BackgroundCallBack
    Private Splash As CTRL_LoadingSplash
    ''' <summary>
    ''' The counters start at zero, the flags at False and the strings empty.
    ''' </summary>
    Private TotalRecibos As Integer = 0
    Private SendRecibos2GuardataBAL As CLS_SendRecibos2GuardataBAL
    Private CanceladoEnGuardata As Boolean = False
    Private _ReloadXML As String = String.Empty
    Private GeneralConfigInfo As CLS_GeneralConfigInfo
    Private IdGuardataProject As Integer = 0
    Private IsGuardataActivate As Boolean = False
    Private ConnectionString As String = String.Empty
#End Region

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, which passes True, and only if a
        ' container was created; the base Dispose still runs in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
