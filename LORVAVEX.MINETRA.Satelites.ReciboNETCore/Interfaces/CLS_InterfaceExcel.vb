Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer.Catalog
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer

Namespace Interfaces

    ''' <summary>
    ''' Importa el layout de Excel 1.0 de recibos de nomina al book eRecibos: una hoja cuyo primer
    ''' renglon nombra las columnas (ClaveNomina, TipoRegistro y los campos de los registros del
    ''' layout de texto) y un renglon por linea de detalle (percepcion, deduccion, ...) de cada
    ''' recibo, con los datos del recibo repetidos. Las demas interfaces comparten sus reglas y el
    ''' guardado.
    ''' </summary>
    Public Class CLS_InterfaceExcel

        Protected Const BookName As String = "eRecibos"

        Private Const FE As String = "Serie|Sucursal|Moneda|TipodeCambio|NoControl|MetodoPago|CondicionPago|FormaPago|RFC|RazonSocial|Calle|NoExterior|NoInterior|Referencia|Colonia|Localidad|Municipio|Estado|Pais|CodigoPostal|Email|Subtotal|IVAImporte|Total"
        Private Const DP12 As String = "TipoPercepcion_Deduccion|Clave|Concepto|ImporteGravado|ImporteExento|AccionValorMercado|AccionPrecioAlOtorgarse"

        ''' <summary>
        ''' Registros del layout 1.0 (CTRL_ImportTXT.GetDefaultStructure) con sus campos en el orden
        ''' del archivo, nombrados como las columnas de eRecibos. Los registros que empiezan con D
        ''' son lineas de detalle; los demas son datos del recibo.
        ''' </summary>
        Protected Shared ReadOnly Records10 As New Dictionary(Of String, String) From {
            {"FE", FE}, {"FD", "ConceptoPago"},
            {"GT", "RegistroPatronal|NumEmpleado|Curp|TipoRegimen|NumSeguridadSocial|FechaPago|FechaInicialPago|FechaFinalPago|NumDiasPagados|Departamento|CuentaBancaria|Banco|FechaInicioRelLaboral|Antiguedad|Puesto|TipoContrato|TipoJornada|PeriodicidadPago|SalarioBaseCotApor|RiesgoPuesto|SalarioDiarioIntegrado"},
            {"DP", "TipoPercepcion_Deduccion|Clave|Concepto|ImporteGravado|ImporteExento"},
            {"DD", "TipoPercepcion_Deduccion|Clave|Concepto|ImporteGravado|ImporteExento"},
            {"DI", "DiasIncapacidad|TipoIncapacidad|ImporteMonetario"},
            {"DH", "HorasExtrasDias|TipoHorasExtras|HorasExtras|HorasExtrasImportePagado"}}

        ''' <summary>
        ''' Registros del layout 1.2 (complemento de nomina 1.2).
        ''' </summary>
        Protected Shared ReadOnly Records12 As New Dictionary(Of String, String) From {
            {"FE", FE}, {"FD", "ConceptoPago"},
            {"GR", "TipoNomina|FechaPago|FechaInicialPago|FechaFinalPago|NumDiasPagados"},
            {"EM", "EmisorCurp|RegistroPatronal|RfcPatronOrigen|OrigenRecurso|MontoRecursoPropio"},
            {"RE", "Curp|NumSeguridadSocial|FechaInicioRelLaboral|Antiguedad|TipoContrato|Sindicalizado|TipoJornada|TipoRegimen|NumEmpleado|Departamento|Puesto|RiesgoPuesto|PeriodicidadPago|Banco|CuentaBancaria|SalarioBaseCotApor|SalarioDiarioIntegrado|ClaveEntFed|SubContratacionRfcLabora|SubContratacionPorcentajeTiempo"},
            {"DP", DP12},
            {"DH", DP12 & "|HorasExtrasDias|TipoHorasExtras|HorasExtras|HorasExtrasImportePagado"},
            {"DJ", "TotalUnaExhibicion|TotalParcialidad|MontoDiario|IngresoAcumulable|IngresoNoAcumulable"},
            {"DS", DP12 & "|TotalPagado|NumAniosServicio|UltimoSueldoMensOrd|IngresoAcumulable|IngresoNoAcumulable"},
            {"DD", "TipoPercepcion_Deduccion|Clave|Concepto|Importe"},
            {"DO", "TipoPercepcion_Deduccion|Clave|Concepto|Importe|SubsidioCausado|SaldoAFavor|Anio|RemanenteSalFav"},
            {"DI", DP12 & "|DiasIncapacidad|TipoIncapacidad|ImporteMonetario"}}

        ''' <summary>
        ''' Campos obligatorios cuando el layout o la linea los tiene.
        ''' </summary>
        Private Shared ReadOnly RequiredFields() As String = {"ClaveNomina", "RFC", "RazonSocial", "NumEmpleado", "Curp", "FechaPago", "FechaInicialPago", "FechaFinalPago", "NumDiasPagados", "TipoRegimen", "PeriodicidadPago", "TipoNomina", "TipoPercepcion_Deduccion", "Clave", "Concepto", "Total"}
        Private Shared ReadOnly DateFields() As String = {"FechaPago", "FechaInicialPago", "FechaFinalPago", "FechaInicioRelLaboral"}
        Private Shared ReadOnly RfcFields() As String = {"RFC", "RfcPatronOrigen", "SubContratacionRfcLabora"}

        ''' <summary>
        ''' Catalogo del SAT contra el que se verifica cada campo (el book y su campo de la clave se
        ''' llaman como el catalogo).
        ''' TipoPercepcion_Deduccion se verifica segun el tipo de registro de la linea.
        ''' </summary>
        Private Shared ReadOnly Catalogs As New Dictionary(Of String, String) From {
            {"TipoRegimen", "c_TipoRegimen"},
            {"PeriodicidadPago", "c_PeriodicidadPago"},
            {"TipoContrato", "c_TipoContrato"},
            {"TipoJornada", "c_TipoJornada"},
            {"RiesgoPuesto", "c_RiesgoPuesto"},
            {"Banco", "c_Banco"},
            {"ClaveEntFed", "c_Estado"},
            {"TipoNomina", "c_TipoNomina"},
            {"OrigenRecurso", "c_OrigenRecurso"},
            {"TipoHorasExtras", "c_TipoHoras"},
            {"TipoIncapacidad", "c_TipoIncapacidad"},
            {"DP", "c_TipoPercepcion"},
            {"DD", "c_TipoDeduccion"},
            {"DO", "c_TipoOtroPago"}}

        ''' <summary>
        ''' Los CFDI ya timbrados no se verifican contra los catalogos de nomina 1.2.
        ''' </summary>
        Protected CheckCatalogs As Boolean = True
        Private CatalogBAL As New CLS_GenericCatalogBAL
        Private ReciboBAL As New CLS_ReciboBAL
        Private ClavesNomina As New Dictionary(Of String, Boolean)
        Private Bitacora As CLS_BitacoraInfo

        ''' <summary>
        ''' Registros del layout que lee esta interfaz.
        ''' </summary>
        Protected Overridable Function GetRecords() As Dictionary(Of String, String)
            Return Records10
        End Function

        ''' <summary>
        ''' Lee la primera hoja del libro, crea la entrada de la bitacora del archivo y llena
        ''' BookDataSet con un renglon de eRecibos por linea, con su ErrorMessage.
        ''' </summary>
        Public Overridable Sub ImportDocument(ByVal FilePath As String, ByRef BookDataSet As CLS_BookDataset)
            Dim Table As DataTable = LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(FilePath).Tables(0)
            BookDataSet = CreateBook(FilePath)
            For Each ExcelRow As DataRow In Table.Rows
                Dim Line As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each Column As DataColumn In Table.Columns
                    ' Las fechas se pasan como yyyy-MM-dd para no depender de la cultura.
                    Line(Column.ColumnName.Trim) = If(TypeOf ExcelRow(Column) Is Date, CDate(ExcelRow(Column)).ToString("yyyy-MM-dd"), Convert.ToString(ExcelRow(Column), Globalization.CultureInfo.InvariantCulture))
                Next
                AddLine(BookDataSet, If(Line.ContainsKey("TipoRegistro"), Line("TipoRegistro").Trim.ToUpper, ""), Line)
            Next
            CloseBitacora(BookDataSet)
        End Sub

        ''' <summary>
        ''' Guarda en eRecibos los recibos sin errores. Los renglones de un empleado con algun error
        ''' no se guardan y quedan en BookDataSet con su ErrorMessage.
        ''' </summary>
        Public Sub SaveDocument(ByRef BookDataSet As CLS_BookDataset)
            Dim Erroneos = EmpleadosConError(BookDataSet)
            Dim Book As New CLS_BookDataset(BookName, "1 = 0")
            For Each Row As DataRow In BookDataSet.HeaderTable.Rows
                If Not Erroneos.Contains(Row("NumEmpleado").ToString) Then Book.HeaderTable.ImportRow(Row)
            Next
            Book.Save()
        End Sub

        ''' <summary>
        ''' Empleados con algun renglon con error: sus recibos no se guardan.
        ''' </summary>
        Private Shared Function EmpleadosConError(ByVal BookDataSet As CLS_BookDataset) As List(Of String)
            Return (From Row In BookDataSet.HeaderTable.Rows.Cast(Of DataRow)() Where Row("ErrorMessage").ToString <> "" Select NumEmpleado = Row("NumEmpleado").ToString).ToList
        End Function

        ''' <summary>
        ''' Crea la entrada de la bitacora del archivo y el dataset vacio de eRecibos.
        ''' </summary>
        Protected Function CreateBook(ByVal FileName As String) As CLS_BookDataset
            Bitacora = New CLS_BitacoraInfo With {.NombreArchivo = IO.Path.GetFileName(FileName), .FechaImportacion = Now}
            Call New CLS_BitacoraBAL().Save(Bitacora)
            Return New CLS_BookDataset(BookName, "1 = 0")
        End Function

        ''' <summary>
        ''' Anota en la bitacora los renglones leidos, los recibos (empleados) sin errores, que son los
        ''' que se guardan, y si hubo errores, en sus renglones o en lineas del archivo que no llegaron
        ''' a ser renglones (HasError).
        ''' </summary>
        Protected Sub CloseBitacora(ByVal BookDataSet As CLS_BookDataset, Optional ByVal HasError As Boolean = False)
            Dim Rows = BookDataSet.HeaderTable.Rows.Cast(Of DataRow)()
            Bitacora.NumRegistros = Rows.Count
            Dim Erroneos = EmpleadosConError(BookDataSet)
            Bitacora.NumRecibos = Rows.Select(Function(Row) Row("NumEmpleado").ToString).Distinct.Count(Function(NumEmpleado) Not Erroneos.Contains(NumEmpleado))
            Bitacora.HasError = HasError OrElse Rows.Any(Function(Row) Row("ErrorMessage").ToString <> "")
            Call New CLS_BitacoraBAL().Save(Bitacora)
        End Sub

        ''' <summary>
        ''' Agrega al HeaderTable la linea de detalle TipoRegistro con los valores de Line (campo ->
        ''' valor) y anota en ErrorMessage cada regla que rompe. Devuelve ese mensaje.
        ''' </summary>
        Protected Function AddLine(ByVal BookDataSet As CLS_BookDataset, ByVal TipoRegistro As String, ByVal Line As Dictionary(Of String, String)) As String
            Dim Records = GetRecords()
            Dim Errors As New List(Of String)
            Dim Row As DataRow = BookDataSet.HeaderTable.NewRow()
            Dim Fields As New List(Of String) From {"ClaveNomina"}
            If Not TipoRegistro.StartsWith("D") OrElse Not Records.ContainsKey(TipoRegistro) Then
                Errors.Add(String.Format("Tipo de registro '{0}' desconocido.", TipoRegistro))
            End If
            For Each Record In Records
                If Not Record.Key.StartsWith("D") OrElse Record.Key = TipoRegistro Then Fields.AddRange(Record.Value.Split("|"c).Where(Function(Field) Not Fields.Contains(Field)))
            Next
            For Each Field As String In Fields
                Dim Value As String = If(Line.ContainsKey(Field), Line(Field), "").Trim
                If Value = "" Then
                    If RequiredFields.Contains(Field) Then Errors.Add(String.Format("Falta el valor de {0}.", Field))
                ElseIf DateFields.Contains(Field) AndAlso Not IsDate(Value) Then
                    Errors.Add(String.Format("La fecha '{0}' de {1} no es valida.", Value, Field))
                ElseIf RfcFields.Contains(Field) AndAlso Not Regex.IsMatch(Value.ToUpper, "^[A-ZÑ&]{3,4}[0-9]{6}[A-Z0-9]{3}$") Then
                    Errors.Add(String.Format("El RFC '{0}' de {1} no es valido.", Value, Field))
                Else
                    Dim Catalog As String = Nothing
                    If Catalogs.TryGetValue(If(Field = "TipoPercepcion_Deduccion", If(TipoRegistro = "DD" OrElse TipoRegistro = "DO", TipoRegistro, "DP"), Field), Catalog) AndAlso CheckCatalogs AndAlso Not CatalogBAL.VerifiValue(Catalog, Catalog, Value) Then
                        Errors.Add(String.Format("La clave '{0}' de {1} no existe en el catalogo del SAT.", Value, Field))
                    End If
                    Try
                        Row(Field) = Value
                    Catch ex As ArgumentException
                        Errors.Add(String.Format("El valor '{0}' de {1} no es valido.", Value, Field))
                    End Try
                End If
            Next
            ' En los layouts 1.0 la deduccion trae gravado y exento; su importe es la suma.
            If TipoRegistro = "DD" AndAlso IsDBNull(Row("Importe")) Then Row("Importe") = If(IsDBNull(Row("ImporteGravado")), 0D, CDec(Row("ImporteGravado"))) + If(IsDBNull(Row("ImporteExento")), 0D, CDec(Row("ImporteExento")))
            ' La clave de una nomina ya timbrada no se vuelve a importar.
            Dim ClaveNomina As String = Row("ClaveNomina").ToString
            If ClaveNomina <> "" Then
                If Not ClavesNomina.ContainsKey(ClaveNomina) Then ClavesNomina(ClaveNomina) = ReciboBAL.IsValid2Continue(ClaveNomina)
                If Not ClavesNomina(ClaveNomina) Then Errors.Add(String.Format("La clave de nomina '{0}' ya existe.", ClaveNomina))
            End If
            Row("IdBitacora") = Bitacora.Id
            Row("TipoRegistro") = TipoRegistro
            ' Version 2: al guardarse, la clave de nomina ya lleva el tipo de nomina (CTRL_Import*.Save)
            ' y NormalizeClaveNominaField no se lo vuelve a agregar.
            Row("Version") = "2"
            Row("ErrorMessage") = String.Join(" ", Errors)
            BookDataSet.HeaderTable.Rows.Add(Row)
            Return Row("ErrorMessage").ToString
        End Function

    End Class

End Namespace
