Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer.Dto

Namespace BusinessLayer.SendToGuardata
    ''' <summary>
    ''' Envia los recibos seleccionados al proyecto de Guardata de la configuracion general
    ''' </summary>
    Public Class CLS_SendRecibos2GuardataBAL

        ''' <summary>
        ''' Recibe el callback de EVRERA o el de PROCNASA (derivado)
        ''' </summary>
        Public Property CallBack As CLS_BackgroundCallBack

        ''' <summary>
        ''' Escribe el XML timbrado de cada recibo en la carpeta temporal (Temp\{UUID}.xml) y lo
        ''' importa en el proyecto de Guardata, que se obtiene del servicio de licencias
        ''' </summary>
        Public Sub SendRecibos2Guardata(ByVal Recibos As List(Of CLS_RecibosSelectDtoInfo))
            ' Created outside the Try so the Finally can always delete its temp folder.
            Dim Import2GuardataBAL As New CLS_Import2GuardataBAL
            Try
                CallBack.RaiseGralCallBack("MESSAGE", "Guardata", "Obteniendo el proyecto de guardata...")
                Dim GeneralConfigInfo As CLS_GeneralConfigInfo = New CLS_GeneralConfigBAL().GetGeneralConfig()
                Dim LicenseServiceProxy As New CLS_LicenseServiceProxy
                LicenseServiceProxy.LicenseServiceActive()
                ' The license service is queried only when the configuration exists and has a
                ' positive project id. Otherwise Project is Nothing and the check below stops the
                ' send.
                Dim Project = If(GeneralConfigInfo Is Nothing OrElse GeneralConfigInfo.IdGuardataProject <= 0, Nothing, LicenseServiceProxy.GetProject(GeneralConfigInfo.IdGuardataProject))
                ' Returning here still runs the Finally, and no TOTALRECIBOS is raised.
                If Project Is Nothing OrElse Project.Id <= 0 Then
                    CallBack.RaiseGralCallBack("FIND", MssgDet:="No encontré la configuracion del proyecto de guardata.")
                    Return
                End If
                ' Built once from the project's eBook server credentials and shared by every
                ' import in the loop.
                Dim ConnectionString As String = SqlHelper.BuildSQLConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
                CallBack.RaiseGralCallBack("TOTALRECIBOS", IntValue:=Recibos.Count)
                For i As Integer = 0 To Recibos.Count - 1
                    CallBack.RaiseGralCallBack("PROCESS", MssgDet:=$"Enviando recibo {i + 1} de {Recibos.Count}: {Recibos(i).UUID}", IntValue:=i + 1)
                    Dim BookName As String = Import2GuardataBAL.GetBookNameFromeFact_Cfds(Recibos(i).ComprobanteBookId)
                    ' The temp file is named after the same UUID that StartImportation receives
                    ' below.
                    Import2GuardataBAL.CreateXMLFile($"{Recibos(i).UUID}.xml", Import2GuardataBAL.GetFieldXML(Recibos(i).ComprobanteBookId, Recibos(i).ComprobanteId, BookName))
                    Dim Interface2GuardataCore As New CLS_IoXMLBAL.CLS_Interface2GuardataCore
                    ' A failure on any receipt stops the loop. Receipts already imported stay
                    ' imported, and ERROR reports the exception.
                    Interface2GuardataCore.StartImportation(Recibos(i).UUID, ConnectionString, "Clientes")
                Next
                ' FIND is used both for the not-found message and for success; only MssgDet tells
                ' them apart.
                CallBack.RaiseGralCallBack("FIND", MssgDet:=$"{Recibos.Count} recibos enviados correctamente.")
            Catch ex As Exception
                CallBack.RaiseGralCallBack("ERROR", MssgError:=$"SendRecibos2Guardata: {ex.Message}")
            Finally
                ' Runs after success, the not-found return and errors alike, so the temp XML files
                ' do not outlive the call.
                Import2GuardataBAL.DeleteTempFolder()
            End Try
        End Sub

    End Class
End Namespace
