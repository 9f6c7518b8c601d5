Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports System.IO

Namespace BusinessLayer
    ''' <summary>
    ''' Reglas de negocio de los comprobantes de los recibos: cancelados, conceptos SAT,
    ''' exportacion por lotes y recarga del XML
    ''' </summary>
    Public Class CLS_ComprobanteRecibo_BAL

        ''' <summary>
        ''' Built once in the constructor and reused by every method of the instance, for the
        ''' queries and updates on erecibos.
        ''' </summary>
        Private m_ComprobanteReciboDAL As DataLayer.CLS_ComprobanteReciboDAL
        ''' <summary>
        ''' Reads a receipt's stamped XML and its book name; ReloadedDataXML, ExportRecibosLotes and
        ''' CLS_SendRecibos2GuardataBAL make the same two calls in the same order.
        ''' </summary>
        Private m_Import2GuardataBAL As CLS_Import2GuardataBAL

        ''' <summary>
        ''' Recibe el callback de EVRERA o el de PROCNASA (derivado)
        ''' </summary>
        Public Property CallBack As CLS_BackgroundCallBack

        Public Sub New()
            m_ComprobanteReciboDAL = New DataLayer.CLS_ComprobanteReciboDAL
            m_Import2GuardataBAL = New CLS_Import2GuardataBAL
        End Sub

        Public Function GetComprobantesCancelados() As DataTable
            Return m_ComprobanteReciboDAL.GetComprobantesCancelados()
        End Function

        ''' <summary>
        ''' Envia en LOADDATA los importes de los conceptos SAT del año; BoolValue dice la forma
        ''' (True por empleado y mes, False por concepto con una columna por mes)
        ''' </summary>
        Public Sub GetConsultas(ByVal Anio As Integer, ByVal PorEmpleado As Boolean)
            Try
                CallBack.RaiseGralCallBack("INIT", "Procesando", "Consultando conceptos...")
                ' The same flag picks the query shape in the DAL and goes out as BoolValue, so the
                ' listener can tell the per-employee-and-month table from the one-column-per-month
                ' table.
                CallBack.RaiseGralCallBack("LOADDATA", Obj:=m_ComprobanteReciboDAL.GetConsultas(Anio, PorEmpleado), BoolValue:=PorEmpleado)
                CallBack.RaiseGralCallBack("FINISHED")
            Catch ex As Exception
                CallBack.RaiseGralCallBack("ERROR", MssgError:=$"GetConsultas: {ex.Message}")
            End Try
        End Sub

        Public Function GetAnios() As DataTable
            Return m_ComprobanteReciboDAL.GetAnios()
        End Function

        ''' <summary>
        ''' Empleados con recibos timbrados en el año y los meses dados ("1,3")
        ''' </summary>
        Public Function GetNumTrabajador(ByVal Anio As String, ByVal Meses As String) As DataTable
            ' Months "1,3" become [1, 3]. The empty worker list drops the NumEmpleado filter, and
            ' selecting only NumEmpleado with distinct gives one row per employee. An Anio or
            ' month that is not numeric makes CInt throw to the caller, because this method has no
            ' Try.
            Return m_ComprobanteReciboDAL.GetRecibos(CInt(Anio), ToList(Meses).Select(Function(Mes) CInt(Mes)).ToList(), New List(Of String), "NumEmpleado")
        End Function

        ''' <summary>
        ''' Escribe en Ruta el PDF de cada recibo del año, de los meses y empleados dados (todos los
        ''' empleados si no se da ninguno)
        ''' </summary>
        Public Sub GetRecibosLotes(ByVal CallBack As CLS_BackgroundCallBack, ByVal Ruta As String, ByVal Anio As String, ByVal Meses As String, ByVal Trabajadores As String)
            ' Passes on the CallBack parameter, which hides the CallBack property, so progress
            ' goes to the caller's callback and not to the one set on the instance.
            ExportRecibosLotes(CallBack, Ruta, Anio, Meses, Trabajadores, "pdf")
        End Sub

        ''' <summary>
        ''' Escribe en Ruta el XML timbrado de cada recibo del año, de los meses y empleados dados
        ''' (todos los empleados si no se da ninguno)
        ''' </summary>
        Public Sub GetRecibosLotesXML(ByVal CallBack As CLS_BackgroundCallBack, ByVal Ruta As String, ByVal Anio As String, ByVal Meses As String, ByVal Trabajadores As String)
            ExportRecibosLotes(CallBack, Ruta, Anio, Meses, Trabajadores, "xml")
        End Sub

        ''' <summary>
        ''' Escribe en Ruta el PDF de cada recibo (ComprobanteId, ComprobanteBookId)
        ''' </summary>
        Public Sub PrepareReciboForExport(ByVal Recibos As DataTable, ByVal Ruta As String)
            Try
                ' An empty table raises only FIND, so the listener gets neither TOTALRECIBOS nor
                ' FIN.
                If Recibos.Rows.Count = 0 Then
                    CallBack.RaiseGralCallBack("FIND", MssgDet:="No se encontraron recibos para exportar.")
                    Return
                End If
                ' The total is sent before any PROCESS event, and PROCESS counts from 1, so the
                ' last event carries IntValue equal to this total.
                CallBack.RaiseGralCallBack("TOTALRECIBOS", IntValue:=Recibos.Rows.Count)
                For i As Integer = 0 To Recibos.Rows.Count - 1
                    CallBack.RaiseGralCallBack("PROCESS", MssgDet:=$"Exportando recibo {i + 1} de {Recibos.Rows.Count}", IntValue:=i + 1)
                    ' No file name is given, so ExportPDF names the file
                    ' EmisorRFC_Serie_Folio.pdf.
                    ExportPDF(CInt(Recibos.Rows(i)("ComprobanteId")), CInt(Recibos.Rows(i)("ComprobanteBookId")), Ruta, Nothing)
                Next
                ' FIN carries the destination folder in MssgDet. If any receipt fails, the loop
                ' stops at that receipt and only ERROR is raised.
                CallBack.RaiseGralCallBack("FIN", MssgDet:=Ruta)
            Catch ex As Exception
                CallBack.RaiseGralCallBack("ERROR", MssgError:=$"PrepareReciboForExport: {ex.Message}")
            End Try
        End Sub

        ''' <summary>
        ''' Vuelve a leer el XML timbrado de cada recibo (ComprobanteId, ComprobanteBookId, UUID) y
        ''' actualiza con el su UUID, serie y folio y total
        ''' </summary>
        Public Sub ReloadedDataXML(ByVal Recibos As DataTable)
            Try
                For i As Integer = 0 To Recibos.Rows.Count - 1
                    ' Both ids are converted implicitly from the row's Object values.
                    Dim ComprobanteId As Integer = Recibos.Rows(i)("ComprobanteId")
                    Dim ComprobanteBookId As Integer = Recibos.Rows(i)("ComprobanteBookId")
                    CallBack.RaiseGralCallBack("PROCESSXML", MssgDet:=$"Recargando {i + 1} de {Recibos.Rows.Count}: {Recibos.Rows(i)("UUID")}")
                    Dim XmlRecibo As New XmlDocument
                    ' If no CFDXML is found, GetFieldXML returns Nothing, LoadXml throws, and the
                    ' catch ends the whole batch with ERROR.
                    XmlRecibo.LoadXml(m_Import2GuardataBAL.GetFieldXML(ComprobanteBookId, ComprobanteId, m_Import2GuardataBAL.GetBookNameFromeFact_Cfds(ComprobanteBookId)))
                    Dim Comprobante As XmlElement = XmlRecibo.DocumentElement
                    ' The stamp is looked up by its SAT namespace anywhere in the document. If
                    ' there is none, the UUID already in the row is kept.
                    Dim Timbre As XmlElement = XmlRecibo.GetElementsByTagName("TimbreFiscalDigital", "http://www.sat.gob.mx/TimbreFiscalDigital").Cast(Of XmlElement).FirstOrDefault()
                    ' GetAttribute returns "" for a missing attribute, so Serie "A" and Folio
                    ' "120" give "A120", and a missing Serie gives just "120". Total is parsed
                    ' with the invariant culture, so "1234.50" is 1234.50. A missing Total makes
                    ' Parse throw.
                    m_ComprobanteReciboDAL.UpdateRecibo(ComprobanteId, ComprobanteBookId, If(Timbre Is Nothing, Recibos.Rows(i)("UUID").ToString(), Timbre.GetAttribute("UUID")),
                                                        Comprobante.GetAttribute("Serie") & Comprobante.GetAttribute("Folio"), Decimal.Parse(Comprobante.GetAttribute("Total"), Globalization.CultureInfo.InvariantCulture))
                Next
                ' FINXML is raised only when every row was reloaded.
                CallBack.RaiseGralCallBack("FINXML")
            Catch ex As Exception
                CallBack.RaiseGralCallBack("ERROR", MssgError:=$"ReloadedDataXML: {ex.Message}")
            End Try
        End Sub

        Private Sub ExportRecibosLotes(ByVal CallBack As CLS_BackgroundCallBack, ByVal Ruta As String, ByVal Anio As String, ByVal Meses As String, ByVal Trabajadores As String, ByVal Extension As String)
            Try
                CallBack.RaiseGralCallBack("INIT")
                ' The distinct selection gives one row per receipt, and "order by 1" sorts by
                ' NumEmpleado. An empty Trabajadores string leaves out the employee filter, so
                ' every employee is exported.
                Dim Recibos As DataTable = m_ComprobanteReciboDAL.GetRecibos(CInt(Anio), ToList(Meses).Select(Function(Mes) CInt(Mes)).ToList(), ToList(Trabajadores),
                                                                            "NumEmpleado, FechaPago, Series_Folios, ComprobanteId, ComprobanteBookId")
                For i As Integer = 0 To Recibos.Rows.Count - 1
                    Dim Recibo As DataRow = Recibos.Rows(i)
                    CallBack.RaiseGralCallBack("MESSAGE", "Exportando", $"Recibo {i + 1} de {Recibos.Rows.Count}, NumEmpleado: {Recibo("NumEmpleado")}")
                    ' Employee 15 with Series_Folios "A120" gives "15_<FechaPago as
                    ' yyyyMMdd>_A120". The extension is added below.
                    Dim FileName As String = String.Format("{0}_{1:yyyyMMdd}_{2}", Recibo("NumEmpleado"), Recibo("FechaPago"), Recibo("Series_Folios"))
                    If Extension = "pdf" Then
                        ExportPDF(CInt(Recibo("ComprobanteId")), CInt(Recibo("ComprobanteBookId")), Ruta, FileName)
                    Else
                        ' The stamped XML text is written unchanged under the same base name as
                        ' the PDF would get.
                        File.WriteAllText(Path.Combine(Ruta, FileName & ".xml"), m_Import2GuardataBAL.GetFieldXML(CInt(Recibo("ComprobanteBookId")), CInt(Recibo("ComprobanteId")), m_Import2GuardataBAL.GetBookNameFromeFact_Cfds(CInt(Recibo("ComprobanteBookId")))))
                    End If
                Next
                ' MssgDet lists each exported employee once, e.g. "15,22". The rows are already
                ' ordered by employee.
                CallBack.RaiseGralCallBack("FINISHED", MssgDet:=String.Join(",", Recibos.Rows.Cast(Of DataRow).Select(Function(Row) Row("NumEmpleado").ToString()).Distinct()))
            Catch ex As Exception
                ' The prefix is GetRecibosLotes for both PDF and XML exports.
                CallBack.RaiseGralCallBack("ERROR", MssgError:=$"GetRecibosLotes: {ex.Message}")
            End Try
        End Sub

        ''' <summary>
        ''' Exporta a PDF el reporte ReciboNomina del comprobante, con su codigo QR, como
        ''' Ruta\FileName.pdf (sin FileName: EmisorRFC_Serie_Folio.pdf)
        ''' </summary>
        Private Sub ExportPDF(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal Ruta As String, ByVal FileName As String)
            Dim ReportBAL As New CLS_ReportBAL
            ' The report must be registered as "ReciboNomina", or every export fails here.
            Dim ReportInfo As CLS_ReportInfo = ReportBAL.GetReport("ReciboNomina")
            If ReportInfo Is Nothing Then
                Throw New Exception("No se ha encontrado el reporte.")
            End If
            Dim ComprobanteInfo As New CLS_ComprobanteInfo With {.Id = ComprobanteId, .ComprobanteBookId = ComprobanteBookId}
            ' Loads the full comprobante, whose EmisorRFC, FolioSeries and FolioNumber name the
            ' default file and which the QR code is built from.
            ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(ComprobanteInfo)
            Dim Parameters As New Hashtable From {{"@ComprobanteId", ComprobanteId.ToString}, {"@ComprobanteBookId", ComprobanteBookId}, {"@Direction", 0}}
            ' The RPT subfolder is created before GetRPTFilePath, which receives the eFactTMP
            ' folder under the current directory.
            Directory.CreateDirectory(Path.Combine(Environment.CurrentDirectory, "eFactTMP", "RPT"))
            Dim ReportPath As String = ReportBAL.GetRPTFilePath(String.Format("{0}\eFactTMP\", Environment.CurrentDirectory), ReportInfo.Id)
            Dim QRCodeBAL As New CLS_QRCodeBAL With {.ConnectionString = CONFIG.SystemConnectionString}
            ' The QR code is inserted before the report loads and is deleted only after the
            ' export.
            QRCodeBAL.BuildAndInsertQRCode(ComprobanteInfo)
            Dim Report As ReportDocument = CLS_Report.LoadRPT(ReportPath, Parameters, CONFIG.SystemConnectionString)
            Report.ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
            Report.ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
            Report.ExportOptions.DestinationOptions = New DiskFileDestinationOptions With {
                .DiskFileName = Path.Combine(Ruta, If(FileName, String.Format("{0}_{1}_{2}", ComprobanteInfo.EmisorRFC, ComprobanteInfo.FolioSeries, ComprobanteInfo.FolioNumber)) & ".pdf")}
            Report.Export()
            Report.Close()
            Report.Dispose()
            QRCodeBAL.DeleteQRCode(ComprobanteInfo)
        End Sub

        Private Shared Function ToList(ByVal Csv As String) As List(Of String)
            ' Nothing gives an empty list. "1,,3" gives ["1", "3"]. " 1 , 3" is trimmed to ["1",
            ' "3"], but a blank-only entry such as " " stays as "".
            Return If(Csv, "").Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(Value) Value.Trim()).ToList()
        End Function

    End Class
End Namespace
