Imports System.IO
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

<CollectionDefinition("Install", DisableParallelization:=True)>
Public Class InstallCollection
End Class

''' <summary>
''' Issue 6: the module's install (menu options RECIBONET_CHK, on a database of its own, and CHKAUTO),
''' the receipt's amount in words and the licence check. They change the program's connection string
''' and Projects.sys, so they run alone.
''' </summary>
<Collection("Install")>
Public Class InstallTests

    ''' <summary>
    ''' Runs the option as the program does, answering Yes to its question; returns the texts of
    ''' the other message boxes it shows.
    ''' </summary>
    Private Shared Function RunCHK() As List(Of String)
        Dim Shown = ShownDialogs.Run(Sub() Call New LORVAVEX.MINETRA.Satelites.ReciboNET.Classes.CLS_MenuOption("RECIBONET_CHK").PerformOption(), Answer:=DialogResult.Yes)
        Assert.StartsWith("Con este proceso", CStr(Shown(0)))
        Return Shown.Skip(1).Select(Function(Text) CStr(Text)).ToList()
    End Function

    ''' <summary>
    ''' Every table of the database with its number of rows and columns.
    ''' </summary>
    Private Shared Function Snapshot() As String
        Dim Result As New Text.StringBuilder
        For Each Table As DataRow In SqlHelper.ExecuteDatatable("select table_name, count(*) from information_schema.columns where table_schema = 'public' group by table_name order by table_name", CONFIG.SystemConnectionString).Rows
            Result.AppendFormat("{0}({1}):{2} ", Table(0), Table(1), SqlHelper.ExecuteScalar("select count(*) from " & CStr(Table(0)), CONFIG.SystemConnectionString))
        Next
        Return Result.ToString()
    End Function

    <Fact>
    Public Sub RecibonetCHK_OnAnEmptyDatabase_CreatesTheTablesAndMenus_AndASecondRunChangesNothing()
        Dim Main As String = CONFIG.SystemConnectionString
        ' One database per test run: runs at the same time on this server don't meet.
        Dim Fresh As New Npgsql.NpgsqlConnectionStringBuilder(Main) With {.Database = "recibonet_install" & Process.GetCurrentProcess().Id}
        ' The stand-in schema files, as stubs/db/setup.sh loads them into a new database.
        Dim Folder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(Folder.FullName, "stubs", "db"))
            Folder = Folder.Parent
        Loop
        SqlHelper.ExecuteNonQuery("drop database if exists " & Fresh.Database & " with (force)", Main)
        SqlHelper.ExecuteNonQuery("create database " & Fresh.Database, Main)
        Using Connection As New Npgsql.NpgsqlConnection(Fresh.ConnectionString)
            Connection.Open()
            For Each Script In Directory.GetFiles(Path.Combine(Folder.FullName, "stubs", "db"), "*.sql").OrderBy(Function(f) f, StringComparer.Ordinal)
                Call New Npgsql.NpgsqlCommand(File.ReadAllText(Script), Connection).ExecuteNonQuery()
            Next
        End Using
        CONFIG.SystemConnectionString = Fresh.ConnectionString
        Try
            Dim Messages As String = String.Join(vbLf, RunCHK())
            Assert.True(Messages = "Proceso terminado.", Messages)
            For Each Book In {"eRecibos", "eBitacora", "eTipoNominas"}
                Assert.NotNull(New CLS_BookDataset(Book).HeaderTable)
            Next
            Assert.Equal(1, CInt(SqlHelper.ExecuteScalar("select count(*) from estuder_menu where owner = 'ReciboNET' and arguments = '&USR &PASS RECIBONET_CHK'", CONFIG.SystemConnectionString)))
            ' The ribbon's Reportes group links the menu options by caption.
            Assert.Equal(5, CInt(SqlHelper.ExecuteScalar("select count(*) from estuder_ribbon r join estuder_ribbon g on g.id = r.parentid where g.descripcion = 'Reportes' and r.itemtype = 2 and r.menuoptionid > 0", CONFIG.SystemConnectionString)))
            Assert.NotNull(New CLS_ReportBAL().GetReport("ReciboNomina"))
            ' An old receipt without version or payroll type keeps its key: the next run only cuts its suffix.
            SqlHelper.ExecuteNonQuery("insert into erecibos (clavenomina) values ('Q1-OLD')", CONFIG.SystemConnectionString)
            Dim First As String = Snapshot()

            Messages = String.Join(vbLf, RunCHK())
            Assert.True(Messages = "Proceso terminado.", Messages)
            Assert.Equal(First, Snapshot())
            Assert.Equal("Q1-", SqlHelper.ExecuteScalar("select clavenomina from erecibos", CONFIG.SystemConnectionString))
        Finally
            CONFIG.SystemConnectionString = Main
            SqlHelper.ExecuteNonQuery("drop database " & Fresh.Database & " with (force)", Main)
        End Try
    End Sub

    ''' <summary>
    ''' Option CHKAUTO runs the install unattended for the suite's installer, which serves the local
    ''' pipe "ConnectionServer" and reads the progress; the program ends when it is done.
    ''' </summary>
    <Fact>
    Public Sub CHKAUTO_ReportsTheInstallProgressToTheInstallersPipe()
        Using Installer As New Pipes.NamedPipeServerStream("ConnectionServer", Pipes.PipeDirection.In)
            Dim Program As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReciboNET.exe")
            Using Running = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" USER PASS CHKAUTO", Program)) With {.UseShellExecute = False})
                Assert.True(Installer.WaitForConnectionAsync().Wait(TimeSpan.FromMinutes(2)))
                Dim Messages As String = New StreamReader(Installer, Text.Encoding.ASCII).ReadToEnd()
                Running.WaitForExit()
                Assert.DoesNotContain("[ERROR]", Messages)
                Assert.EndsWith("[PROGRESS]100", Messages)
            End Using
        End Using
    End Sub

    <Theory>
    <InlineData(1250.5, "MIL DOSCIENTOS CINCUENTA PESOS 50/100 M.N.")>
    <InlineData(1, "UN PESO 00/100 M.N.")>
    <InlineData(15.07, "QUINCE PESOS 07/100 M.N.")>
    <InlineData(101.99, "CIENTO UN PESOS 99/100 M.N.")>
    <InlineData(21345.1, "VEINTIUN MIL TRESCIENTOS CUARENTA Y CINCO PESOS 10/100 M.N.")>
    <InlineData(2000000, "DOS MILLONES DE PESOS 00/100 M.N.")>
    <InlineData(1234567.89, "UN MILLON DOSCIENTOS TREINTA Y CUATRO MIL QUINIENTOS SESENTA Y SIETE PESOS 89/100 M.N.")>
    Public Sub NumeroALetra_WritesTheAmountAsTheReceiptPrintsIt(Amount As Double, Words As String)
        Assert.Equal(Words, Functions.NumeroALetra(Amount))
    End Sub

    ''' <summary>
    ''' The Cancelanet connection (xRNC190010) looks the project up in Projects.sys first; a
    ''' project that isn't there is asked of the licence service, which refuses.
    ''' </summary>
    <Fact>
    Public Sub ConnectionCancelanet_ProjectNotInProjectsSys_TheLicenceServiceRefuses()
        Dim ProjectsSys As String = Path.Combine(Environment.CurrentDirectory, "Projects.sys")
        Dim Local As New Npgsql.NpgsqlConnectionStringBuilder(CONFIG.SystemConnectionString)
        File.WriteAllText(ProjectsSys, String.Format("# Id|ConfigurationName|LicenseSerial|LicenseObjectId|EbookServer|EbookUser|EbookPassword|EbookDatabase{0}61|Cancelanet|S1|O1|{1}|{2}|{3}|recibonet_cancelanet{0}", vbLf, Local.Host, Local.Username, Local.Password))
        Try
            Using Screen As New LORVAVEX.MINETRA.Satelites.ReciboNET.Forms.xRNC190010
                Assert.Contains("database=recibonet_cancelanet", Screen.ConnectionCancelanet(61))
                Dim Refused = Assert.Throws(Of Exception)(Function() Screen.ConnectionCancelanet(62))
                Assert.Contains("licence service not available", Refused.Message)
            End Using
        Finally
            File.Delete(ProjectsSys)
        End Try
    End Sub
End Class

''' <summary>
''' Issue 6: book records as the screens save and read them.
''' </summary>
Public Class BookDatasetTests
    Implements IClassFixture(Of InstallFixture)

    Public Sub New(Fixture As InstallFixture)
    End Sub

    ''' <summary>
    ''' A payroll type added in the book editor (xEBC110014 saves through CLS_BookDataset) is in the
    ''' list the import screens reload.
    ''' </summary>
    <Fact>
    Public Sub SavedRecord_ReadsBack_ThroughThePayrollTypesList()
        Dim Name As String = "Tipo " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Book As New CLS_BookDataset("eTipoNominas")
        Book.HeaderTable.Rows.Add()("Name") = Name
        Assert.Equal(1, Book.Save())
        Assert.Contains(Name, New CLS_TipoNominaBAL().GetEntityObjects().Rows.Cast(Of DataRow).Select(Function(Tipo) CStr(Tipo("Name"))))
    End Sub

    ''' <summary>
    ''' New records take the book's next document numbers; changed and deleted records are written
    ''' back by their key.
    ''' </summary>
    <Fact>
    Public Sub Save_NumbersNewRecords_AndWritesChangesAndDeletions()
        Dim Names = {"A " & Guid.NewGuid().ToString("N"), "B " & Guid.NewGuid().ToString("N")}
        Dim Book As New CLS_BookDataset("eTipoNominas", "1 = 0")
        For Each Name In Names
            Book.HeaderTable.Rows.Add()("Name") = Name
        Next
        Book.Save()
        Assert.Equal(CInt(Book.HeaderTable.Rows(0)("NUM_DOC")) + 1, CInt(Book.HeaderTable.Rows(1)("NUM_DOC")))

        Dim Saved As New CLS_BookDataset("eTipoNominas", String.Format("Name in ('{0}', '{1}')", Names(0), Names(1)))
        Saved.HeaderTable.Rows(0)("Name") = Names(0) & " 2"
        Saved.HeaderTable.Rows(1).Delete()
        Assert.Equal(2, Saved.Save())
        Assert.Equal({Names(0) & " 2"}, New CLS_BookDataset("eTipoNominas", String.Format("Name like '{0}%' or Name = '{1}'", Names(0), Names(1))).HeaderTable.Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row("Name"))))
    End Sub
End Class
