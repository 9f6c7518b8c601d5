Imports System.IO
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNET.Forms
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

''' <summary>
''' The generated receipts screen (AAC, xRNC140010) and its XML viewer (xFEC750010): cancelling,
''' reloading, checking at the SAT and viewing stamped receipts of far years only these tests use.
''' </summary>
<Collection("Windows")>
Public Class FindsRecibosTests
    Implements IClassFixture(Of InstallFixture)

    ''' <summary>
    ''' The fixture is only taken so that xUnit builds the shared InstallFixture before this class's
    ''' tests run. Nothing of it is kept.
    ''' </summary>
    Public Sub New(Fixture As InstallFixture)
    End Sub

    ''' <summary>
    ''' Recibo is the pair that CoreTests.AddRecibo returns: index 0 goes to Id and index 1 to
    ''' ComprobanteBookId. OpenAAC matches the same two positions against the grid's ComprobanteId
    ''' and ComprobanteBookId columns.
    ''' </summary>
    Friend Shared Function Stored(Recibo As Integer()) As CLS_ComprobanteInfo
        Return New CLS_ComprobanteBAL().GetComprobante(New CLS_ComprobanteInfo With {.Id = Recibo(0), .ComprobanteBookId = Recibo(1)})
    End Function

    ''' <summary>
    ''' Asks the SAT status service by issuer RFC, receiver RFC, total and UUID, and keeps only the
    ''' Estado text. The cancel test expects "Cancelado" here.
    ''' </summary>
    Private Shared Function EstadoSAT(Info As CLS_ComprobanteInfo) As String
        Return CLS_ComprobanteBAL.GetCfdiStatus(Info.EmisorRFC, Info.ReceptorRfc, Info.Total, Info.UUID).Estado
    End Function

    ''' <summary>
    ''' A control or component of the screen, by its designer name.
    ''' </summary>
    Friend Shared Function Item(Of T)(Owner As Object, Name As String) As T
        ' Looks the name up as an instance property, public or not, because the designer's
        ' controls are reached that way. An unknown name makes GetProperty return Nothing, so
        ' GetValue fails. A control of another type fails in CType.
        Return CType(Owner.GetType().GetProperty(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(Owner), T)
    End Function

    ''' <summary>
    ''' Opens AAC on the month and checks the rows of these receipts.
    ''' </summary>
    Private Shared Function OpenAAC(Anio As Integer, Mes As Integer, ParamArray Recibos As Integer()()) As xRNC140010
        Dim Form As New xRNC140010 With {.ReloadXML = "XML"}
        Form.Show()
        Item(Of DevExpress.XtraEditors.SpinEdit)(Form, "YearSpinEdit").EditValue = Anio
        ' The month combo is zero-based, so Mes 1 selects index 0 and Mes 12 selects index 11.
        Item(Of DevExpress.XtraEditors.ComboBoxEdit)(Form, "MonthComboBoxEdit").SelectedIndex = Mes - 1
        Item(Of DevExpress.XtraEditors.SimpleButton)(Form, "SearchSimpleButton").PerformClick()
        Dim View = Item(Of DevExpress.XtraGrid.Views.Grid.GridView)(Form, "InvoicesGridView")
        ' A row is ticked when both its ComprobanteId and its ComprobanteBookId equal one of the
        ' given pairs.
        For Handle = 0 To View.RowCount - 1
            Dim Row = View.GetDataRow(Handle)
            If Recibos.Any(Function(Recibo) CInt(Row("ComprobanteId")) = Recibo(0) AndAlso CInt(Row("ComprobanteBookId")) = Recibo(1)) Then View.SelectRow(Handle)
        Next
        ' With no pairs, as in the reload test, this demands that nothing is ticked. With pairs,
        ' every receipt must have come back from the search exactly once.
        Assert.Equal(Recibos.Length, Form.TempGridCheckMarksSelection.SelectedCount)
        Return Form
    End Function

    ''' <summary>
    ''' The cancellation motive dialog (xFEC830010) accepted with its default motive, 02.
    ''' </summary>
    Private Shared Sub Accept(Dialog As Form)
        ' Setting DialogResult on a modal dialog closes it, so the motive dialog returns OK with
        ' its controls left as they are.
        Dialog.DialogResult = DialogResult.OK
    End Sub

    <Fact>
    Public Sub Cancel_SendsA40ReceiptToThePAC()
        ' AAE's retry (xRNC140010.Cancelado) on a 4.0 receipt cancelled in the system only.
        Dim Recibo = CoreTests.AddRecibo(2071, 1, "1", 1000D, 100D, Cancelado:=True)
        Dim Rows As New DataTable
        Rows.Columns.Add("Num_Doc", GetType(Integer))
        Rows.Columns.Add("BookId", GetType(Integer))
        Rows.Columns.Add("ResultMessage", GetType(String))
        Rows.Columns.Add("IsCancelledSAT", GetType(Boolean))
        Rows.Columns.Add("CancelledOnSAT", GetType(Date))
        ' Only the two key values are given, so the three result columns start as DBNull.
        Rows.Rows.Add(Recibo(0), Recibo(1))
        ' The grid is on no form. It exists only so the view has a bound row that the check-mark
        ' selection can point at.
        Dim Grid As New DevExpress.XtraGrid.GridControl
        Dim View As New DevExpress.XtraGrid.Views.Grid.GridView
        Grid.MainView = View
        Grid.DataSource = Rows
        View.SelectRow(0)
        Dim Selection As New LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection(View)
        Using Form As New xRNC140010
            ShownDialogs.Run(Sub() Form.Cancelado(Selection), AddressOf Accept)
        End Using
        Assert.Equal("Comprobante CFDI, Serie: N Folio: 11  Cancelado correctamente en el SAT", Rows.Rows(0)("ResultMessage"))
        Assert.Equal("Cancelado", EstadoSAT(Stored(Recibo)))

        ' AAC's cancel on a 4.0 receipt already cancelled in the system sends it again too.
        Recibo = CoreTests.AddRecibo(2071, 1, "2", 500D, 50D, Cancelado:=True)
        Using Form = OpenAAC(2071, 1, Recibo)
            ' Accept answers the motive dialog and DialogResult.Yes answers the screen's question,
            ' as RunCHK in the install tests does.
            ShownDialogs.Run(Sub() Item(Of DevExpress.XtraBars.BarButtonItem)(Form, "CancelBarButtonItem").PerformClick(), AddressOf Accept, DialogResult.Yes)
        End Using
        Assert.Equal("Cancelado", EstadoSAT(Stored(Recibo)))
        ' Stored reads the receipt again, so this checks the flag held after the cancel.
        Assert.True(Stored(Recibo).isCancelledSAT)
    End Sub

    <Fact>
    Public Sub Reload_WithNothingChecked_HidesItsSplash()
        ' The month holds a receipt, yet OpenAAC is given no pairs, so Reload runs with nothing
        ' ticked.
        CoreTests.AddRecibo(2072, 1, "1", 1000D, 100D)
        Using Form = OpenAAC(2072, 1)
            Dim Shown = ShownDialogs.Run(Sub() Item(Of DevExpress.XtraBars.BarButtonItem)(Form, "BarButtonItemReload").PerformClick())
            Assert.Equal({"No se ha seleccionado ninguna Factura para recargar."}, Shown)
            ' Every loading splash on the form must be hidden once the message has been shown.
            Assert.DoesNotContain(Form.Controls.OfType(Of LORVAVEX.EVRERA.Controls.CTRL_LoadingSplash)(), Function(Splash) Splash.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ValidateAtTheSAT_AReceiptWhoseStoredXmlIsEmpty_ClosesTheWaitForm()
        Dim Recibo = CoreTests.AddRecibo(2073, 1, "1", 1000D, 100D)
        ' Copies the stored UUID onto the erecibos row, so the SAT check has a UUID and fails on
        ' the XML alone.
        SqlHelper.ExecuteNonQuery("update erecibos set UUID = @uuid where ComprobanteId = @id and ComprobanteBookId = @book", CONFIG.SystemConnectionString,
                                  New Dictionary(Of String, Object) From {{"@uuid", Stored(Recibo).UUID}, {"@id", Recibo(0)}, {"@book", Recibo(1)}})
        ' Opens the receipt's book by its name and filters on num_doc, so row 0 is this receipt.
        ' Its CFDXML is then emptied.
        Dim Cfds As New CLS_BookDataset(New CLS_Book().GetBookName(Recibo(1)), $"num_doc = {Recibo(0)}")
        Cfds.HeaderTable.Rows(0)("CFDXML") = ""
        Cfds.Save()
        Using Form = OpenAAC(2073, 1, Recibo)
            Dim Shown = ShownDialogs.Run(Sub() Item(Of DevExpress.XtraBars.BarButtonItem)(Form, "ValidaContraSATBarButtonItem").PerformClick())
            ' One message only, prefixed with the failing method's name.
            Assert.StartsWith("ValidateEstatusOnSAT: ", CStr(Assert.Single(Shown)))
            Assert.False(Item(Of DevExpress.XtraSplashScreen.SplashScreenManager)(Form, "SplashScreenManager1").IsSplashFormVisible)
        End Using
    End Sub

    <Fact>
    Public Sub PrintPDF_WithAnXmlWithoutTheStamp_KeepsTheMessage()
        ' Each test uses its own month of 2073, so its receipts stay apart from the other tests'.
        Dim Info = Stored(CoreTests.AddRecibo(2073, 2, "1", 1000D, 100D))
        ' Replaces the XML in memory only with one that has no TimbreFiscalDigital element.
        ' PrintPDF must throw with exactly this message.
        Info.CFDXML = "<Comprobante Version=""4.0"" Total=""900""><Emisor Rfc=""EKU9003173C9""/></Comprobante>"
        Using Form As New xRNC140010
            Dim Failure = Assert.ThrowsAny(Of Exception)(Sub() Form.PrintPDF(Info, "Impresora", 1))
            Assert.Equal("El xml no contiene el Timbre Fiscal Digital", Failure.Message)
        End Using
    End Sub

    <Fact>
    Public Sub XmlViewer_KeepsTheShownFileUntilItCloses_AndViewXMLShowsTheStringGiven()
        Dim Info = Stored(CoreTests.AddRecibo(2073, 3, "1", 1000D, 100D))
        ' Reads the private _fileName by reflection on each call, because its value is compared
        ' before and after ViewXML.
        Dim FileName = Function(Viewer As xFEC750010) CStr(GetType(xFEC750010).GetField("_fileName", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Viewer))
        Dim Shown As String
        Using Viewer As New xFEC750010(Info)
            Viewer.Show()
            Assert.True(File.Exists(FileName(Viewer)))
            Dim Controls = Viewer.Controls.Count
            Viewer.ViewXML("<Otro Valor=""1""/>")
            ' ViewXML must reuse the viewer's controls rather than add new ones.
            Assert.Equal(Controls, Viewer.Controls.Count)
            ' The name is read after ViewXML, because that is the file that now holds the new XML.
            Shown = FileName(Viewer)
            Assert.Contains("Otro", File.ReadAllText(Shown))
            Viewer.Close()
        End Using
        ' Once the viewer has closed, the file it showed has been deleted.
        Assert.False(File.Exists(Shown))
    End Sub
End Class
