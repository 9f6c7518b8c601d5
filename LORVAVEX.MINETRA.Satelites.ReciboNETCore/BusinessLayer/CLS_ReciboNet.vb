' Installs and registers the payroll-receipt module: it prepares the database, menus, ribbon,
' reports and local files it needs, and describes its book structures to the host through the
' base-class overrides. ExecuteAssemblyBookStructure is the entry point. It opens a
' connection-and-transaction object, publishes it on SqlHelper, and runs a fixed sequence of setup
' steps, most of which call the private helpers below. It commits only if every step completes. A
' failed precondition or an exception rolls the work back instead. Several steps depend on earlier
' ones: the ribbon finds the menu options created just before it by their exact names, and the
' mail-template rename reads operation types and templates verified earlier in the same run.
Imports System.Drawing
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Facturak
Imports LORVAVEX.EVRERA.Clases.Base
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.ElectronicBilling
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.AssemblyStructures
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports System.IO
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL

Namespace BusinessLayer

    ''' <summary>
    ''' Plugs into the host through the CLS_AssemblyStructure overrides: name, description, icon,
    ''' address, the list of book structures and the install routine. Everything else is a private
    ''' setup step that the install routine calls in sequence.
    ''' </summary>
    Public Class CLS_ReciboNet
        Inherits CLS_AssemblyStructure

        ''' <summary>
        ''' Module name, reused as the book-structure owner for every GetBookStructure call, as the
        ''' root menu item, as the owner of every menu option and as the ribbon category text. The
        ''' ribbon guard looks for the literal 'ReciboNET', so that literal must change together
        ''' with this value.
        ''' </summary>
        Private Const m_AssemblyName As String = "ReciboNET"
        Private Const m_AssemblyDescription As String = "Módulo de Recibos Electrónicos."
        ''' <summary>
        ''' Executable that every menu option created here launches. Each option passes it a
        ''' different argument string.
        ''' </summary>
        Private Const mDefaultReciboNetExe As String = "ReciboNET.exe"
        Private Const mDefaultFacturakExe As String = "eFacturas.exe"

        Private Const CppInstaller As String = "vcredist_x86.exe"
        Private Const OpenSSLInstaller As String = "Win32OpenSSL_Light-0_9_8i.exe"
        Private Const OpenSSLExecutablePath As String = "C:\OpenSSL\bin\openssl.exe"

        ''' <summary>
        ''' Runs the whole install inside one connection and transaction set. Returns 1 after a
        ''' commit, or 0 when the connection check fails and the work is rolled back. Any exception
        ''' from a step is rethrown as a new Exception that carries only the original message. Steps
        ''' run strictly in the order written, so insert a new step after the ones whose data it
        ''' needs.
        ''' </summary>
        Public Overrides Function ExecuteAssemblyBookStructure() As Integer
            Dim sqlCn As LORVAVEX.EVRERA.Clases.CLS_CHKConnections

            ' A fresh connection object on every call. It is closed on every path: commit on
            ' success, rollback on a failed check, and rollback in the catch block when the shared
            ' holder is set.
            sqlCn = New LORVAVEX.EVRERA.Clases.CLS_CHKConnections()
            Try
                ' Connections and transactions open here, before the property check below inspects
                ' the object. This is why the failing branch must still close them with a
                ' rollback.
                sqlCn.StartConnectionsAndTransactions()
                ' Every public property of the connection object must be non-null. Otherwise no
                ' setup step runs, the connections are rolled back and closed, and the function
                ' returns 0 instead of 1.
                If sqlCn.GetType().GetProperties().All(Function(p) p.GetValue(sqlCn) IsNot Nothing) Then
                    'Seteamos el Objeto de conexion que seraq utilizado
                    'cuando este bien configurado
                    SqlHelper.CHKConnections = sqlCn

                    ' The base-class install runs first, once the shared connection holder is set.
                    ' The module-specific table changes below follow it.
                    MyBase.ExecuteAssemblyBookStructure()
                    VerifyDataBase()
                    ' Each Alter... call in this block adjusts the schema of one table owned by
                    ' the corresponding business class.
                    Dim oCertificateBAL As New CLS_CertificadoBAL
                    oCertificateBAL.AlterTableCertificateTable()

                    ' This instance is reused further down to verify the receipt document types,
                    ' so keep it declared before that call.
                    Dim oTipoComprobanteBAL As New CLS_TipoComprobanteBAL
                    oTipoComprobanteBAL.AlterTableFieldReport()

                    Dim oPrintTemplateBAL As New CLS_PrintTemplateBAL
                    oPrintTemplateBAL.AlterTableFieldTemplate()

                    Dim oAddendaBAL As New CLS_AddendaBAL
                    oAddendaBAL.AlterTableFieldAddenda()

                    ' Data verification for shared catalogs (currencies, addenda types) runs
                    ' before the mail templates and document types are checked.
                    CLS_Currency.VerifyData()

                    CLS_AddendaTypeBAL.VerifyData()

                    ' Default mail-template configuration and receipt document types are verified
                    ' here. ModifyMailTemplateReciboNet, further down, reads both, so these two
                    ' calls must stay ahead of it.
                    CLS_MailTemplateBAL.VerifyDefaultTemplatesCfg()
                    oTipoComprobanteBAL.VerifyReciboNEtCFDTypes()
                    CLS_TipoNominaBAL.InsertDefaultValues()
                    CLS_QRCodeBAL.AlterTableFieldQRCode()
                    Dim oCfdiTypeOperationBAL As New CLS_TipoOperacionBAL
                    oCfdiTypeOperationBAL.VerifyDefaultCFDTypes()

                    ' Renames the mail templates tied to the payroll-receipt operation type. It
                    ' depends on the template and type verification above.
                    ModifyMailTemplateReciboNet()

                    ' Drops and recreates the report stored procedures, then builds the
                    ' GetRecibosTimbrados report definition.
                    ExecuteDefaultStoredProcedures()

                    CLS_InvoiceControlBAL.CreateInvoiceControlTable()

                    Dim oQrcode As New CLS_QRCodeBAL
                    oQrcode.VerifyQRCodeProcedure()

                    Dim oReportBAL As New CLS_BasicReciboNetReportsBAL
                    ' Creates the basic report definitions for the module.
                    oReportBAL.CreateReports()

                    Dim oConfiguracionPac As New CLS_ConfiguracionPacBAL
                    CLS_ConfiguracionPacBAL.DefaultValue()

                    Dim CatalogosSAT As New CLS_CatalogosSAT_BAL
                    ' Loads the SAT catalogs with the argument False. The call is part of the same
                    ' transactional setup as the other steps.
                    CatalogosSAT.GetCatalogueSAT(False)

                    Dim CuentaPago As New CLS_CuentaPagoBAL
                    CuentaPago.GetDefaultData()

                    ' Menu first, ribbon second. The ribbon step looks up menu options by their
                    ' display names, so it finds them only after this call has created them.
                    VerifyReciboNetMenu()
                    VerifyReciboNETRibbon()

                    CLS_eFacturacion.InstallOpenSSLLibrary()
                    InstallBackgroundImage()
                    ' Rewrites legacy payroll keys in the receipts table. It is a no-op when no
                    ' row has a version below 1.
                    NormalizeClaveNominaField()
                    ' Failures in this step are swallowed inside it, so a missing or unready C:
                    ' drive never aborts the install.
                    CreateTmpFolder()
                    Dim oFacturaCancelacion As New CLS_FacturasCancelacion_BAL
                    oFacturaCancelacion.UpdateFields()
                    CLS_CancelacionCFDI.VerifySeriesCancelacionEmitidas()
                    ' Commit happens only after every step above has returned without throwing.
                    sqlCn.CloseWithCommit()
                    Return 1
                Else
                    sqlCn.CloseWithRollBack()
                End If
            Catch ex As Exception
                ' Rollback in the catch block happens only when the shared SqlHelper holder is set
                ' and the local object exists. An exception thrown before the holder is assigned
                ' leaves the transaction uncommitted here.
                If SqlHelper.CHKConnections IsNot Nothing Then
                    If sqlCn IsNot Nothing Then
                        sqlCn.CloseWithRollBack()
                    End If
                End If
                ' Only the message travels upward. The caller cannot see the original exception
                ' type or its stack trace.
                Throw New Exception(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Builds the module's book-structure list in a fixed order, one entry per business class:
        ''' 40 entries in total, each appended with no deduplication. Most classes receive the
        ''' module name as owner. The document-type and operation-type entries are produced without
        ''' it. The list is rebuilt from scratch on every call.
        ''' </summary>
        Public Overrides Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
            Dim structures As List(Of CLS_BookStructure)


            structures = New List(Of CLS_BookStructure)

            'Tipo Nomina

            Dim oTipoNominaBAL As CLS_TipoNominaBAL
            oTipoNominaBAL = New CLS_TipoNominaBAL
            structures.Add(oTipoNominaBAL.GetBookStructure(m_AssemblyName))

            'General Config


            Dim oGeneralConfigBAL As CLS_GeneralConfigBAL
            oGeneralConfigBAL = New CLS_GeneralConfigBAL
            structures.Add(oGeneralConfigBAL.GetBookStructure(m_AssemblyName))


            'Recibo
            Dim oReciboBAL As CLS_ReciboBAL
            oReciboBAL = New CLS_ReciboBAL
            structures.Add(oReciboBAL.GetBookStructure(m_AssemblyName))

            'Bitacora
            Dim oBitacoraBAL As CLS_BitacoraBAL
            oBitacoraBAL = New CLS_BitacoraBAL
            structures.Add(oBitacoraBAL.GetBookStructure(m_AssemblyName))

            Dim oTipoComprobanteBAL As New CLS_TipoComprobanteBAL
            ' These two calls take no owner name, unlike the rest of the list.
            structures.Add(oTipoComprobanteBAL.GetTipoOperacionBookStructure())

            Dim oCfdiTypeOperationBAL As New CLS_TipoOperacionBAL
            structures.Add(oCfdiTypeOperationBAL.GetTipoOperacionBookStructure())

            Dim oCfdiCompaniaBAL As New CLS_CompaniaBAL
            structures.Add(oCfdiCompaniaBAL.GetCompanyInfoBookStructure(m_AssemblyName))

            Dim oBranchBAL As New CLS_SucursalBAL
            structures.Add(oBranchBAL.GetSucursalesBookStructure(m_AssemblyName))

            Dim oCertificateBAL As New CLS_CertificadoBAL
            structures.Add(oCertificateBAL.GetCertificateBookStructure(m_AssemblyName))

            Dim oSeriesBAL As New CLS_SerieBAL
            structures.Add(oSeriesBAL.GetSeriesBookStructure(m_AssemblyName))

            Dim oMailTemplateBAL As New CLS_MailTemplateBAL
            structures.Add(oMailTemplateBAL.GetEmailBookStructure(m_AssemblyName))

            ' Named with its full namespace, so this entry comes from the Facturak
            ' general-configuration class. The earlier unqualified CLS_GeneralConfigBAL entry
            ' resolves through the Imports list.
            Dim oGeneralConfig As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL
            structures.Add(oGeneralConfig.GetBookStructure(m_AssemblyName))

            Dim oQRCodeBAL As New CLS_QRCodeBAL
            structures.Add(oQRCodeBAL.GetBookStructure(m_AssemblyName))

            Dim oPrintTempalteBAL As New CLS_PrintTemplateBAL
            structures.Add(oPrintTempalteBAL.GetPrintTemplatesBookStructure(m_AssemblyName))

            Dim oPrintRuleBAL As New CLS_PrintRuleBAL
            structures.Add(oPrintRuleBAL.GetPrintRulesBookStructure(m_AssemblyName))

            Dim oAddendaBAL As New CLS_AddendaBAL
            structures.Add(oAddendaBAL.GetBookStructure(m_AssemblyName))

            Dim oAddendaTypeBAL As New CLS_AddendaTypeBAL
            structures.Add(oAddendaTypeBAL.GetBookStructure(m_AssemblyName))

            Dim oEmailRuleBAL As New CLS_EmailRulerBAL
            structures.Add(oEmailRuleBAL.GetBookStructure(m_AssemblyName))

            Dim oCurrencyEntity As New CLS_Currency
            structures.Add(oCurrencyEntity.GetBookStructure(m_AssemblyName))

            ' Shared (static) method, called without an instance, unlike its neighbours.
            structures.Add(CLS_ConfiguracionPacBAL.GetBookStructure(m_AssemblyName))

            Dim oBancosSATBL As New CLS_SATBancosBAL
            structures.Add(oBancosSATBL.GetBookStructure(m_AssemblyName))

            Dim oSatEstadosBAL As New CLS_SATEstadosBAL
            structures.Add(oSatEstadosBAL.GetBookStructure(m_AssemblyName))

            Dim oSATOrigenRecursoBAL As New CLS_SATOrigenRecursoBAL
            structures.Add(oSATOrigenRecursoBAL.GetBookStructure(m_AssemblyName))

            Dim oSatPeriodicidadPagoBAL As New CLS_SATPeriodicidadPagoBAL
            structures.Add(oSatPeriodicidadPagoBAL.GetBookStructure(m_AssemblyName))

            Dim oSatRegimenFiscalBAL As New CLS_SATRegimenFiscalBAL
            structures.Add(oSatRegimenFiscalBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoContratoBAL As New CLS_SATTipoContratoBAL
            structures.Add(oSatTipoContratoBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoDeduccionBAL As New CLS_SATTipoDeduccionBAL
            structures.Add(oSatTipoDeduccionBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoHorasBAL As New CLS_SATTipoHorasBAL
            structures.Add(oSatTipoHorasBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoIncapacidadBAL As New CLS_SATTipoIncapacidadBAL
            structures.Add(oSatTipoIncapacidadBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoJornadaBAL As New CLS_SATTipoJornadaBAL
            structures.Add(oSatTipoJornadaBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoNominBAL As New CLS_SATTipoNominaBAL
            structures.Add(oSatTipoNominBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoOtroPagoBAL As New CLS_SATTipoOtroPagoBAL
            structures.Add(oSatTipoOtroPagoBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoPercepcionBAL As New CLS_SATTipoPercepcionBAL
            structures.Add(oSatTipoPercepcionBAL.GetBookStructure(m_AssemblyName))

            Dim oSatTipoRegimenBAL As New CLS_SATTipoRegimenBAL
            structures.Add(oSatTipoRegimenBAL.GetBookStructure(m_AssemblyName))

            Dim oSatRiesgoPuestoBAL As New CLS_SATRiesgoPuestoBAL
            structures.Add(oSatRiesgoPuestoBAL.GetBookStructure(m_AssemblyName))

            Dim oCuentaPagoBAL As New CLS_CuentaPagoBAL
            structures.Add(oCuentaPagoBAL.GetBookStructure(m_AssemblyName))

            Dim oFoliosControl As New CLS_FoliosControlBAL
            structures.Add(oFoliosControl.GetBookStructure(m_AssemblyName))
            Dim oFacturasCancelacion As New CLS_FacturasCancelacion_BAL
            structures.Add(oFacturasCancelacion.GetBookStructure(m_AssemblyName))
            Dim oCFDIMotivoCancelacionBAL As New CLS_CFDIMotivoCancelacionBAL
            structures.Add(oCFDIMotivoCancelacionBAL.GetBookStructure(m_AssemblyName))

            Dim oFoliosConsumidosBAL As New CLS_FoliosConsumidos_BAL
            structures.Add(oFoliosConsumidosBAL.GetBookStructure(m_AssemblyName))

            ' Returned in insertion order. Reordering the Add calls changes the order the caller
            ' receives.
            Return structures
        End Function

        ''' <summary>
        ''' Fixed description text from the constant above.
        ''' </summary>
        Public Overrides Function GetAssemblyDescription() As String
            Return m_AssemblyDescription
        End Function

        ''' <summary>
        ''' Icon from the project's embedded resources.
        ''' </summary>
        Public Overrides Function GetAssemblyIcon() As Drawing.Image
            Return My.Resources.recibonet_02
        End Function

        ''' <summary>
        ''' Same value used as the owner name throughout the module.
        ''' </summary>
        Public Overrides Function GetAssemblyName() As String
            Return m_AssemblyName
        End Function

        ''' <summary>
        ''' Fixed literal address, not read from configuration.
        ''' </summary>
        Public Overrides Function GetAssemblyUrl() As String
            Return "http://www.payroll-receipts.example"
        End Function

        ''' <summary>
        ''' Builds the module's menu tree. CreateMenuItem returns the id of the item it creates, and
        ''' that id becomes the parent of the next level: root, then Configuración and Operación,
        ''' then their sub-items, then the options. Each CreateMenuOption receives the launch type
        ''' "EXE", the module executable, an argument string, an optional icon as a byte array, a
        ''' help address and the owner name. Any exception is rethrown with its message only.
        ''' </summary>
        Private Sub VerifyReciboNetMenu()
            Try

                Dim parentMenuInfo As New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo
                parentMenuInfo.OptionName = m_AssemblyName
                parentMenuInfo.ParentId = 0

                Dim oMenuBAL As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_MENU
                Dim parentMenus As List(Of LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo) = oMenuBAL.FindBy(parentMenuInfo)
                Dim oReportBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL


                ' Root item with parent 0. Every other item in the tree hangs from this id.
                Dim ReciboNETMenuId As Integer = oMenuBAL.CreateMenuItem(0, m_AssemblyName, "", m_AssemblyName)


                'Configuración

                Dim ConfiguracionMenuId As Integer
                ' Configuración has three children: the initial-setup item and the basic and
                ' advanced configuration items.
                ConfiguracionMenuId = oMenuBAL.CreateMenuItem(ReciboNETMenuId, "Configuración", "", m_AssemblyName)

                Dim InitialSetupMenuId As Integer
                ' The initial-setup item gathers the setup options in one place. Several of them
                ' are created again under the basic or advanced item with the same argument
                ' string.
                InitialSetupMenuId = oMenuBAL.CreateMenuItem(ConfiguracionMenuId,
                                                             "Inicializar Sistema",
                                                             "",
                                                             m_AssemblyName)


                ' The argument string is passed through to the executable exactly as written. Two
                ' options sharing an argument string, as in the duplicates below, launch the same
                ' target from different menu places.
                Dim AssistantOptionId As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                                             "Asistente de configuración inicial",
                                                                             "",
                                                                             "EXE",
                                                                             mDefaultReciboNetExe,
                                                                             "&USR &PASS AALA",
                                                                             Nothing,
                                                                             "http://www.screencast.com/users/demo/folders/ReciboNet/media/3ebbc710-8cdd-4217-bceb-cdd26dc1aaa0",
                                                                             m_AssemblyName,
                                                                             "")


                Dim iMenuOptionCFDI As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                      "Configuración de facturación",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAK2",
                                                      Nothing,
                                                      "http://www.youtube.com/watch?v=adJTE6wf0TI",
                                                      m_AssemblyName,
                                                      "")

                Dim iMenuOptionGeneral As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                      "Configuración General",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAB",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/cf1e7a01-998e-4f10-a0bf-df9de99afd9e",
                                                      m_AssemblyName,
                                                      "")

                ' Same caption and argument as the company-data option under Configuración Básica.
                ' Changing one without the other makes the two entries diverge.
                Dim iMenuOptionCompania As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                      "Datos de la Empresa",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AA",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/88bb23f5-1770-4be5-b295-b1948ff7046d",
                                                      m_AssemblyName,
                                                      "")


                Dim iMenuOptionSucursal As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                      "Sucursales",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AC",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/72f11371-10fa-4733-80a5-2ed197d5d3c7",
                                                      m_AssemblyName,
                                                      "")


                Dim iMenuOptionCertificados As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                      "Certificados",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AD",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/7173cfc9-7df5-4460-a4f3-5a86671a7294",
                                                      m_AssemblyName,
                                                      "")


                Dim iMenuOptionSeries As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                              "Series/Folios",
                                              "",
                                              "EXE",
                                              mDefaultReciboNetExe,
                                              "&USR &PASS AE",
                                              Nothing,
                                              "http://www.screencast.com/users/demo/folders/ReciboNet/media/63cc3d2e-a77e-41d8-b81d-e30de2d4a907",
                                              m_AssemblyName,
                                              "")


                Dim iTemplateMenuOption As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                      "Formatos de Impresión",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AG",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/beb9c835-3c35-4d63-88c3-6a87a16f8d0c",
                                                      m_AssemblyName,
                                                      "")

                Dim iMailTemplateMenuOption As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                      "Plantillas de correo",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AF",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/896787c3-cb31-4482-9c71-ad005cd8a6d0",
                                                      m_AssemblyName,
                                                      "")

                ' Options with an empty help address are created like the others. Only the help
                ' argument differs.
                Dim iControlFoliosId As Integer = oMenuBAL.CreateMenuOption(InitialSetupMenuId,
                                                      "Control de Folios",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AE3",
                                                      Nothing,
                                                      "",
                                                      m_AssemblyName,
                                                      "")

                ' Basic configuration repeats the company, branch, certificate, series and
                ' folio-control options from the initial-setup item.
                Dim BasicConfigurationId As Integer = oMenuBAL.CreateMenuItem(ConfiguracionMenuId,
                                                                             "Configuración Básica",
                                                                             "",
                                                                             m_AssemblyName)

                Dim miCompanyDaatId As Integer = oMenuBAL.CreateMenuOption(BasicConfigurationId,
                                                      "Datos de la Empresa",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AA",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/88bb23f5-1770-4be5-b295-b1948ff7046d",
                                                      m_AssemblyName,
                                                      "")

                Dim miBranchId As Integer = oMenuBAL.CreateMenuOption(BasicConfigurationId,
                                                      "Sucursales",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AC",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/72f11371-10fa-4733-80a5-2ed197d5d3c7",
                                                      m_AssemblyName,
                                                      "")


                Dim miCertificateId As Integer = oMenuBAL.CreateMenuOption(BasicConfigurationId,
                                                      "Certificados",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AD",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/7173cfc9-7df5-4460-a4f3-5a86671a7294",
                                                      m_AssemblyName,
                                                      "")


                Dim miSerieId As Integer = oMenuBAL.CreateMenuOption(BasicConfigurationId,
                                              "Series/Folios",
                                              "",
                                              "EXE",
                                              mDefaultReciboNetExe,
                                              "&USR &PASS AE",
                                              Nothing,
                                              "http://www.screencast.com/users/demo/folders/ReciboNet/media/63cc3d2e-a77e-41d8-b81d-e30de2d4a907",
                                              m_AssemblyName,
                                              "")

                Dim iControlFactId As Integer = oMenuBAL.CreateMenuOption(BasicConfigurationId,
                                                      "Control de Folios",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AE3",
                                                      Nothing,
                                                      "",
                                                      m_AssemblyName,
                                                      "")

                ' Advanced configuration repeats the invoicing and general-settings options, but
                ' with the caption "Configuración de General".
                Dim AdvanceConfigurationId As Integer = oMenuBAL.CreateMenuItem(ConfiguracionMenuId,
                                                                             "Configuración Avanzada",
                                                                             "",
                                                                             m_AssemblyName)


                Dim iCFDISeting As Integer = oMenuBAL.CreateMenuOption(AdvanceConfigurationId,
                                                      "Configuración de facturación",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAK2",
                                                      Nothing,
                                                      "http://www.youtube.com/watch?v=adJTE6wf0TI",
                                                      m_AssemblyName,
                                                      "")
                Dim iGeneral As Integer = oMenuBAL.CreateMenuOption(AdvanceConfigurationId,
                                                      "Configuración de General",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAB",
                                                      Nothing,
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/cf1e7a01-998e-4f10-a0bf-df9de99afd9e",
                                                      m_AssemblyName,
                                                      "")

                'Operaciones Diarias 

                Dim OperationId As Integer = oMenuBAL.CreateMenuItem(ReciboNETMenuId,
                                                                     "Operación",
                                                                     "",
                                                                     m_AssemblyName)

                ' The "Diaria" options are the ones the ribbon's Importación and Reportes groups
                ' look up. Their captions must stay identical to the strings listed in
                ' VerifyReciboNETRibbon.
                Dim DiariaId As Integer
                DiariaId = oMenuBAL.CreateMenuItem(OperationId,
                                                  "Diaria",
                                                  "",
                                                  m_AssemblyName)

                ' The icon is embedded as PNG bytes converted from a resource. Options without an
                ' icon pass Nothing.
                Dim IdImportacion As Integer = oMenuBAL.CreateMenuOption(DiariaId,
                                                      "Importación de recibos",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAA",
                                                      EVRERA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.ImportRecibos, System.Drawing.Imaging.ImageFormat.Png),
                                                      "http://www.screencast.com/users/demo/folders/ReciboNet/media/d28fdaa1-bb6a-4045-81b0-c7b30e95d147",
                                                      m_AssemblyName,
                                                      "")

                Dim IdRecibosPendientes As Integer = oMenuBAL.CreateMenuOption(DiariaId,
                                                      "Recibos Pendientes de Enviar",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAD",
                                                      EVRERA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Email_Send, System.Drawing.Imaging.ImageFormat.Png),
                                                      "http://www.youtube.com/watch?v=RhkvHn2PlzU",
                                                      m_AssemblyName,
                                                      "")


                Dim iMenuRecibosCancelados As Integer = oMenuBAL.CreateMenuOption(DiariaId,
                                                      "Recibos Cancelados",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAJ",
                                                      EVRERA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Document_2_Delete, System.Drawing.Imaging.ImageFormat.Png),
                                                      "http://www.youtube.com/watch?v=ncAxcSuQf3s",
                                                      m_AssemblyName,
                                                      "")

                Dim iRecibosGenerados As Integer = oMenuBAL.CreateMenuOption(DiariaId,
                                                      "Recibos Generados",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAF",
                                                      EVRERA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Document_2_Check, System.Drawing.Imaging.ImageFormat.Png),
                                                      "",
                                                      m_AssemblyName,
                                                      "")

                Dim iReporteImpuesto As Integer = oMenuBAL.CreateMenuOption(DiariaId,
                                                      "Reporte de Impuesto",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAP",
                                                      EVRERA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Document_2_Check, System.Drawing.Imaging.ImageFormat.Png),
                                                      "",
                                                      m_AssemblyName,
                                                      "")

                Dim iReporteConceptosSat As Integer = oMenuBAL.CreateMenuOption(DiariaId,
                                                      "Reporte de Conceptos / SAT",
                                                      "",
                                                      "EXE",
                                                      mDefaultReciboNetExe,
                                                      "&USR &PASS AAQ",
                                                      EVRERA.BusinessLayer.CLS_Image.ConvertImageToByteArray(My.Resources.Document_2_Check, System.Drawing.Imaging.ImageFormat.Png),
                                                      "",
                                                      m_AssemblyName,
                                                      "")


                ' The Procesos item holds batch operations: XML import, receipt purge, table
                ' verification and SAT catalog download.
                Dim ProcessId As Integer = oMenuBAL.CreateMenuItem(OperationId,
                                                                    "Procesos",
                                                                    "",
                                                                    m_AssemblyName)


                Dim ImporXMl As Integer = oMenuBAL.CreateMenuOption(ProcessId,
                                                                      "Importación de xml",
                                                                      "",
                                                                      "EXE",
                                                                      mDefaultReciboNetExe,
                                                                      "&USR &PASS AAH",
                                                                      Nothing,
                                                                      "",
                                                                      m_AssemblyName,
                                                                      "")


                Dim iMenuOptionReciboEliminacion As Integer = oMenuBAL.CreateMenuOption(ProcessId,
                                                                      "Depurar eRecibos",
                                                                      "",
                                                                      "EXE",
                                                                      mDefaultReciboNetExe,
                                                                      "&USR &PASS AAI",
                                                                      Nothing,
                                                                      "",
                                                                      m_AssemblyName,
                                                                      "")

                ' Its argument string ends with a word rather than a short letter code, unlike the
                ' other options.
                Dim iOptionCHKNet As Integer = oMenuBAL.CreateMenuOption(ProcessId,
                                      "Verificación de Tablas",
                                      "",
                                      "EXE",
                                      mDefaultReciboNetExe,
                                      "&USR &PASS RECIBONET_CHK",
                                      Nothing,
                                      "",
                                      m_AssemblyName,
                                      "")

                Dim iDescargarCatalogos As Integer = oMenuBAL.CreateMenuOption(ProcessId,
                                      "Descargar Cátalogos Sat",
                                      "",
                                      "EXE",
                                      mDefaultReciboNetExe,
                                      "&USR &PASS AAN",
                                      Nothing,
                                      "",
                                      m_AssemblyName,
                                      "")


                ' Runs once the whole menu tree exists, as the last step inside the try block.
                Dim oConfiguracionGeneralBAL As New CLS_GeneralConfigBAL
                oConfiguracionGeneralBAL.UpdateParams()

            Catch ex As Exception
                ' Only the message is kept. The original exception is not attached.
                Throw New Exception(ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Creates the module's ribbon once: a category, an Importación group with one button and a
        ''' Reportes group with five buttons. Each button is linked to an existing menu option found
        ''' by its caption. If a caption has no matching menu option, that button is silently
        ''' skipped, so this step must run after VerifyReciboNetMenu.
        ''' </summary>
        Private Sub VerifyReciboNETRibbon()
            Dim RibbonBAL As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_RibbonConfiguration
            Dim oRibbonInfo As LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
            ' Read outside the try block, so a failure here propagates without being rewrapped.
            Dim dtMenus As DataTable = RibbonBAL.GetSimpleTable()

            Try
                ' Any existing row described as 'ReciboNET' skips the whole routine, so the ribbon
                ' is never duplicated or updated on later runs. Changing the layout below has no
                ' effect on a database that already has the category.
                Dim dto As Array = dtMenus.Select("Description = 'ReciboNET'")
                If dto.Length <= 0 Then
                    oRibbonInfo = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With oRibbonInfo
                        .Descripcion = m_AssemblyName
                        .ParentId = 0
                        .Order = 0
                        .ItemType = 0
                    End With

                    ' se almacena categoria
                    Dim CategoriaId As Integer = RibbonBAL.InsertParent(oRibbonInfo)

                    ' Item types form the hierarchy: 0 is the category (parent 0), 1 is a group
                    ' under it, 2 is a button under a group that points to a menu option. Group
                    ' Order 0 places Importación before Reportes, which has Order 1.
                    oRibbonInfo = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With oRibbonInfo
                        .Descripcion = "Importación"
                        .ParentId = CategoriaId
                        .Order = 0
                        .ItemType = 1
                    End With

                    ' se almacena categoria
                    Dim IdGrupo As Integer = RibbonBAL.InsertParent(oRibbonInfo)

                    ' creando los items padre
                    Dim MenusHijos As New List(Of String)
                    ' Each caption must equal the menu option's caption exactly, accents included,
                    ' because the lookup below matches on the Opcion column text.
                    MenusHijos.Add("Importación de recibos")

                    ' Fetched once and reused by both button loops.
                    Dim dtOpciones As DataTable = RibbonBAL.GetOptionMenu()

                    For Each menu As String In MenusHijos
                        oRibbonInfo = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                        ' Builds a DataTable filter expression from the caption, for example
                        ' Opcion = 'Importación de recibos'. Select returns the matching rows,
                        ' possibly none.
                        Dim vOpcionDbo As Array = dtOpciones.Select(String.Format("Opcion = '{0}'", menu))

                        ' No matching option: skip the button and continue with the next caption
                        ' instead of failing.
                        If vOpcionDbo Is Nothing OrElse vOpcionDbo.Length <= 0 Then
                            Continue For
                        End If

                        ' Only the first match is used. Column 0 is read as the option id and
                        ' column 1 as its description, so the table returned by GetOptionMenu must
                        ' keep that column order.
                        Dim orOpcion As DataRow = vOpcionDbo.GetValue(0)
                        Dim OpcionId As Integer = CType(orOpcion(0), Integer)
                        Dim OpcionDesc As String = CType(orOpcion(1), String)
                        With oRibbonInfo
                            .Descripcion = OpcionDesc
                            .ItemType = 2
                            .MenuOptionId = OpcionId
                            .Order = 0
                            .ParentId = IdGrupo
                        End With

                        ' se almacena categoria
                        RibbonBAL.InsertChild(oRibbonInfo)
                    Next

                    ' Second group. IdGrupo is reassigned so that the report buttons attach here
                    ' and not to Importación.
                    oRibbonInfo = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    With oRibbonInfo
                        .Descripcion = "Reportes"
                        .ParentId = CategoriaId
                        .Order = 1
                        .ItemType = 1
                    End With

                    ' se almacena categoria
                    IdGrupo = RibbonBAL.InsertParent(oRibbonInfo)
                    ' creando los items padre
                    MenusHijos = New List(Of String)

                    ' Five report captions, all created under the Diaria menu item. A caption
                    ' missing from the menu just drops its button.
                    MenusHijos.Add("Recibos Pendientes de Enviar")
                    MenusHijos.Add("Recibos Cancelados")
                    MenusHijos.Add("Recibos Generados")
                    MenusHijos.Add("Reporte de Impuesto")
                    MenusHijos.Add("Reporte de Conceptos / SAT")

                    For Each menu As String In MenusHijos
                        oRibbonInfo = New LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                        Dim vOpcionDbo As Array = dtOpciones.Select(String.Format("Opcion = '{0}'", menu))
                        Dim orOpcion As DataRow
                        Dim OpcionId As Integer
                        Dim OpcionDesc As String

                        If vOpcionDbo Is Nothing OrElse vOpcionDbo.Length <= 0 Then
                            Continue For
                        Else

                            ' Extra null check on the first row. Either failure path continues
                            ' with the next caption.
                            orOpcion = vOpcionDbo.GetValue(0)
                            If Not orOpcion Is Nothing Then
                                OpcionId = CType(orOpcion(0), Integer)
                                OpcionDesc = CType(orOpcion(1), String)

                                With oRibbonInfo
                                    .Descripcion = OpcionDesc
                                    .ItemType = 2
                                    .MenuOptionId = OpcionId
                                    .Order = 0
                                    .ParentId = IdGrupo

                                End With
                                ' se almacena categoria
                                RibbonBAL.InsertChild(oRibbonInfo)

                            Else
                                Continue For
                            End If
                        End If


                    Next
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try


        End Sub

        ''' <summary>
        ''' Finds the operation type described as 'RECIBOS DE NOMINA' in the eFact_OperType book and
        ''' retitles its mail templates: every template whose OperationType equals that type's
        ''' NUM_DOC gets the module name as display name and a fixed subject, and each is saved on
        ''' its own. For example, if NUM_DOC is 7, every template with OperationType 7 is renamed
        ''' and the others are untouched.
        ''' </summary>
        Private Sub ModifyMailTemplateReciboNet()
            Dim oBook As New CLS_BookDataset("eFact_OperType")
            ' An empty or missing header table means no types are loaded yet. Nothing is renamed.
            If oBook.HeaderTable IsNot Nothing AndAlso oBook.HeaderTable.Rows.Count > 0 Then
                Dim dRows As DataRow() = oBook.HeaderTable.Select("TypeDescription = 'RECIBOS DE NOMINA'")
                If dRows.Length > 0 Then
                    ' Only the first matching row is used. An id of 0 or less is treated as "not
                    ' found".
                    Dim id As Integer = CType(dRows(0).Item("NUM_DOC"), Integer)
                    If id > 0 Then
                        Dim oMailTemplateBAL As New CLS_MailTemplateBAL
                        Dim oMailTemplateInfoCollection As New List(Of CLS_MailTemplateInfo)
                        oMailTemplateInfoCollection = oMailTemplateBAL.GetMailTemplates()
                        For Each oMailTemplateInfo As CLS_MailTemplateInfo In oMailTemplateInfoCollection
                            ' Save runs once per matching template, and running the routine again
                            ' rewrites the same values.
                            If oMailTemplateInfo.OperationType = id Then
                                oMailTemplateInfo.DisplayName = m_AssemblyName
                                oMailTemplateInfo.Subject = "Recibo Electronico"
                                oMailTemplateBAL.Save(oMailTemplateInfo)
                            End If
                        Next
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs the drop script from resources, then creates each report stored procedure only if
        ''' StoreProcedureExists reports it missing, and finally defines the GetRecibosTimbrados
        ''' report. Each procedure's creation script is a separate resource, keyed here by the
        ''' procedure name it is checked under.
        ''' </summary>
        Private Sub ExecuteDefaultStoredProcedures()
            Try
                ' The drop script is the only call here given an extra numeric argument (9999).
                ' The creation calls that follow pass just the script and the connection string.
                SqlHelper.ExecuteNonQuery(My.Resources.DropStored_Procedures, CONFIG.SystemConnectionString, 9999)
                ' The existence check runs after the drop, so a procedure the drop script removed
                ' is recreated from its current resource script.
                If Not SqlHelper.StoreProcedureExists("USP_RPT_GetDeducciones") Then
                    SqlHelper.ExecuteNonQuery(My.Resources.GetDeducciones, CONFIG.SystemConnectionString)
                End If
                If Not SqlHelper.StoreProcedureExists("RPT_USP_GetPercepciones") Then
                    SqlHelper.ExecuteNonQuery(My.Resources.GetPercepciones, CONFIG.SystemConnectionString)
                End If
                If Not SqlHelper.StoreProcedureExists("RPT_USP_GetIncapacidad") Then
                    SqlHelper.ExecuteNonQuery(My.Resources.GetIncapacidades, CONFIG.SystemConnectionString)
                End If
                If Not SqlHelper.StoreProcedureExists("RPT_USP_GetHorasExtra") Then
                    SqlHelper.ExecuteNonQuery(My.Resources.GetHorasExtra, CONFIG.SystemConnectionString)
                End If
                If Not SqlHelper.StoreProcedureExists("RPT_USP_GetTipoNomina") Then
                    SqlHelper.ExecuteNonQuery(My.Resources.GetTipoNomina, CONFIG.SystemConnectionString)
                End If

                If Not SqlHelper.StoreProcedureExists("USP_RPT_GetConceptos") Then
                    SqlHelper.ExecuteNonQuery(My.Resources.USP_RPT_GetConceptos, CONFIG.SystemConnectionString)
                End If
                ' The report definition points at the GetRecibosTimbrados resource script. It is
                ' built last, after the procedures.
                CreateReportGetTimbrados()
            Catch ex As Exception
                ' Rethrows the same exception object. The caller sees the original type and
                ' message.
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Makes sure the background PNG exists in the current working directory, writing it from
        ''' resources only when it is absent, then registers that path with the client
        ''' configuration. Returns True or throws. An existing file is never overwritten, so
        ''' replacing the resource does not update installs that already have the file.
        ''' </summary>
        Private Function InstallBackgroundImage() As Boolean
            Dim BackgroundFileName As String = "FondoReciboNet.png"
            ' The process's current directory decides where the file goes. A different launch
            ' directory produces a different path and a second copy.
            Dim WorkingDirectory As String = System.Environment.CurrentDirectory
            Dim BackgroundImagePath As String = Path.Combine(WorkingDirectory, BackgroundFileName)

            Try
                If Not File.Exists(BackgroundImagePath) Then
                    Dim BackgroundImageArray As Byte() = CLS_Image.ConvertImageToByteArray(My.Resources.FondoReciboNet, System.Drawing.Imaging.ImageFormat.Png)
                    CLS_FileAccess.WriteFile(BackgroundImagePath, BackgroundImageArray)
                End If

                Dim oConfig As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_ClientConfiguration
                ' Registration runs whether or not the file was just written.
                oConfig.InstallBackgroundImage(BackgroundImagePath)
                Return True
            Catch ex As Exception
                ' The message names the path, for example "Error al intentar instalar
                ' [<dir>\FondoReciboNet.png]: <cause>".
                Throw New Exception(String.Format("Error al intentar instalar [{0}]: {1}", BackgroundImagePath, ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Creates the fixed temporary folder on drive C: when that drive is ready, then drops the
        ''' facturaPDF.xml resource into it if it is missing. Any exception, including one from the
        ''' drive query, is ignored, and nothing happens when the drive is not ready.
        ''' </summary>
        Private Sub CreateTmpFolder()
            Try
                ' Queries C: explicitly. The folder path below is also hard-coded to that drive.
                Dim di As DriveInfo = My.Computer.FileSystem.GetDriveInfo("c:\")
                If di.IsReady = True Then
                    Dim wNetTmpFolder As String = "C:\RenviNo\LORVAVEX\Minetra\eFactTMP"
                    If Not Directory.Exists(wNetTmpFolder) Then
                        Directory.CreateDirectory(wNetTmpFolder)
                    End If
                    ' Runs whether the folder was just created or already existed.
                    CreateFacturaPDF(wNetTmpFolder)

                End If
            Catch ex As Exception
                'En silencio
            End Try
        End Sub
        ''' <summary>
        ''' Writes the embedded facturaPDF resource as facturaPDF.xml inside the given folder, but
        ''' never over an existing file. The parameter is reassigned to the full file path.
        ''' </summary>
        Private Sub CreateFacturaPDF(Path As String)
            ' Path here is the parameter, so the System.IO type must be fully qualified to reach
            ' Path.Combine.
            Path = System.IO.Path.Combine(Path, "facturaPDF.xml")
            If Not File.Exists(Path) Then
                CLS_FileAccess.WriteFile(Path, My.Resources.facturaPDF)
            End If
        End Sub

        ''' <summary>
        ''' Upgrades the payroll key on receipts whose version is NULL or below 1, using the
        ''' two-statement batch explained below. Any error is rethrown as a new Exception with only
        ''' the message.
        ''' </summary>
        Private Sub NormalizeClaveNominaField()
            Try


                Dim strSQL As String
                Dim query As String
                Dim dtSql As DataTable
                ' Existence check. The returned rows are only tested for a count greater than
                ' zero, so the update batch runs only when at least one legacy row exists.
                query = "Select * from erecibos " &
                                "where  ISNULL([version],0) < '1' ;  "
                ' The third argument is 600 for both this query and the update batch.
                dtSql = SqlHelper.ExecuteDatatable(query, CONFIG.SystemConnectionString, 600)
                If dtSql IsNot Nothing AndAlso dtSql.Rows.Count > 0 Then
                    ' Worked example for a row whose version is NULL or below 1, with clavenomina
                    ' 'Q1-OLD' and ConceptoPago 'Pago Extra'. The first update cuts at the first
                    ' dash: SUBSTRING from position 0 with length CHARINDEX returns only the
                    ' characters before the dash, giving 'Q1'. The second update appends the
                    ' concept with its spaces removed, giving 'Q1-PagoExtra', and sets Version to
                    ' '2'. The cut must run first, because the second statement moves the row out
                    ' of the version filter. Without the cut, a key that already carries a suffix
                    ' would get a second one. A NULL ConceptoPago counts as empty, giving 'Q1-'.
                    strSQL = "update erecibos set clavenomina = case when CHARINDEX ('-',clavenomina) > 0 then substring(clavenomina,0,CHARINDEX ('-',clavenomina)) else clavenomina end where( ISNULL([version],0) < '1'  );" &
                                    vbCrLf &
                                    "update erecibos set clavenomina = clavenomina + '-' + replace(coalesce(ConceptoPago,''),' ', ''), [Version] = '2' where ISNULL([version],0) < '1'  ;"
                    ' Both UPDATE statements travel in one batch through ExecuteScalar, and its
                    ' return value is not used.
                    SqlHelper.ExecuteScalar(strSQL, CONFIG.SystemConnectionString, 600)
                End If
            Catch ex As Exception
                ' Only the message is kept. The original exception is not attached.
                Throw New Exception(ex.Message)
            End Try
        End Sub
        Public Sub TEST()
            Dim reciboBAL As New CLS_ReciboBAL
            reciboBAL.ConnectionString = CONFIG.SystemConnectionString
            Dim table = reciboBAL.GetRecibosTimbrados("N", "001", "01", "1", "11906", "2019/02/11", "2019/02/11", "TIMBRADOS")

        End Sub
        ''' <summary>
        ''' Creates or refreshes the GetRecibosTimbrados report: it loads the report by name or
        ''' starts a new definition, sets its name, description, T-SQL type and SQL text from
        ''' resources, and defines eight mandatory filters. Every filter uses the "=" operator and
        ''' an empty default. The dates use type FECHA, the rest TEXTO. Saving happens only when the
        ''' report's ActualizarPorChk flag is true, so a new definition is saved only if that
        ''' property starts as true.
        ''' </summary>
        Public Sub CreateReportGetTimbrados()
            Try
                Dim result As Integer = 0
                Dim ReportName As String = "GetRecibosTimbrados"
                Dim ReportBAL As New CLS_ReportBAL
                ' GetReport returning Nothing means the report does not exist yet. An existing
                ' definition is updated in place instead.
                Dim ReportInfo As CLS_ReportInfo = ReportBAL.GetReport(ReportName)
                If ReportInfo Is Nothing Then
                    ReportInfo = New CLS_ReportInfo
                End If

                ReportInfo.Name = ReportName
                ReportInfo.Description = "Obtener todos los recibos de un periodo"
                ReportInfo.ReportType = CLS_ReportInfo.eReportType.eFactReporteTSQL
                ' The SQL text comes from a resource. Editing that resource changes the report the
                ' next time this step saves.
                ReportInfo.SQLStatement = My.Resources.RPT_USP_GetRecibosTimbrados

                Dim Filters As New List(Of CLS_ReportQuestionInfo)
                Dim tmpFilter As CLS_ReportQuestionInfo

                ' Filter names are parameter names with the @ prefix and are added in a fixed
                ' order, Tipo through ORIGEN, all with Obligatorio set to True.
                tmpFilter = New CLS_ReportQuestionInfo()
                tmpFilter.FilterName = "@Tipo"
                tmpFilter.FilterPrompt = "Tipo"
                tmpFilter.FieldType = "TEXTO"
                tmpFilter.CompareOperator = "="
                tmpFilter.DefaultValue = ""
                tmpFilter.Obligatorio = True
                Filters.Add(tmpFilter)

                tmpFilter = New CLS_ReportQuestionInfo()
                tmpFilter.FilterName = "@Empresa  "
                tmpFilter.FilterPrompt = "Empresa"
                tmpFilter.FieldType = "TEXTO"
                tmpFilter.CompareOperator = "="
                tmpFilter.DefaultValue = ""
                tmpFilter.Obligatorio = True
                Filters.Add(tmpFilter)

                tmpFilter = New CLS_ReportQuestionInfo()
                tmpFilter.FilterName = "@Sucursal"
                tmpFilter.FilterPrompt = "Sucursal"
                tmpFilter.FieldType = "TEXTO"
                tmpFilter.CompareOperator = "="
                tmpFilter.DefaultValue = ""
                tmpFilter.Obligatorio = True
                Filters.Add(tmpFilter)

                tmpFilter = New CLS_ReportQuestionInfo()
                tmpFilter.FilterName = "@TipoNomina"
                tmpFilter.FilterPrompt = "TipoNomina"
                tmpFilter.FieldType = "TEXTO"
                tmpFilter.CompareOperator = "="
                tmpFilter.DefaultValue = ""
                tmpFilter.Obligatorio = True
                Filters.Add(tmpFilter)

                tmpFilter = New CLS_ReportQuestionInfo()
                tmpFilter.FilterName = "@Periodo"
                tmpFilter.FilterPrompt = "Periodo"
                tmpFilter.FieldType = "TEXTO"
                tmpFilter.CompareOperator = "="
                tmpFilter.DefaultValue = ""
                tmpFilter.Obligatorio = True
                Filters.Add(tmpFilter)

                tmpFilter = New CLS_ReportQuestionInfo()
                tmpFilter.FilterName = "@FechaInicio"
                tmpFilter.FilterPrompt = "FechaInicio"
                ' The two date filters are the only ones typed FECHA.
                tmpFilter.FieldType = "FECHA"
                tmpFilter.CompareOperator = "="
                tmpFilter.DefaultValue = ""
                tmpFilter.Obligatorio = True
                Filters.Add(tmpFilter)

                tmpFilter = New CLS_ReportQuestionInfo()
                tmpFilter.FilterName = "@FechaFinal"
                tmpFilter.FilterPrompt = "FechaFinal"
                tmpFilter.FieldType = "FECHA"
                tmpFilter.CompareOperator = "="
                tmpFilter.DefaultValue = ""
                tmpFilter.Obligatorio = True
                Filters.Add(tmpFilter)

                tmpFilter = New CLS_ReportQuestionInfo()
                tmpFilter.FilterName = "@ORIGEN"
                tmpFilter.FilterPrompt = "ORIGEN"
                tmpFilter.FieldType = "TEXTO"
                tmpFilter.CompareOperator = "="
                tmpFilter.DefaultValue = ""
                tmpFilter.Obligatorio = True
                Filters.Add(tmpFilter)
                ' Save receives the report together with the full filter list, and its return
                ' value is kept in result but not used afterwards.
                If ReportInfo.ActualizarPorChk Then
                    result = ReportBAL.Save(ReportInfo, Filters)
                End If

            Catch ex As Exception
                ' The new message starts with a fixed prefix so the failing step can be
                ' identified, for example "CreteReportGetTimbrados:<cause>".
                Throw New Exception($"CreteReportGetTimbrados:{ex.Message}")
            End Try
        End Sub

    End Class
End Namespace
