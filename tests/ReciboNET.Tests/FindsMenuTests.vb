''' <summary>
''' The menu's report screens: the tax report (AAP, xRNC200010).
''' </summary>
<Collection("Windows")>
Public Class FindsMenuTests

    ''' <summary>
    ''' Opening the tax report while its year query fails (here its database can't be reached) tells the
    ''' user why the year list is empty.
    ''' </summary>
    <Fact>
    Public Sub TaxReportTellsWhyItsYearsFailedToLoad()
        Dim Main As String = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = New Npgsql.NpgsqlConnectionStringBuilder(Main) With {.Database = "recibonet_missing"}.ConnectionString
        Try
            Dim Shown = ShownDialogs.Run(Sub() Call New LORVAVEX.MINETRA.Satelites.ReciboNET.Classes.CLS_MenuOption("AAP").PerformOption())
            Assert.Contains("recibonet_missing", CStr(Shown.OfType(Of String)().Single()))
            Assert.IsType(Of LORVAVEX.MINETRA.Satelites.ReciboNET.Forms.xRNC200010)(Shown.Last())
        Finally
            LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString = Main
        End Try
    End Sub
End Class
