Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.Satelites.ReciboNET

''' <summary>
''' Issue 5: the screens on the DevExpress stand-in (grid, ribbon items, wait form).
''' </summary>
Public Class DevExpressTests

    Private Shared Function Find(Of T As Control)(ByVal Parent As Control) As IEnumerable(Of T)
        Return Parent.Controls.OfType(Of T)().Concat(Parent.Controls.Cast(Of Control)().SelectMany(Function(Child) Find(Of T)(Child)))
    End Function

    Private Shared Sub Click(ByVal Screen As Form, ByVal ItemName As String)
        Find(Of DevExpress.XtraBars.Ribbon.RibbonControl)(Screen).Single().Items.Single(Function(Item) Item.Name = ItemName).PerformClick()
    End Sub

    ''' <summary>
    ''' The log screen (xRNC110010) lists batches newest first, as its designer sorts them; after its
    ''' Buscar button the find panel keeps only the batches whose shown text matches.
    ''' </summary>
    <Fact>
    Public Sub LogGridFindsBatchesNewestFirst()
        Using Screen As New xRNC110010()
            Dim Log As New DataTable()
            Log.Columns.Add("Id", GetType(Integer))
            Log.Columns.Add("FechaImportacion", GetType(Date))
            Log.Columns.Add("NombreArchivo")
            Log.Rows.Add(1, #7/1/2016#, "nomina_julio.xls")
            Log.Rows.Add(2, #8/1/2016#, "aguinaldo.txt")
            Log.Rows.Add(3, #9/1/2016#, "nomina_septiembre.xls")
            Dim Grid = Find(Of GridControl)(Screen).Single()
            Grid.DataSource = Log
            Dim View = CType(Grid.MainView, GridView)
            Assert.Equal({3, 2, 1}, Enumerable.Range(0, View.RowCount).Select(Function(Row) CInt(View.GetRowCellValue(Row, "Id"))))

            Click(Screen, "SearchBarButtonItem")
            Find(Of TextBox)(Grid).Single().Text = "NOMINA"

            Assert.Equal(2, View.RowCount)
            Assert.Equal("nomina_septiembre.xls", View.GetDataRow(0)("NombreArchivo"))
            Assert.Equal(1, View.GetRowCellValue(1, "Id"))
        End Using
    End Sub

    ''' <summary>
    ''' Vista Previa on the log screen runs its handler, which opens the print preview of the grid with its pages.
    ''' </summary>
    <Fact>
    Public Sub PreviewButtonOpensThePrintPreview()
        Using Screen As New xRNC110010()
            Dim Before = Application.OpenForms.Cast(Of Form)().ToList()
            Click(Screen, "PreviewBarButtonItem")
            Dim Preview = Application.OpenForms.Cast(Of Form)().Except(Before).Single()
            Assert.NotEmpty(Find(Of PictureBox)(Preview))
            Preview.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The program's wait form (WaitForm1) is shown with its caption and closed by its manager.
    ''' </summary>
    <Fact>
    Public Sub WaitFormShowsItsCaptionAndCloses()
        Using Screen As New xRNC110010(), Splash As New DevExpress.XtraSplashScreen.SplashScreenManager(Screen, GetType(WaitForm1), True, True)
            Splash.ShowWaitForm()
            Splash.SetWaitFormCaption("Exportando XML 5")
            Assert.True(Splash.IsSplashFormVisible)
            Dim Wait = Application.OpenForms.OfType(Of WaitForm1)().Single(Function(Form) Find(Of DevExpress.XtraWaitForm.ProgressPanel)(Form).Single().Caption = "Exportando XML 5")

            Splash.CloseWaitForm()
            Assert.False(Splash.IsSplashFormVisible)
            Assert.DoesNotContain(Wait, Application.OpenForms.OfType(Of WaitForm1)())
        End Using
    End Sub
End Class
