Imports System.IO
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNET
Imports NPOI.HSSF.UserModel

''' <summary>
''' The import screens as the user drives them: the XML import's error list (CTRL_ImportXml), AAA's
''' Excel template download (xRNC130010) and the conciliation of an Excel list of employees with the
''' receipts of a payment date (xRNC170010).
''' </summary>
<Collection("Windows")>
Public Class FindsImportTests
    Implements IClassFixture(Of InstallFixture)

    ''' <summary>
    ''' Each test instance works in the same temp folder; Directory.CreateDirectory does nothing
    ''' when the folder already exists.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "FindsImportTests")

    Public Sub New(Fixture As InstallFixture)
        Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>
    ''' Answers an open-file dialog with these files, as the user picking them does.
    ''' </summary>
    Private Shared Function Choose(ParamArray Files() As String) As Action(Of Form)
        ' Types into the dialog's only empty ComboBox and clicks Open. A single file goes in bare,
        ' while several are quoted and joined by spaces, as in "a.xml" "b.xml".
        Return Sub(Dialog)
                   Dialog.Controls.OfType(Of ComboBox)().Single(Function(Box) Box.Text = "").Text = If(Files.Length = 1, Files(0), String.Join(" ", Files.Select(Function(File) """" & File & """")))
                   Dialog.Controls.OfType(Of Button)().Single(Function(Button) Button.Text = "Open").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub XmlImportWithoutErrorsAfterOneWithErrorsIsReportedCorrect()
        Using Import As New CTRL_ImportXml
            Dim ds As CLS_BookDataset = Nothing
            ' The first import uses a bad RFC and leaves an error behind. ds starts as Nothing and
            ' is read after the second import, so GetXmlFiles fills it through its argument.
            ShownDialogs.Run(Sub() Import.GetXmlFiles(ds, "Xml_3_2"), Choose(ImportersTests.XmlReceipt(Folder, "2", "RFC MAL")))

            Dim Shown = ShownDialogs.Run(Sub() Import.GetXmlFiles(ds, "Xml_3_2"), Choose(ImportersTests.XmlReceipt(Folder, "1", "PEPJ800101AB1")))
            Assert.Contains("El archivo que importo se proceso correctamente.", Shown)
            ' The second import's log entry must have no error, showing that the first import's
            ' failure did not carry over.
            Assert.False(New CLS_BitacoraBAL().GetentityObject(CInt(ds.HeaderTable.Rows(0)("IdBitacora"))).HasError)
        End Using
    End Sub

    <Fact>
    Public Sub ExcelTemplateDownloadCancelledWritesNothing()
        ' File.Delete does not throw when the file is missing. Deleting first means a later file
        ' could only come from this run.
        File.Delete("LayoutNomina.xls")
        Using Screen As New xRNC130010
            Dim Shown = ShownDialogs.Run(Sub() FindsRecibosTests.Item(Of DevExpress.XtraBars.BarButtonItem)(Screen, "DownloadExcelBarButtonItem").PerformClick())
            ' The single dialog shown is left unanswered, which cancels the download, so no
            ' template must be written.
            Assert.IsAssignableFrom(Of Form)(Assert.Single(Shown))
        End Using
        Assert.False(File.Exists("LayoutNomina.xls"))
    End Sub

    ''' <summary>
    ''' A stamped receipt of the day as eRecibos keeps it.
    ''' </summary>
    Private Shared Sub AddReceipt(Fecha As Date, NumEmpleado As String, Total As Decimal)
        ' The filter "1 = 0" loads no rows, only the eRecibos columns, so that a new row can be
        ' added and saved.
        Dim Recibos As New CLS_BookDataset("eRecibos", "1 = 0")
        Dim Recibo As DataRow = Recibos.HeaderTable.Rows.Add()
        Recibo("NumEmpleado") = NumEmpleado
        Recibo("FechaPago") = Fecha
        Recibo("Total") = Total
        Recibo("procesado") = 1
        ' Taking the ticks mod 1,000,000,000 keeps the value within Integer range, so CInt cannot
        ' overflow.
        Recibo("ComprobanteId") = CInt(DateTime.Now.Ticks Mod 1000000000)
        Recibo("ComprobanteBookId") = 0
        Recibos.Save()
    End Sub

    ''' <summary>
    ''' An .xls whose first sheet holds these rows, the first being the header.
    ''' </summary>
    Private Function Workbook(Name As String, ParamArray Rows()() As String) As String
        ' HSSFWorkbook writes the old .xls format, and every cell is written as text.
        Dim FilePath = Path.Combine(Folder, Name & ".xls")
        Dim Book As New HSSFWorkbook()
        Dim Sheet = Book.CreateSheet("Trabajadores")
        For Index = 0 To Rows.Length - 1
            Dim Row = Sheet.CreateRow(Index)
            For Column = 0 To Rows(Index).Length - 1
                Row.CreateCell(Column).SetCellValue(Rows(Index)(Column))
            Next
        Next
        Using Stream = File.Create(FilePath)
            Book.Write(Stream)
        End Using
        Return FilePath
    End Function

    ''' <summary>
    ''' The conciliation's rows as "employee, receipt found, duplicate".
    ''' </summary>
    Private Shared Function Conciliated(Screen As xRNC170010) As IEnumerable(Of String)
        ' Reads each grid row's three properties by reflection and joins them. For example,
        ' employee 1's second receipt gives "1 True True".
        Return CType(FindsRecibosTests.Item(Of DevExpress.XtraGrid.GridControl)(Screen, "GridControl1").DataSource, Collections.IList).Cast(Of Object)().Select(
            Function(Row) String.Join(" ", {"Num_Empleado", "ExistRecibo", "Duplicado"}.Select(Function(Name) Row.GetType().GetProperty(Name).GetValue(Row).ToString())))
    End Function

    <Fact>
    Public Sub ConciliationRunAgainOrForAnotherDateShowsOnlyThatDatesReceipts()
        ' Clearing the year first keeps receipts from earlier runs out of the counts.
        CoreTests.ClearYear(2086)
        ' Employee 1 has two receipts on the 15th, employee 2 one; on the 16th only employee 2 has one.
        AddReceipt(New Date(2086, 3, 15), "1", 1000D)
        AddReceipt(New Date(2086, 3, 15), "1", 1000D)
        AddReceipt(New Date(2086, 3, 15), "2", 500D)
        AddReceipt(New Date(2086, 3, 16), "2", 500D)
        Dim List = Workbook("Trabajadores", {"CLAVE_TRABAJADOR", "TOTAL"}, {"1", "1000"}, {"2", "500"})
        Using Screen As New xRNC170010
            Screen.Show()
            ' Clicking the ButtonEdit opens the open-file dialog, which is answered with the
            ' workbook just written.
            ShownDialogs.Run(Sub() FindsRecibosTests.Item(Of DevExpress.XtraEditors.ButtonEdit)(Screen, "ButtonEdit1").PerformClick(New DevExpress.XtraEditors.Controls.EditorButton()), Choose(List))
            Dim Conciliar = FindsRecibosTests.Item(Of DevExpress.XtraBars.BarButtonItem)(Screen, "ConciliarBarButtonItem")
            FindsRecibosTests.Item(Of DevExpress.XtraEditors.DateEdit)(Screen, "DateEdit1").EditValue = New Date(2086, 3, 15)

            ' Conciliating twice must give the same three rows: employee 1's second receipt on the
            ' 15th is flagged Duplicado, and no rows pile up.
            For Click = 1 To 2
                Assert.Empty(ShownDialogs.Run(Sub() Conciliar.PerformClick()))
                Assert.Equal({"1 True False", "2 True False", "1 True True"}, Conciliated(Screen))
            Next

            FindsRecibosTests.Item(Of DevExpress.XtraEditors.DateEdit)(Screen, "DateEdit1").EditValue = New Date(2086, 3, 16)
            Assert.Empty(ShownDialogs.Run(Sub() Conciliar.PerformClick()))
            ' On the 16th only employee 2 has a receipt, so employee 1 shows as not found and no
            ' earlier rows remain.
            Assert.Equal({"1 False False", "2 True False"}, Conciliated(Screen))
        End Using
    End Sub

    <Fact>
    Public Sub ConciliationListThatCannotBeReadIsReported()
        ' A readable workbook whose columns have other names than the expected header.
        Dim NoColumns = Workbook("SinColumnas", {"EMPLEADO", "IMPORTE"}, {"1", "1000"})
        Dim NotAWorkbook = Path.Combine(Folder, "Texto.xls")
        ' Plain text saved with an .xls extension, which cannot be read as a workbook.
        File.WriteAllText(NotAWorkbook, "no es un libro de Excel")
        For Each List In {NoColumns, NotAWorkbook}
            Using Screen As New xRNC170010
                Screen.Show()
                Dim Shown = ShownDialogs.Run(Sub() FindsRecibosTests.Item(Of DevExpress.XtraEditors.ButtonEdit)(Screen, "ButtonEdit1").PerformClick(New DevExpress.XtraEditors.Controls.EditorButton()), Choose(List))
                ' Besides the file dialog, one more dialog must show a text message, and the
                ' cursor must be back to Default after the failure.
                Assert.Equal(2, Shown.Count)
                Assert.IsType(Of String)(Shown(1))
                Assert.Equal(Cursors.Default, Screen.Cursor)
            End Using
        Next
    End Sub
End Class
