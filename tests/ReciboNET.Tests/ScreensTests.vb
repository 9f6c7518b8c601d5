''' <summary>
''' Issue 11: the screens AAA (receipt import and generation) and AAM.
''' </summary>
<Collection("Windows")>
Public Class ScreensTests
    Implements IClassFixture(Of InstallFixture)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test and makes sure
    ''' both issuer books hold a row before any batch is imported.
    ''' </summary>
    Public Sub New(Fixture As InstallFixture)
        ' The issuer the receipts need, as the user gives it (AA, Configuracion Facturak): company and tax regime.
        Issuer("eFact_CompanyInfo", "Rfc", "AAA010101AAA", "RazonSocial", "Empresa Demo", "CodigoPostal", "44100")
        Issuer("eFact_GeneralConfig", "RegimenFiscal", "601")
    End Sub

    ''' <summary>
    ''' Writes one header row to the named book from alternating name/value pairs, so ("Rfc", "X",
    ''' "CodigoPostal", "Y") sets two columns; callers must pass an even number of strings.
    ''' </summary>
    Friend Shared Sub Issuer(ByVal Book As String, ParamArray FieldsAndValues() As String)
        Dim Document As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset(Book)
        ' Any existing row makes this return unchanged, so values already in the book are kept and
        ' a second row is never added.
        If Document.HeaderTable.Rows.Count > 0 Then Return
        Dim Row = Document.HeaderTable.NewRow()
        ' Step 2 reads the names at even positions and their values at Field + 1.
        For Field = 0 To FieldsAndValues.Length - 1 Step 2
            Row(FieldsAndValues(Field)) = FieldsAndValues(Field + 1)
        Next
        Document.HeaderTable.Rows.Add(Row)
        ' The row reaches the store only through Save.
        Document.Save()
    End Sub

    ''' <summary>
    ''' Imports a TXT (layout 1.2) batch of two employees under this payroll key, as AAA's import
    ''' screen does, and returns its log entry.
    ''' </summary>
    Private Shared Function ImportBatch(ByVal Key As String, Optional ByVal SecondTotal As String = "900") As Integer
        ' The key also names the temp file, so each test's unique key writes its own file.
        Dim FilePath = IO.Path.Combine(IO.Path.GetTempPath(), Key & ".txt")
        Dim Text As New System.Text.StringBuilder
        For Each Employee In {"1", "2"}
            ' Both employees use 1000 minus the 100 ISR of their DD line, which is 900; a
            ' different SecondTotal, such as "800", makes only employee 2 mismatch, and its
            ' identifier becomes PEPJ800102AB1.
            Text.AppendLine(String.Format("FE|N||MXN|1|{0}||||PEPJ80010{1}AB1|Empleado {1}||||||||||44100||1000|0|{2}", Key, Employee, If(Employee = "1", "900", SecondTotal)))
            ' These records follow each FE line in this order, and FR closes the employee's block;
            ' the XML check later expects the lines back as DP, DD, DO.
            Text.AppendLine("FD|Nomina")
            Text.AppendLine("GR|O|2016-07-15|2016-07-01|2016-07-15|15")
            Text.AppendLine(String.Format("RE|PEPJ800101HJCRRN01|||||||02|{0}||||04", Employee))
            Text.AppendLine("DP|001|001|Sueldo|1000|0")
            Text.AppendLine("DD|002|002|ISR|100")
            ' The 50 in the last column is the subsidy the first test expects as SubsidioCausado
            ' 50.00.
            Text.AppendLine("DO|002|002|Subsidio|0|50")
            Text.AppendLine("FR")
        Next
        IO.File.WriteAllText(FilePath, Text.ToString())
        ' Batch stays Nothing until ImportDocument fills it; Save and the return line then read
        ' it.
        Dim Batch As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset = Nothing
        Call New LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces.CLS_InterfaceTxt_12().ImportDocument(FilePath, Batch)
        Call New LORVAVEX.MINETRA.Satelites.ReciboNET.CTRL_ImportTXT().Save(Batch, "Ordinaria")
        ' Every row of the batch is read back by this log id, so the first row's value stands for
        ' the whole batch.
        Return CInt(Batch.HeaderTable.Rows(0)("IdBitacora"))
    End Function

    ''' <summary>
    ''' AAA's generation screen with the batch's pending receipts chosen, as the log (xRNC110010) hands them.
    ''' </summary>
    Private Shared Function Generation(ByVal IdBitacora As Integer) As LORVAVEX.MINETRA.Satelites.ReciboNET.xRNC100010
        ' Only rows not yet processed (procesado null or 0) are handed to generation.
        Return New LORVAVEX.MINETRA.Satelites.ReciboNET.xRNC100010 With {.Bookdataset = Rows(IdBitacora, " and (procesado is null or procesado = 0)")}
    End Function

    ''' <summary>
    ''' Filter is appended as is after the id condition, so it must start with " and ", giving for
    ''' example "IdBitacora = 42 and procesado = 1".
    ''' </summary>
    Private Shared Function Rows(ByVal IdBitacora As Integer, Optional ByVal Filter As String = "") As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset
        Return New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("eRecibos", "IdBitacora = " & IdBitacora & Filter)
    End Function

    ''' <summary>
    ''' The stamped receipt carries the subsidy of its DO 002 line, and its XML re-imports (AAH, Xml_4_0)
    ''' with its UUID, the employee's name and every line.
    ''' </summary>
    <Fact>
    Public Sub GenerationStampsStoresAndMarksEachReceiptOfTheBatch()
        ' Ticks make the payroll key unique, so the refusal of an already generated key cannot
        ' fire here.
        Dim IdBitacora = ImportBatch("G" & Now.Ticks)
        Generation(IdBitacora).GenerateRecibos()

        ' The rows are read from the store again, so they show the marks GenerateRecibos wrote.
        Dim Batch = Rows(IdBitacora).HeaderTable.Rows.Cast(Of DataRow)()
        Assert.All(Batch, Sub(Row) Assert.Equal(1, CInt(Row("procesado"))))
        ' An employee's rows share one UUID, so two groups mean two distinct stamped receipts.
        Dim Receipts = Batch.GroupBy(Function(Row) Row("UUID").ToString()).ToList()
        Assert.Equal(2, Receipts.Count)
        For Each Receipt In Receipts
            ' The receipt is looked up by its UUID, and the ids the log rows point to must match
            ' it.
            Dim Stored = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_ComprobanteBAL().GetComprobante(Receipt.Key)
            Assert.Equal(CInt(Receipt.First()("ComprobanteId")), Stored.Id)
            Assert.Equal(CInt(Receipt.First()("ComprobanteBookId")), Stored.ComprobanteBookId)
            Assert.Contains("<nomina12:SubsidioAlEmpleo SubsidioCausado=""50.00"" />", Stored.CFDXML)
            Dim FilePath = IO.Path.Combine(IO.Path.GetTempPath(), Receipt.Key & ".xml")
            IO.File.WriteAllText(FilePath, Stored.CFDXML)
            Dim Imported As LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset = Nothing
            ' ImportDocument takes an array of paths and fills Imported.
            Call New LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces.CLS_InterfaceXml().ImportDocument({FilePath}, Imported)
            Dim Lines = Imported.HeaderTable.Rows.Cast(Of DataRow)()
            Assert.Equal({"DP", "DD", "DO"}, Lines.Select(Function(Line) Line("TipoRegistro").ToString()))
            ' Each line has no error, carries the receipt's UUID and has the name built in
            ' ImportBatch, for example "Empleado 2".
            Assert.All(Lines, Sub(Line) Assert.Equal({"", Receipt.Key, "Empleado " & Receipt.First()("NumEmpleado").ToString()}, {Line("ErrorMessage"), Line("UUID"), Line("RazonSocial")}.Select(Function(Value) Value.ToString())))
            ' The last line is the DO record, which carries the subsidy.
            Assert.Equal(50D, CDec(Lines.Last()("SubsidioCausado")))
        Next
        Dim Bitacora = New LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_BitacoraBAL().GetentityObject(IdBitacora)
        Assert.Equal(2, Bitacora.NumRecinosGenerados)
        Assert.True(Bitacora.Completo)
    End Sub

    <Fact>
    Public Sub FailingReceiptIsCountedAndTheRunGoesOn()
        ' The second employee's total doesn't match percepciones minus deducciones: its CFDI can't be built.
        Dim IdBitacora = ImportBatch("F" & Now.Ticks, SecondTotal:="800")

        ' The run goes on past the bad receipt and raises only at its end, counting the failures
        ' and listing each one by its identifier.
        Dim Failed = Assert.Throws(Of Exception)(Sub() Generation(IdBitacora).GenerateRecibos())
        Assert.Contains("Recibos sin generar: 1", Failed.Message)
        Assert.Contains("PEPJ800102AB1: ", Failed.Message)
        ' Distinct is needed because an employee has several rows, and only employee 1's rows may
        ' be marked processed.
        Assert.Equal({"1"}, Rows(IdBitacora, " and procesado = 1").HeaderTable.Rows.Cast(Of DataRow)().Select(Function(Row) Row("NumEmpleado").ToString()).Distinct())
        Dim Bitacora = New LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_BitacoraBAL().GetentityObject(IdBitacora)
        Assert.Equal(1, Bitacora.NumRecinosGenerados)
        Assert.False(Bitacora.Completo)
    End Sub

    <Fact>
    Public Sub BatchWhosePayrollKeyIsAlreadyGeneratedIsRefused()
        Dim Key = "R" & Now.Ticks
        ' Importing the same key twice gives two separate logs.
        Dim First = ImportBatch(Key), Second = ImportBatch(Key)
        Generation(First).GenerateRecibos()

        Dim Refused = Assert.Throws(Of Exception)(Sub() Generation(Second).GenerateRecibos())
        Assert.Contains("ya existe", Refused.Message)
        ' The refused batch keeps every row unprocessed.
        Assert.Empty(Rows(Second, " and procesado = 1").HeaderTable.Rows)
    End Sub
End Class

''' <summary>
''' Issue 11: AAM, the parameters in use (needs no database).
''' </summary>
<Collection("Windows")>
Public Class ParametersScreenTests
    <Fact>
    Public Sub ParametersScreenListsTheOptionKeys()
        Dim Parameters As DataTable = Nothing
        ' Option AAM opens a modal screen; Inspect reads the DataSource of its single grid before
        ' ShownDialogs closes the screen.
        ShownDialogs.Run(Sub() StartTests.Start("USER", "PASS", "AAM"),
                         Sub(Screen) Parameters = CType(Screen.Controls.OfType(Of DevExpress.XtraGrid.GridControl)().Single().DataSource, DataTable))
        Assert.Equal({"Parameter", "Description"}, Parameters.Columns.Cast(Of DataColumn)().Select(Function(Column) Column.ColumnName))
        For Each Key In {"RECIBONET_CHK", "AAA", "AAK", "AAM", "AAS"}
            ' DataTable.Select needs a row for each key whose description is not empty.
            Assert.NotEmpty(Parameters.Select(String.Format("Parameter = '{0}' and Description <> ''", Key)))
        Next
    End Sub
End Class
