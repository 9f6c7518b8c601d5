Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace BusinessLayer
    ''' <summary>
    ''' Registra los reportes basicos del modulo
    ''' </summary>
    Public Class CLS_BasicReciboNetReportsBAL

        ''' <summary>
        ''' Registra o actualiza el reporte de Crystal ReciboNomina (eFactNomina_CFDI_V1_2) que
        ''' imprimen las pantallas de recibos, con sus parametros @ComprobanteId (ids separados por
        ''' coma), @ComprobanteBookId y @Direction
        ''' </summary>
        Public Sub CreateReports()
            Try
                Dim ReportBAL As New CLS_ReportBAL
                Dim ReportInfo As CLS_ReportInfo = ReportBAL.GetReport("ReciboNomina")
                If ReportInfo Is Nothing Then
                    ReportInfo = New CLS_ReportInfo
                End If
                ReportInfo.Name = "ReciboNomina"
                ReportInfo.Description = "Recibo de nomina"
                ReportInfo.ReportType = CLS_ReportInfo.eReportType.Rpt
                ReportInfo.ReportFile = Text.Encoding.UTF8.GetBytes(New eFactNomina_CFDI_V1_2().ResourceName)

                Dim Filters As New List(Of CLS_ReportQuestionInfo)
                For Each FilterName As String In {"@ComprobanteId", "@ComprobanteBookId", "@Direction"}
                    Filters.Add(New CLS_ReportQuestionInfo With {.FilterName = FilterName, .FilterPrompt = FilterName.Substring(1), .FieldType = "TEXTO",
                                                                 .CompareOperator = "=", .DefaultValue = "", .Obligatorio = True})
                Next
                If ReportInfo.ActualizarPorChk Then
                    ReportBAL.Save(ReportInfo, Filters)
                End If
            Catch ex As Exception
                Throw New Exception($"CreateReports:{ex.Message}")
            End Try
        End Sub

    End Class
End Namespace
