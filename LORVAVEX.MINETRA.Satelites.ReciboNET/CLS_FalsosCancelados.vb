' Compares each CFDI's cancellation status in the local comprobante tables with the status the SAT
' service reports, and records every disagreement in a FalsosCancelados table that a SQL report
' reads. RunProcess drives the work. It creates the table and loads the configured years,
' registers the report, and validates the year and month. It then asks for confirmation, runs
' VerifyAll, VerifyByYear or VerifyByMonth, and finally performs the report. VerifyAll and
' VerifyByYear both end in VerifyByMonth, which fetches rows into dtComprobantes, looks up each
' CFDI in its dbENC table, queries the SAT and upserts the result by UUID. The fields splash,
' counter and totalComprobantes hold progress state shared across these calls, and processAllCfdis
' chooses which source list is read.
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.Text
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.eBook
Imports DevExpress.XtraSplashScreen
Public Class CLS_FalsosCancelados
    ''' <summary>
    ''' Created only in New. RunProcess, CheckFieldsAllYears and FinishSplash each dispose it when
    ''' they finish.
    ''' </summary>
    Private splash As SplashScreenManager
    ''' <summary>
    ''' False reads the list of CFDIs cancelled in the system, with columns CVE_BLOQ and NUM_DOC.
    ''' True reads the receipts generated for a month and year, with columns ComprobanteBookId and
    ''' ComprobanteId, and makes RunProcess with year and month 0 walk every configured year.
    ''' </summary>
    Public processAllCfdis As Boolean = False
    Private dtComprobantes As DataTable
    Private discremanciaSistema As ArrayList
    ''' <summary>
    ''' Configured years above 2017, in ascending order, filled by CreateTableIfNoTExist and
    ''' CheckFieldsAllYears. RunProcess treats the last entry as the upper bound.
    ''' </summary>
    Private yearsConfigured As ArrayList
    ''' <summary>
    ''' Id of the FalsosCanceladosCfdis report, set by GetOrCreateReport and passed to
    ''' CLS_Report.PerformReport when a run completes.
    ''' </summary>
    Private reportId As Integer
    ''' <summary>
    ''' Denominator of the progress percentage. GetComprobantesPorMes resets it to the row count of
    ''' each fetched table, which replaces any total set earlier by RunProcess, VerifyByYear or
    ''' VerifyAll.
    ''' </summary>
    Private totalComprobantes As Integer
    ''' <summary>
    ''' Rows processed so far in the current table, reset together with totalComprobantes.
    ''' </summary>
    Private counter As Integer = 0
    Sub New()
        splash = New SplashScreenManager(Nothing, GetType(LORVAVEX.MINETRA.WinForms.WaitForm1), False, False)
    End Sub

    ''' <summary>
    ''' Order matters here: CreateTableIfNoTExist fills yearsConfigured, which the year checks below
    ''' read, and GetOrCreateReport sets reportId before any work starts. Month 0 means a whole
    ''' year, and year 0 with month 0 means everything.
    ''' </summary>
    Public Sub RunProcess(year As Integer, month As Integer)
        Try
            CreateTableIfNoTExist()
            GetOrCreateReport()
            If month < 0 OrElse month > 12 Then
                MessageBox.Show("Mes incorrecto", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            If yearsConfigured.Count = 0 Then
                MessageBox.Show("No existen books de comprobantes de años mayores a 2017", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' Year 0 passes this check; any other year must lie between 2018 and the last
            ' configured year. Example: with configured years 2018 to 2021, year 2022 is rejected
            ' and the message says the year must be below 2022.
            If (year <> 0 AndAlso year < 2018) OrElse year > CInt(yearsConfigured(yearsConfigured.Count - 1)) Then
                MessageBox.Show(String.Format("El año debe ser mayor a 2017 y menor a {0}", (CInt(yearsConfigured(yearsConfigured.Count - 1)) + 1)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' With processAllCfdis False the cancelled-list source ignores year and month, so
            ' VerifyByMonth(0, 0) checks the whole list and stores Anio and Mes as 0.
            If year = 0 AndAlso month = 0 Then
                If MessageBox.Show(String.Format("Se procesara todos los comprobantes {0}. ¿Confirma que desea ejecutar el proceso?", If(processAllCfdis, "Vigentes", "Cancelados")), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    If processAllCfdis Then
                        VerifyAll()
                    Else
                        VerifyByMonth(year, month)
                    End If
                    ' Closes the wait form before the modal completion message appears.
                    FinishSplash()
                    MessageBox.Show("Termino proceso correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Return
                End If
            ElseIf month > 0 Then
                If MessageBox.Show(String.Format("Se procesara todos los comprobantes del Mes: {0} del Año: {1}. ¿Confirma que desea ejecutar el proceso?", month, year), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    VerifyByMonth(year, month)
                    FinishSplash()
                    MessageBox.Show(String.Format("Termino proceso de Mes: {0} de Año: {1} correctamente", month, year), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Return
                End If
            Else
                If MessageBox.Show(String.Format("Se procesara todos los comprobantes del año {0}. ¿Confirma que desea ejecutar el proceso?", year), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' Pre-computes the year total; VerifyByYear recomputes it only when it is not
                    ' positive.
                    totalComprobantes = GetNumCfdis(year)
                    VerifyByYear(year)
                    FinishSplash()
                    MessageBox.Show(String.Format("Termino proceso de Año: {0} correctamente", year), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Return
                End If
            End If
            ' Reached only when a confirmed run finishes without error. Declined confirmations
            ' return before this point and exceptions skip it.
            Dim reportBl As New CLS_Report()
            reportBl.PerformReport(reportId, New ArrayList(), 0)
        Catch ex As Exception
            If splash.IsSplashFormVisible Then
                splash.CloseWaitForm()
            End If
            splash.Dispose()
            MessageBox.Show(String.Format("RunProcess: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If splash.IsSplashFormVisible Then
                splash.CloseWaitForm()
            End If
            splash.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Shows 100%, then closes and disposes the wait form, so it belongs only at the end of a run.
    ''' </summary>
    Private Sub FinishSplash()
        splash.SetWaitFormDescription("Progreso: 100%")
        If splash.IsSplashFormVisible Then
            splash.CloseWaitForm()
        End If
        splash.Dispose()
    End Sub
    ''' <summary>
    ''' The IF NOT EXISTS check against sysobjects with xtype U makes the DDL run once, so repeated
    ''' runs keep earlier rows. Column order matters because VerifyByMonth inserts positionally into
    ''' every column after the identity id.
    ''' </summary>
    Private Sub CreateTableIfNoTExist()
        Try
            Dim str As New StringBuilder
            str.AppendLine("If Not exists(select * from sysobjects where name='FalsosCancelados' and xtype='U')")
            str.AppendLine("begin")
            str.AppendLine("    create table FalsosCancelados (")
            str.AppendLine("    id int IDENTITY(1,1),")
            str.AppendLine("    Anio nvarchar(64) Not null,")
            str.AppendLine("    Mes nvarchar(64) Not null,")
            str.AppendLine("    Procesado bit Not null,")
            str.AppendLine("    ReceptorRFC nvarchar(100) null,")
            str.AppendLine("    ReceptorRazonSocial nvarchar(500) null,")
            str.AppendLine("    FolioSeries nvarchar(100) not null,")
            str.AppendLine("    FolioNumbers nvarchar(100) not null,")
            str.AppendLine("    UUID nvarchar(100) not null,")
            str.AppendLine("    EstatusSistema nvarchar(100) not null,")
            str.AppendLine("    EstatusSAT nvarchar(100) not null,")
            str.AppendLine("    Mensaje nvarchar(500) not null")
            str.AppendLine("    )")
            str.AppendLine("END")
            ' Loaded here so that RunProcess has the years before it validates its arguments.
            yearsConfigured = GetYearsConfigured()
            SqlHelper.ExecuteNonQuery(str.ToString, CONFIG.SystemConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("CreateTableIfNoTExist: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Reuses the stored report when one with this name and a positive Id exists, and otherwise
    ''' starts a new one. In both cases it then overwrites the name, description, type and SQL.
    ''' </summary>
    Public Sub GetOrCreateReport()
        Try
            Dim reportBl As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL()
            Dim reportName As String = "FalsosCanceladosCfdis"
            Dim oReportInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo = reportBl.GetReport(reportName)
            If oReportInfo Is Nothing OrElse oReportInfo.Id <= 0 Then
                oReportInfo = New CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
            End If
            oReportInfo.Name = reportName
            oReportInfo.Description = "Reporte que muestra los comprobantes que en el sistema estan cancelados y el SAT los tiene vigente."
            oReportInfo.ReportType = CoreFoundation.eBook.EntityObjects.CLS_ReportInfo.eReportType.Sql
            oReportInfo.SQLStatement = "SELECT * FROM FalsosCancelados"
            ' Saves only when ActualizarPorChk is set. Otherwise reportId comes from an existing
            ' Id, and a new unsaved report leaves reportId unchanged.
            If oReportInfo.ActualizarPorChk Then
                reportId = reportBl.Save(oReportInfo, Nothing)
            End If
            If oReportInfo.Id > 0 Then
                reportId = oReportInfo.Id
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetOrCreateReport: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Fills dtComprobantes and restarts the progress counters for it. An empty or Nothing result
    ''' leaves totalComprobantes at 0, and the row check in VerifyByMonth then does no work.
    ''' </summary>
    Public Sub GetComprobantesPorMes(year As Integer, month As Integer)
        Try
            splash.SetWaitFormDescription("Obteniendo comprobantes")
            If Not processAllCfdis Then
                Dim comprobantesBal As New Satelites.ReciboNETCore.BusinessLayer.CLS_ComprobanteRecibo_BAL()
                ' Takes no year or month, so every call returns the same list.
                dtComprobantes = comprobantesBal.GetComprobantesCancelados()
            Else
                Dim comprobantesBal As New Satelites.ReciboNETCore.BusinessLayer.CLS_ReciboBAL()
                dtComprobantes = comprobantesBal.GetRecibosGenerated(month, year)
            End If
            counter = 0
            totalComprobantes = 0
            If dtComprobantes IsNot Nothing AndAlso dtComprobantes.Rows.Count > 0 Then
                totalComprobantes = dtComprobantes.Rows.Count
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetComprobantesPorMes: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Parses the stored CFDI XML only to read the total. It then asks
    ''' CLS_ComprobanteBAL.GetCfdiStatus for the status, passing the emisor RFC, receptor RFC, total
    ''' and UUID from the row.
    ''' </summary>
    Private Function ValidateEstatusOnSAT(m_ComprobanteInfo As DataRow) As Facturak.EntityObjects.CLS_CfdiStatusInfo
        Dim oCfdiStatusInfo As Facturak.EntityObjects.CLS_CfdiStatusInfo = Nothing
        Try
            Dim cfdiXml As String = CType(m_ComprobanteInfo("CFDXML"), String)
            Dim xmlDoc As New System.Xml.XmlDocument()
            Dim XmlDs As New DataSet
            xmlDoc.LoadXml(cfdiXml)
            Dim nodeReader As New System.Xml.XmlNodeReader(xmlDoc)
            XmlDs.ReadXml(nodeReader)
            ' Reads the total column from the first row of the first table that DataSet infers
            ' from the XML. A missing table or column throws, and the rethrow below aborts the
            ' whole run.
            Dim totalComprobante As Decimal = CDec(XmlDs.Tables(0).Rows(0).Item("total").ToString)
            Dim m_EmisorRFC As String = CType(m_ComprobanteInfo("EmisorRFC"), String)
            Dim m_ReceptorRFC As String = CType(m_ComprobanteInfo("ReceptorRFC"), String)
            Dim m_Uuid As String = CType(m_ComprobanteInfo("UUID"), String)
            oCfdiStatusInfo = CLS_ComprobanteBAL.GetCfdiStatus(m_EmisorRFC, m_ReceptorRFC, CDbl(totalComprobante), m_Uuid)
        Catch ex As Exception
            Throw New Exception(String.Format("ValidateEstatusOnSAT: {0}", ex.Message))
        End Try
        Return oCfdiStatusInfo
    End Function
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a SQL string literal; for example A'B
    ''' becomes A''B. Nothing is returned unchanged, and String.Format renders it as an empty
    ''' string.
    ''' </summary>
    Private Function EscapeSqlText(value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' For each fetched row, loads the full comprobante from its book table, asks the SAT for its
    ''' status and records any mismatch. Rows without a positive book id or without a matching
    ''' record are skipped but still counted for progress.
    ''' </summary>
    Public Sub VerifyByMonth(year As Integer, month As Integer)
        discremanciaSistema = New ArrayList
        Try
            If Not splash.IsSplashFormVisible Then
                splash.ShowWaitForm()
            End If
            If processAllCfdis Then
                splash.SetWaitFormCaption(String.Format("Mes: {0} de Año: {1}", month, year))
            Else
                splash.SetWaitFormCaption("Validando cancelaciones")
            End If
            GetComprobantesPorMes(year, month)
            If dtComprobantes IsNot Nothing AndAlso dtComprobantes.Rows.Count > 0 Then
                For index As Integer = 0 To dtComprobantes.Rows.Count - 1
                    counter += 1
                    ' The column names depend on the source list, chosen by processAllCfdis
                    ' exactly as in GetComprobantesPorMes.
                    Dim bookId As String = CType(dtComprobantes.Rows(index).Item(If(processAllCfdis, "ComprobanteBookId", "CVE_BLOQ")), String)
                    Dim ComprobanteId As String = CType(dtComprobantes.Rows(index).Item(If(processAllCfdis, "ComprobanteId", "NUM_DOC")), String)
                    Dim dtComprobante As DataTable = Nothing
                    If ComprobanteId IsNot Nothing AndAlso CDbl(bookId) > 0 Then
                        ' The book id selects the table; for example, bookId 7 gives dbENC7. The
                        ' extra num_doc > 0 condition excludes non-positive document numbers.
                        dtComprobante = SqlHelper.ExecuteDatatable(String.Format("select * from dbENC{0} where {1} = {2} and {1} > 0", bookId, "num_doc", ComprobanteId), CONFIG.SystemConnectionString, 90)
                    End If
                    If dtComprobante IsNot Nothing AndAlso dtComprobante.Rows.Count > 0 Then
                        Dim drComprobante As DataRow = dtComprobante.Rows(0)
                        Dim StatusInfo As Facturak.EntityObjects.CLS_CfdiStatusInfo = ValidateEstatusOnSAT(drComprobante)
                        If StatusInfo IsNot Nothing Then
                            Dim CreateSql As New StringBuilder()
                            Dim Message As String = String.Empty
                            ' Only the two disagreeing combinations produce a message. When both
                            ' sides agree, or the SAT returns any other state, nothing is written.
                            If CType(drComprobante("IsCancelled"), Boolean) AndAlso StatusInfo.Estado = "Vigente" Then
                                Message = "Cancelado en el sistema pero Vigente en el SAT"
                            End If
                            If Not CType(drComprobante("IsCancelled"), Boolean) AndAlso StatusInfo.Estado = "Cancelado" Then
                                Message = "Vigente en el sistema pero Cancelado en el SAT"
                            End If
                            If Not String.IsNullOrEmpty(Message) Then
                                Dim UUID As String = CType(drComprobante("UUID"), String)
                                Dim ReceptorRFC As String = CType(drComprobante("ReceptorRFC"), String)
                                Dim ReceptorName As String = CType(drComprobante("ReceptorName"), String)
                                Dim FolioSeries As String = CType(drComprobante("FolioSeries"), String)
                                Dim FolioNumber As String = CType(drComprobante("FolioNumber"), String)
                                Dim IsCancelled As String = CType(drComprobante("IsCancelled"), String)
                                ' Upsert keyed on UUID. A new mismatch is inserted with Procesado
                                ' 1 and the current year and month. An existing one only has its
                                ' statuses and message refreshed, so it keeps its original Anio
                                ' and Mes.
                                CreateSql.AppendLine(String.Format("If Not exists(select * from FalsosCancelados where UUID ='{0}')", EscapeSqlText(UUID)))
                                ' The values follow the table's column order: Anio, Mes,
                                ' Procesado, ReceptorRFC, ReceptorRazonSocial, FolioSeries,
                                ' FolioNumbers, UUID, EstatusSistema, EstatusSAT, Mensaje.
                                CreateSql.AppendLine(String.Format("BEGIN INSERT INTO FalsosCancelados VALUES ('{0}', '{1}', 1, '{2}', '{3}', '{4}', '{5}', '{6}', '{7}', '{8}', '{9}')", year, month, EscapeSqlText(ReceptorRFC), EscapeSqlText(ReceptorName), EscapeSqlText(FolioSeries), EscapeSqlText(FolioNumber), EscapeSqlText(UUID), If(CBool(IsCancelled), "Cancelado", "Vigente"), EscapeSqlText(StatusInfo.Estado), EscapeSqlText(Message)))
                                CreateSql.AppendLine(String.Format("END ELSE BEGIN UPDATE FalsosCancelados SET EstatusSistema = '{0}', EstatusSAT = '{1}', Mensaje = '{2}' WHERE UUID = '{3}' END", If(CBool(IsCancelled), "Cancelado", "Vigente"), EscapeSqlText(StatusInfo.Estado), EscapeSqlText(Message), EscapeSqlText(UUID)))
                                SqlHelper.ExecuteNonQuery(CreateSql.ToString, CONFIG.SystemConnectionString)
                            End If
                        End If
                    End If
                    ' Example: with 40 rows, the tenth row gives 10 * 100 / 40 = 25%.
                    ' totalComprobantes is at least 1 here because the loop runs only over a
                    ' non-empty table.
                    Dim percent As Integer = CInt((counter * 100) / totalComprobantes)
                    splash.SetWaitFormDescription(String.Format("Progreso: {0}% ({1}/{2})", percent, counter, totalComprobantes))
                Next
            End If
        Catch ex As Exception
            ' A failure on any row stops the remaining rows and every later month or year.
            Throw New Exception(String.Format("VerifyByMonth: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Runs the twelve months in order, and each VerifyByMonth call fetches its own rows.
    ''' </summary>
    Public Sub VerifyByYear(year As Integer)
        Try
            If totalComprobantes <= 0 Then
                totalComprobantes = GetNumCfdis(year)
            End If
            For index As Integer = 1 To 12
                VerifyByMonth(year, index)
            Next

        Catch ex As Exception
            Throw New Exception(String.Format("VerifyByYear: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Sums the yearly counts first, then processes each configured year in ascending order.
    ''' </summary>
    Public Sub VerifyAll()
        Try
            For Each year As String In yearsConfigured
                totalComprobantes += GetNumCfdis(CInt(year))
            Next

            For Each year As String In yearsConfigured
                VerifyByYear(CInt(year))
            Next

        Catch ex As Exception
            Throw New Exception(String.Format("VerifyAll: {0}", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Derives the years from the names of active books in dbconf_bloq.
    ''' </summary>
    Private Function GetYearsConfigured() As ArrayList
        Dim years As New ArrayList
        Try
            Dim strSqlYear As New StringBuilder()
            strSqlYear.AppendLine("DECLARE @AllYears TABLE([year] INT)")
            ' Strips the prefix and keeps the first four characters, because SUBSTRING from
            ' position 0 with length 5 returns four; for example, 'eFact_Cfds201903' yields 2019.
            ' DISTINCT collapses books of the same year into one entry.
            strSqlYear.AppendLine("INSERT INTO @AllYears SELECT DISTINCT CAST(SUBSTRING( REPLACE( des_bloq,'eFact_Cfds',''), 0,5) AS INT) AS YEARS")
            strSqlYear.AppendLine("FROM dbconf_bloq")
            strSqlYear.AppendLine("WHERE des_bloq LIKE 'eFact_Cfds%' AND estatus = 'A' AND des_bloq <> 'eFact_Cfds'")
            ' Ascending, so the last entry is the latest year.
            strSqlYear.AppendLine("SELECT * FROM @AllYears WHERE [year] > 2017 ORDER BY [year]")
            Dim dtYears As DataTable = SqlHelper.ExecuteDatatable(strSqlYear.ToString, CONFIG.SystemConnectionString)
            ' Returns an empty list when no year above 2017 is found.
            If dtYears IsNot Nothing AndAlso dtYears.Rows.Count > 0 Then
                For Each item As DataRow In dtYears.Rows
                    years.Add(item.Item("year"))
                Next
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetYearsConfigured: {0}", ex.Message))
        End Try
        Return years
    End Function
    ''' <summary>
    ''' Builds a dynamic SELECT that counts the rows of each month's header table, executes it with
    ''' EXEC and returns the single TOTAL value.
    ''' </summary>
    Private Function GetNumCfdis(year As Integer, Optional month As Integer = 0) As Integer
        Dim total As Integer
        Try
            Dim strSql As New StringBuilder
            strSql.AppendLine("DECLARE @SQL AS NVARCHAR(MAX)")
            strSql.AppendLine("SET @SQL = 'SELECT' +")

            Dim bookName As String
            If month <> 0 Then
                ' The book name is BookName, then the year, then a two-digit month; year 2019 with
                ' month 3 appends 201903.
                bookName = String.Format("{0}{1}{2}", CLS_ComprobanteDAO.BookName, year, IIf(month < 10, "0" & month.ToString, month.ToString))
                ' Resolves the active book's CVE_BLOQ, forms DBENC plus that key, and takes the
                ' table name from DBMAESTRA only when it is listed there. It then counts that
                ' table.
                strSql.AppendLine(String.Format("'(SELECT COUNT(*) FROM '+(SELECT TAB_ENC FROM DBMAESTRA WHERE TAB_ENC = 'DBENC' + CAST((select CVE_BLOQ from dbCONF_BLOQ where (des_bloq='{0}')and(estatus='A')) AS NVARCHAR (50)))+')' + ", bookName))
            Else
                For index As Integer = 1 To 12
                    bookName = String.Format("{0}{1}{2}", CLS_ComprobanteDAO.BookName, year, IIf(index < 10, "0" & index.ToString, index.ToString))
                    ' Appends a plus after months 1 to 11 only, so the generated text reads
                    ' (count1) + ... + (count12) AS TOTAL with no trailing operator.
                    strSql.AppendLine(String.Format("'(SELECT COUNT(*) FROM '+(SELECT TAB_ENC FROM DBMAESTRA WHERE TAB_ENC = 'DBENC' + CAST((select CVE_BLOQ from dbCONF_BLOQ where (des_bloq='{0}')and(estatus='A')) AS NVARCHAR (50)))+') {1} ' + ", bookName, IIf(index < 12, "+", "")))
                Next
            End If
            strSql.AppendLine("'AS TOTAL'")
            strSql.AppendLine("EXEC (@SQL)")
            total = CInt(SqlHelper.ExecuteScalar(strSql.ToString, CONFIG.SystemConnectionString))
        Catch ex As Exception
            Throw New Exception(String.Format("GetNumCfdis: {0}", ex.Message))
        End Try
        Return total
    End Function
    ''' <summary>
    ''' Runs CheckFields on the main book, on the received book and on every monthly book of each
    ''' configured year. It returns only the last call's result, or 0 when an error message is shown
    ''' instead.
    ''' </summary>
    Public Function CheckFieldsAllYears() As Integer
        Try
            If Not splash.IsSplashFormVisible Then
                splash.ShowWaitForm()
            End If
            splash.SetWaitFormCaption("Verificación de tablas")
            splash.SetWaitFormDescription("Verificando book de comprobantes principal")
            Dim monthInString As String
            Dim bookName As String = CLS_ComprobanteDAO.BookName
            Dim comprobanteDao As New CLS_ComprobanteDAO
            Dim total As Integer = comprobanteDao.CheckFields(bookName)
            splash.SetWaitFormDescription("Verificando book de comprobantes recibidos")
            bookName = "eFact_ReceivedCFD"
            total = comprobanteDao.CheckFields(bookName)
            ' Refreshes the year list, so this method does not depend on RunProcess having run
            ' first.
            yearsConfigured = GetYearsConfigured()
            For Each year As String In yearsConfigured
                For iMonth As Integer = 1 To 12
                    monthInString = IIf(iMonth < 10, "0" & iMonth.ToString, iMonth.ToString)
                    bookName = String.Format("{0}{1}{2}", CLS_ComprobanteDAO.BookName, year, monthInString)
                    splash.SetWaitFormDescription(String.Format("Verificando book: {0}", bookName))
                    total = comprobanteDao.CheckFields(bookName)
                Next
            Next
            Return total
        Catch ex As Exception
            If splash.IsSplashFormVisible Then
                splash.CloseWaitForm()
            End If
            splash.Dispose()
            MessageBox.Show(String.Format("CheckFieldsAllYears: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If splash.IsSplashFormVisible Then
                splash.CloseWaitForm()
            End If
            splash.Dispose()
        End Try
    End Function
End Class
