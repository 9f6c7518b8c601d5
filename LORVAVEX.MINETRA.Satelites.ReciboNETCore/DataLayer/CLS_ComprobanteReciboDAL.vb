Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace DataLayer
    ''' <summary>
    ''' Consultas de los comprobantes de los recibos timbrados (erecibos y los books eFact_Cfds)
    ''' </summary>
    Public Class CLS_ComprobanteReciboDAL

        Public Property ConnectionString As String = CONFIG.SystemConnectionString

        Private Shared ReadOnly Meses As String() = {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}

        ''' <summary>
        ''' Comprobantes cancelados de los recibos, de todos los books de comprobantes, con el id del
        ''' book como BookId y CVE_BLOQ
        ''' </summary>
        Public Function GetComprobantesCancelados() As DataTable
            Dim Cancelados As New DataTable
            Dim BookIds As DataTable = SqlHelper.ExecuteDatatable("select distinct ComprobanteBookId from erecibos where ComprobanteBookId > 0", ConnectionString)
            For Each BookId As Integer In BookIds.Rows.Cast(Of DataRow).Select(Function(Row) CInt(Row(0)))
                Cancelados.Merge(SqlHelper.ExecuteDatatable(String.Format("select d.*, @BookId as BookId, @BookId as CVE_BLOQ from {0} d where d.IsCancelled = 1 and d.NUM_DOC in (select ComprobanteId from erecibos where ComprobanteBookId = @BookId)", New CLS_Book().GetTableName(BookId)),
                                                             ConnectionString, New Dictionary(Of String, Object) From {{"@BookId", BookId}}))
            Next
            ' Sin books de recibos la tabla lleva al menos las columnas que filtra y ordena la pantalla
            If Cancelados.Columns.Count = 0 Then Array.ForEach({"IsCancelled", "FolioSeries", "FolioNumber"}, Sub(Name) Cancelados.Columns.Add(Name))
            Return Cancelados
        End Function

        ''' <summary>
        ''' Importes de los conceptos SAT del año: por empleado y mes, o por concepto con una columna
        ''' por mes
        ''' </summary>
        Public Function GetConsultas(ByVal Anio As Integer, ByVal PorEmpleado As Boolean) As DataTable
            Dim Query As String
            If PorEmpleado Then
                Query = "select MES as ""MES"", TIPO as ""TIPO"", NumEmpleado as ""NumEmpleado"", RazonSocial as ""RazonSocial"", TipoPercepcion_Deduccion as ""TipoPercepcion_Deduccion"", Descripcion as ""Descripcion"", " &
                        "sum(ImporteExento) as ""ImporteExento"", sum(ImporteGravado) as ""ImporteGravado"", sum(IMPORTE) as ""IMPORTE"" from USP_RPT_GetConceptos(@Anio) " &
                        "group by MES, TIPO, NumEmpleado, RazonSocial, TipoPercepcion_Deduccion, Descripcion order by MES, NumEmpleado, TIPO desc, TipoPercepcion_Deduccion"
            Else
                Query = "select TIPO as ""Tipo"", ClaveEntFed as ""ClaveEntFed"", TipoPercepcion_Deduccion as ""TipoPercepcion_Deduccion"", Descripcion as ""Descripcion"", " &
                        String.Join(", ", Meses.Select(Function(Mes, i) String.Format("sum(case when MES = {0} then IMPORTE else 0 end) as ""{1}""", i + 1, Mes))) &
                        " from USP_RPT_GetConceptos(@Anio) group by TIPO, ClaveEntFed, TipoPercepcion_Deduccion, Descripcion order by TIPO desc, ClaveEntFed, TipoPercepcion_Deduccion"
            End If
            Return SqlHelper.ExecuteDatatable(Query, ConnectionString, New Dictionary(Of String, Object) From {{"@Anio", Anio}})
        End Function

        ''' <summary>
        ''' Años con recibos timbrados (columna FechaPago), el mas reciente primero
        ''' </summary>
        Public Function GetAnios() As DataTable
            Return SqlHelper.ExecuteDatatable("select distinct cast(extract(year from FechaPago) as integer) as ""FechaPago"" from erecibos where procesado = 1 order by 1 desc", ConnectionString)
        End Function

        ''' <summary>
        ''' Recibos timbrados del año en esos meses, de esos empleados (todos si no se da ninguno), un
        ''' renglon por recibo
        ''' </summary>
        Public Function GetRecibos(ByVal Anio As Integer, ByVal Meses As List(Of Integer), ByVal Trabajadores As List(Of String), ByVal Columnas As String) As DataTable
            Dim Parameters As New Dictionary(Of String, Object) From {{"@Anio", Anio}}
            Dim Query As String = String.Format("select distinct {0} from erecibos where procesado = 1 and extract(year from FechaPago) = @Anio and extract(month from FechaPago) in ({1})", Columnas, InList("@Mes", Meses, Parameters))
            If Trabajadores.Count > 0 Then
                Query &= String.Format(" and NumEmpleado in ({0})", InList("@NumEmpleado", Trabajadores, Parameters))
            End If
            Return SqlHelper.ExecuteDatatable(Query & " order by 1", ConnectionString, Parameters)
        End Function

        ''' <summary>
        ''' Actualiza los renglones del recibo con los datos de su XML timbrado
        ''' </summary>
        Public Function UpdateRecibo(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal UUID As String, ByVal Series_Folios As String, ByVal Total As Decimal) As Integer
            Return SqlHelper.ExecuteNonQuery("update erecibos set UUID = @UUID, Series_Folios = @Series_Folios, Total = @Total where ComprobanteId = @ComprobanteId and ComprobanteBookId = @ComprobanteBookId", ConnectionString,
                                             New Dictionary(Of String, Object) From {{"@UUID", UUID}, {"@Series_Folios", Series_Folios}, {"@Total", Total}, {"@ComprobanteId", ComprobanteId}, {"@ComprobanteBookId", ComprobanteBookId}})
        End Function

        Private Function InList(Of T)(ByVal Prefix As String, ByVal Values As List(Of T), ByVal Parameters As Dictionary(Of String, Object)) As String
            For i As Integer = 0 To Values.Count - 1
                Parameters.Add(Prefix & i, Values(i))
            Next
            Return String.Join(", ", Values.Select(Function(Value, i) Prefix & i))
        End Function

    End Class
End Namespace
