' Lets the user pick a pipe-delimited text file, hands it to one of three importer classes chosen
' by a format version string, and fills the passed book dataset with the result. After the import,
' validation errors appear in the memo box after the record layout expected for that version;
' otherwise a no-errors message is shown. A separate save routine stamps a payroll type onto each
' header row and then passes the dataset to the version 1.0 text interface's Save. Import and save
' do not call each other, so save works on whatever the dataset currently holds.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces
Imports LORVAVEX.MINETRA.WinForms.Common.Classes

Public Class CTRL_ImportTXT

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Metodo que obtiene la informacion de archivo de caracter 
    ''' delimitado
    ''' </summary>
    ''' <param name="BookDataSet">Libro de documentos</param>
    ''' <param name="Version">Version del formato</param>
    ''' <returns>Nombre del archivo importado</returns>
    ''' <remarks>Implementada 05.07.2016</remarks>
    Public Function GetTxtFile(ByRef BookDataSet As CLS_BookDataset, ByVal Version As String) As String
        Try
            ' The selected path is the file's only source; a cancelled or blank selection ends the
            ' method at the Else branch, returning Nothing without touching the dataset or the
            ' memo.
            Dim FilePath As String = CLS_FileAccess.PerformOpenFileDialog("Selecciona un archivo de Texto", "Archivos de texto (*.txt)|*.txt", "txt")
            If Not String.IsNullOrWhiteSpace(FilePath) Then
                Dim ReturnPath As String = FilePath
                Dim ErroMessage As String = String.Empty
                ' The wait form opened here is closed just before the normal return, or in the
                ' Catch block if anything below throws.
                SplashScreenManager1.ShowWaitForm()
                SplashScreenManager1.SetWaitFormCaption("Importando archivo")
                SplashScreenManager1.SetWaitFormDescription("Cargando y validando informacion")
                ' Each branch creates a fresh importer, gives it the path and the caller's
                ' dataset, and then reads back its ErroMessage. A non-blank message is treated as
                ' failed validation.
                Select Case Version
                    Case "Texto_1_0"
                        Dim oInterfaceTxt As New CLS_InterfaceTxt
                        oInterfaceTxt.ImportDocument(FilePath, BookDataSet)
                        ErroMessage = oInterfaceTxt.ErroMessage
                    Case "Texto_1_1"
                        Dim oInterfaceTxt As New CLS_InterfaceTxt_1
                        oInterfaceTxt.ImportDocument(FilePath, BookDataSet)
                        ErroMessage = oInterfaceTxt.ErroMessage
                    Case "Texto_1_2"
                        Dim oInterfaceTxt As New CLS_InterfaceTxt_12
                        oInterfaceTxt.ImportDocument(FilePath, BookDataSet)
                        ErroMessage = oInterfaceTxt.ErroMessage
                End Select
                ' The two vbCrLf values leave one empty line between the layout listing and the
                ' error text. For example, version Texto_1_2 with errors shows the FE through FR
                ' lines, a blank line, then the messages.
                If Not String.IsNullOrWhiteSpace(ErroMessage) Then
                    Me.MemoEdit1.Text = String.Format("{0}{1}{2}{3}", GetDefaultStructure(Version), vbCrLf, vbCrLf, ErroMessage)
                Else
                    Me.MemoEdit1.Text = "El archivo no tiene errores."
                    ' On success the result is reported twice: once in the memo and once in a
                    ' modal message box.
                    MessageBox.Show("El archivo no tiene errores.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                SplashScreenManager1.CloseWaitForm()
                ' The caller receives the selected path so it can record which file was imported.
                Return ReturnPath
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' The visibility check matters because the failure may come from the file dialog,
            ' before any wait form was shown.
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            ' The rethrow keeps only the message, so the caller gets neither the original
            ' exception type nor an inner exception, unlike Save below.
            Throw New Exception(ex.Message)
        End Try
    End Function

    Private Function GetDefaultStructure(ByVal Version As String) As String
        Dim [Structure] As New Text.StringBuilder
        ' Only Texto_1_2 has its own layout. Texto_1_0, Texto_1_1 and any other value all show
        ' the older layout built around the GT record.
        Select Case Version
            Case "Texto_1_2"
                With [Structure]
                    ' Each appended line is one record code followed by its field names separated
                    ' by pipes; FR comes last and lists no fields.
                    .Append("--------------------------------------------FORMATO ESTANDAR-------------------------------------------------------------" & vbNewLine)
                    .Append("FE|Serie|Sucursal|Moneda|TipodeCambio|NoControl|MetodoPago|CondicionPago|FormaPago|RFC|RazonSocial|Calle|NoExterior|NoInterior|Referencia|Colonia|Localidad|Municipio|Estado|Pais|CodigoPostal|Email|Subtotal|IVAImporte|Total" & vbNewLine)
                    .Append("FD|ConceptoPago" & vbNewLine)
                    .Append("GR|TipoNomina|FechaPago|FechaInicialPago|FechaFinalPago|NumDiasPagados" & vbNewLine)
                    .Append("EM|Curp|RegistroPatronal|RfcPatronOrigen|OrigenRecurso|MontoRecursoPropio" & vbNewLine)
                    .Append("RE|Curp|NumSeguridadSocial|FechaInicioRelLaboral|Antigüedad|TipoContrato|Sindicalizado|TipoJornada|TipoRegimen|NumEmpleado|Departamento|Puesto|RiesgoPuesto|PeriodicidadPago|Banco|CuentaBancaria|SalarioBaseCotApor|SalarioDiarioIntegrado|ClaveEntFed|SubContratacionRfcLabora|SubContratacionPorcentajeTiempo" & vbNewLine)
                    .Append("DP|TipoPercepción|Clave|Concepto|ImporteGravado|ImporteExento|AccionValorMercado|AccionPrecioAlOtorgarse" & vbNewLine)
                    .Append("DH|TipoPercepción|Clave|Concepto|ImporteGravado|ImporteExento|AccionValorMercado|AccionPrecioAlOtorgarse|HorasExtrasDias|TipoHorasExtras|HorasExtras|HorasExtrasImportePagado" & vbNewLine)
                    .Append("DJ|TotalUnaExhibicion|TotalParcialidad|MontoDiario|IngresoAcumulable|IngresoNoAcumulable" & vbNewLine)
                    .Append("DS|TipoPercepción|Clave|Concepto|ImporteGravado|ImporteExento|AccionValorMercado|AccionPrecioAlOtorgarse|TotalPagado|NumAñosServicio|UltimoSueldoMensOrd|IngresoAcumulable|IngresoNoAcumulable" & vbNewLine)
                    .Append("DD|TipoDeduccion|Clave|Concepto|Importe" & vbNewLine)
                    .Append("DO|TipoOtroPago|Clave|Concepto|Importe|SubsidioCausado|SaldoAFavor|Año|RemanenteSalFav" & vbNewLine)
                    .Append("DI|TipoPercepción|Clave|Concepto|ImporteGravado|ImporteExento|AccionValorMercado|AccionPrecioAlOtorgarse|DiasIncapacidad|TipoIncapacidad|ImporteMonetario" & vbNewLine)
                    .Append("FR" & vbNewLine)
                End With
            Case Else
                With [Structure]
                    .Append("--------------------------------------------FORMATO ESTANDAR-------------------------------------------------------------" & vbNewLine)
                    ' In the older layout the FE and GT field lists are each broken across two
                    ' output lines, and the first line ends in a pipe. The memo therefore shows
                    ' those two records wrapped rather than on one line each.
                    .Append("FE|Serie|Sucursal|Moneda|TipodeCambio|NoControl|MetodoPago|CondicionPago|FormaPago|RFC|Raz" + _
                            "onSocial|Calle|NoExterior|NoInterior|Referencia|Colonia|Localidad|" + vbNewLine)
                    .Append("Municipio|Estado|Pais|CodigoPost" + _
                            "al|Email|Subtotal|IVAImporte|Total" + vbNewLine)
                    .Append("FD|ConceptoPago" & vbNewLine)
                    .Append("GT|RegistroPatronal|NumEmpleado|CURP|TipoRegimen|NumSeguridadSocial|FechaPago|FechaInicial" + _
                            "Pago|FechaFinalPago|NumDiasPagados|Departamento|CLABE|Banco|" + vbNewLine)
                    .Append("FechaInicioRelLaboral|Antigüedad" + _
                            "|Puesto|TipoContrato|TipoJornada|PeriodicidadPago|SalarioBaseCotApor|RiesgoPuesto|SalarioDiar" + _
                            "ioIntegrado" + vbNewLine)
                    .Append("DP|TipoPercepción|Clave|Concepto|ImporteGravado|ImporteExento" & vbNewLine)
                    .Append("DD|TipoDeducción|Clave|Concepto|ImporteGravado|ImporteExento" & vbNewLine)
                    .Append("DI|Dias|Tipo|Descuento" & vbNewLine)
                    .Append("DH|Dias|Tipo|HorasExtras|ImportePagado" & vbNewLine)
                    .Append("FR" & vbNewLine)
                End With
        End Select
        ' The text is built fresh on every call and only used as a header above import errors.
        Return [Structure].ToString
    End Function

    ''' <summary>
    ''' Metodo que guarda la estructura de archivo de texto de facturacion Version 1.0
    ''' </summary>
    ''' <remarks>05.08.2015</remarks>
    Public Sub Save(ByRef BookDataSet As CLS_BookDataset, ByVal TipoNomina As String)
        Try
            Dim InterfaceTxt As New CLS_InterfaceTxt
            ' A missing dataset, a missing header table or a table with zero rows skips both the
            ' stamping and the save, with no error raised.
            If BookDataSet IsNot Nothing AndAlso BookDataSet.HeaderTable IsNot Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                For Each Row As DataRow In BookDataSet.HeaderTable.Rows
                    Row("ConceptoPago") = TipoNomina
                    ' The payroll type, with its spaces removed, is appended after a hyphen. For
                    ' example, ClaveNomina "A01" with TipoNomina "Quincena 1" becomes
                    ' "A01-Quincena1". Calling Save again on the same rows appends the suffix a
                    ' second time.
                    Row("ClaveNomina") = String.Format("{0}-{1}", Row.Item("ClaveNomina"), TipoNomina.Replace(" ", ""))
                Next
                ' Saving always goes through the version 1.0 interface, whatever version was used
                ' to import the data.
                InterfaceTxt.Save(BookDataSet)
            End If
        Catch ex As Exception
            ' Here the original exception is kept as the inner exception, so its details stay
            ' available to the caller.
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

End Class
