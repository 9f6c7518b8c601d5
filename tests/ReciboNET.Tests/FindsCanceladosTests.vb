Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

''' <summary>
''' The cancelled receipts' preview (AAE, xRNC160010) and the Guardata sending
''' (Classes.CLS_Interface2Guardata).
''' </summary>
<Collection("Windows")>
Public Class FindsCanceladosTests
    Implements IClassFixture(Of InstallFixture)

    ''' <summary>
    ''' Empty constructor; the InstallFixture parameter has xUnit prepare the install before these
    ''' tests.
    ''' </summary>
    Public Sub New(Fixture As InstallFixture)
    End Sub

    <Fact>
    Public Sub Preview_OfReceiptsFromTwoBooks_GivesEachBookItsOwnIds()
        ' Cancelled receipts of two months: each month's CFDIs are kept in a book of their own.
        Dim Febrero As Integer() = CoreTests.AddRecibo(2083, 2, "1", 1000D, 100D, Cancelado:=True)
        ' Receipts of different months land in different books, which the next assert checks.
        ' Their ids alone could therefore repeat across books.
        Dim Marzo As Integer() = CoreTests.AddRecibo(2083, 3, "2", 500D, 50D, Cancelado:=True)
        Assert.NotEqual(Febrero(1), Marzo(1))

        Dim Printed As New List(Of String)
        Using Screen As New LORVAVEX.MINETRA.Satelites.ReciboNET.xRNC160010
            ' Show raises the form's Load before the grid rows are read.
            Screen.Show()
            Dim View = FindsRecibosTests.Item(Of DevExpress.XtraGrid.Views.Grid.GridView)(Screen, "GridView1")
            For Handle = 0 To View.RowCount - 1
                Dim Row = CType(View.GetRow(Handle), DataRowView)
                For Each Recibo In {Febrero, Marzo}
                    ' A row is selected only when both num_doc and BookId match, because the id
                    ' alone does not tell the books apart.
                    If CInt(Row("num_doc")) = Recibo(0) AndAlso CInt(Row("BookId")) = Recibo(1) Then View.SelectRow(Handle)
                Next
            Next
            Assert.Equal(2, View.SelectedRowsCount)
            ' Each report shown is the PDF the report stand-in wrote, listing its parameters.
            Dim Shown = ShownDialogs.Run(Sub() FindsRecibosTests.Item(Of DevExpress.XtraBars.BarButtonItem)(Screen, "ViewBarButtonItem").PerformClick(),
                                         Sub(Form) Printed.Add(IO.File.ReadAllText(IO.Path.Combine(Environment.CurrentDirectory, "eFactTMP", "RPT", "ReciboNomina.pdf"), Text.Encoding.GetEncoding("ISO-8859-1"))))
            Assert.All(Shown, Sub(Form) Assert.IsAssignableFrom(Of Windows.Forms.Form)(Form))
        End Using

        ' The regex takes the comma-separated ComprobanteId list and the ComprobanteBookId from
        ' each report and joins them as "id|book", for example "12|3". Sorting makes the result
        ' independent of the order the reports ran in.
        Dim Runs = Printed.Select(Function(Pdf) Text.RegularExpressions.Regex.Match(Pdf, "@ComprobanteId = ([0-9,]*)\) '\n\(@ComprobanteBookId = ([0-9]*)\)")).
                           Select(Function(Found) Found.Groups(1).Value & "|" & Found.Groups(2).Value).OrderBy(Function(Run) Run)
        ' One report per book, each listing only that book's own id.
        Assert.Equal({$"{Febrero(0)}|{Febrero(1)}", $"{Marzo(0)}|{Marzo(1)}"}.OrderBy(Function(Run) Run), Runs)
    End Sub

    <Fact>
    Public Sub StartImportation_LogsAMissingInvoiceUnderItsOwnEntry_NotThePreviousIdentifiers()
        Dim Sent As CLS_ComprobanteInfo = FindsRecibosTests.Stored(CoreTests.AddRecibo(2083, 4, "3", 900D, 90D))
        Dim Missing As String = Guid.NewGuid().ToString()
        ' The highest log id before the run, or 0 on an empty table. Only entries above it belong
        ' to this import.
        Dim LastEntry = SqlHelper.ExecuteScalar("select coalesce(max(id), 0) from gbitacora", CONFIG.SystemConnectionString)

        Dim Counter As Integer
        Dim Failed As Hashtable
        Using Splash As New DevExpress.XtraSplashScreen.SplashScreenManager(Nothing, Nothing, False, False)
            ' UUIDs are passed joined by ";". Counter is filled through its argument, and the
            ' returned table holds the UUIDs that failed.
            Failed = New LORVAVEX.MINETRA.Satelites.ReciboNET.Classes.CLS_Interface2Guardata().StartImportation($"{Sent.UUID};{Missing}", CONFIG.SystemConnectionString, Splash, "Clientes", Counter)
        End Using

        Assert.Equal(1, Counter)
        Assert.Equal({Missing}, Failed.Keys.Cast(Of String)())
        Dim Entries = SqlHelper.ExecuteDatatable("select idgmaestra, filename, message from gbitacora where id > @id order by id", CONFIG.SystemConnectionString,
                                                 New Dictionary(Of String, Object) From {{"@id", LastEntry}}).Rows.Cast(Of DataRow)().ToList()
        Assert.Equal(2, Entries.Count)
        Assert.True(CInt(Entries(0)("idgmaestra")) > 0)
        ' The second entry, for the missing UUID, must carry idgmaestra 0 and an empty file name,
        ' not the identifiers of the entry logged before it.
        Assert.Equal({"0", "", "No se ha podido obtener la información del comprobante."}, {Entries(1)("idgmaestra"), Entries(1)("filename"), Entries(1)("message")}.Select(Function(Value) Convert.ToString(Value)))
    End Sub
End Class
