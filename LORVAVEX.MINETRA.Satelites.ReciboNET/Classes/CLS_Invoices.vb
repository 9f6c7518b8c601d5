' Saves, restores and resets DevExpress grid layouts as XML files named after the owning form, and
' loads a licensed project's connection settings into a global configuration object. Layouts live
' in an "eFactTMP" folder under the current directory. "v<form>.xml" holds the user's layout, and
' "v1<form>.xml" holds a baseline captured the first time no user layout exists. Clearing deletes
' the user file and reapplies that baseline.
Imports LORVAVEX.MINETRA.Satelites.Facturak


Namespace Classes
Public Class CLS_Invoices
    Enum eCFDModules
        Guardata = 0
        AuditaNet = 1
        ValidaNet = 2
        Facturak = 3
    End Enum

    ''' <summary>
    ''' Shared field, so the instance ErrorMessage property reads and writes one value for all
    ''' instances.
    ''' </summary>
    Public Shared m_ErrorMessage As String


    Public Property ErrorMessage As String
        Get
            Return CLS_Invoices.m_ErrorMessage
        End Get
        Set(value As String)
            CLS_Invoices.m_ErrorMessage = value
        End Set
    End Property
    ''' <summary>
    ''' Returns True when a saved user layout was applied. Otherwise it saves the grid's current
    ''' layout as the "v1" baseline and returns False. On an exception it shows a message box and
    ''' returns the default False.
    ''' </summary>
    Public Function RestoreDevexpressLayout(ParentForm As Form, gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
        Try
            ' Resets the global directories on every call. TempDirectory already ends in "\" and
            ' the format adds another, so a form named FrmMain gives "<current
            ' dir>\eFactTMP\\vfrmmain.xml".
            MOD_General.gSystemConfig.ApplicationDirectory = String.Format("{0}\", System.Environment.CurrentDirectory)
            MOD_General.gSystemConfig.TempDirectory = MOD_General.gSystemConfig.ApplicationDirectory & "eFactTMP\"

            Dim LayoutFile = String.Format("{0}\v{1}.xml", MOD_General.gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            If System.IO.File.Exists(LayoutFile) Then
                gv.RestoreLayoutFromXml(LayoutFile)
                Return True
            Else
                'Save layout
                System.IO.Directory.CreateDirectory(MOD_General.gSystemConfig.TempDirectory)
                ' The "v1" prefix keeps the baseline apart from the user file.
                ' ClearDevexpressLayout restores from this name.
                LayoutFile = String.Format("{0}\v1{1}.xml", MOD_General.gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
                gv.SaveLayoutToXml(LayoutFile)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("RestoreDevexpressLayout" & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Always overwrites the user layout file and creates the folder first if needed. Returns True
    ''' on success and False after showing an error.
    ''' </summary>
    Public Function SaveDevexpressLayout(ParentForm As Form, gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
        Try
            MOD_General.gSystemConfig.ApplicationDirectory = String.Format("{0}\", System.Environment.CurrentDirectory)
            MOD_General.gSystemConfig.TempDirectory = MOD_General.gSystemConfig.ApplicationDirectory & "eFactTMP\"

            If Not System.IO.Directory.Exists(MOD_General.gSystemConfig.TempDirectory) Then
                System.IO.Directory.CreateDirectory(MOD_General.gSystemConfig.TempDirectory)
            End If

            Dim LayoutFile = String.Format("{0}\v{1}.xml", MOD_General.gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            gv.SaveLayoutToXml(LayoutFile)

            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("SaveDevexpressLayout: {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Does not set TempDirectory itself, so it depends on Restore or Save having run earlier in
    ''' the session. Returns False when there is no user layout to clear.
    ''' </summary>
    Public Function ClearDevexpressLayout(ParentForm As Form, gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
        Try
            Dim LayoutFile = String.Format("{0}\v{1}.xml", MOD_General.gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
            If System.IO.File.Exists(LayoutFile) Then
                System.IO.File.Delete(LayoutFile)

                LayoutFile = String.Format("{0}\v1{1}.xml", MOD_General.gSystemConfig.TempDirectory, ParentForm.Name.ToLower)
                ' Reapplies the baseline saved by RestoreDevexpressLayout, which is the grid's
                ' layout before any user file existed.
                gv.RestoreLayoutFromXml(LayoutFile)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("RestoreDevexpressLayout" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when a project with a positive Id is found. A ProjectId of 0 or less, a
    ''' missing project or any exception gives the default False, and the exception is swallowed.
    ''' </summary>
    Public Function ChangeConfig99Connection(ProjectId As Integer) As Boolean
        Try
            If ProjectId > 0 Then
                Dim CHK_NET_Serv As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                CHK_NET_Serv.LicenseServiceActive()
                ' Looks up the project locally first and asks the license service only when that
                ' lookup returns Nothing.
                Dim Proyecto = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectFromSys(ProjectId)
                If Proyecto Is Nothing Then Proyecto = CHK_NET_Serv.GetProject(ProjectId)
                Dim serial As String = String.Empty
                If Proyecto IsNot Nothing AndAlso Proyecto.Id > 0 Then
                    With New LORVAVEX.EVRERA.GLOBAL.CONFIG
                        .ProjectName = Proyecto.ConfigurationName
                        .LicenseSerial = Proyecto.LicenseSerial
                        .LicenseObjectId = Proyecto.LicenseObjectId
                        .ProjectCode = Proyecto.Id
                        ' Builds three SQL Server connection strings from the project's server,
                        ' user, password and database fields.
                        .SystemConnectionString = EVRERA.DataAccess.SqlHelper.BuildSQLConnectionString(Proyecto.EbookServer,
                                                                                                        Proyecto.EbookUser,
                                                                                                        Proyecto.EbookPassword,
                                                                                                        Proyecto.EbookDatabase)

                        .EstuderConnectionString = EVRERA.DataAccess.SqlHelper.BuildSQLConnectionString(Proyecto.EstuderServer,
                                                                                                        Proyecto.EstuderUser,
                                                                                                        Proyecto.EstuderPassword,
                                                                                                        Proyecto.EstuderDatabase)

                        .PassConnectionString = EVRERA.DataAccess.SqlHelper.BuildSQLConnectionString(Proyecto.PasswordServer,
                                                                                                       Proyecto.PasswordUser,
                                                                                                       Proyecto.PasswordPassword,
                                                                                                       Proyecto.PasswordDatabase)
                        ' The CONN_STRING_* fields are copies of the three strings above. Note the
                        ' pairing: the system string takes the Estuder value and the book string
                        ' takes the eBook value.
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString

                    End With
                    Return True
                End If
            End If
        Catch ex As Exception

        End Try

    End Function

End Class
End Namespace
