Imports System.IO
Imports System.Windows.Forms
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

''' <summary>
''' Issue 4: the program's data access on the stand-in database, its install transaction and its
''' background steps. They change the program's connection string, so they run with the install tests.
''' </summary>
<Collection("Install")>
Public Class DataAccessTests

    ''' <summary>
    ''' Runs Body on a fresh database holding the compatibility objects and the given tables, with the
    ''' program's connection string pointing at it.
    ''' </summary>
    Private Shared Sub OnFreshDatabase(Tables As String, Body As Action)
        Dim Main As String = CONFIG.SystemConnectionString
        Dim Fresh As New Npgsql.NpgsqlConnectionStringBuilder(Main) With {.Database = "recibonet_datatest", .Pooling = False}
        Dim Folder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(Folder.FullName, "stubs", "db"))
            Folder = Folder.Parent
        Loop
        SqlHelper.ExecuteNonQuery("drop database if exists recibonet_datatest with (force)", Main)
        SqlHelper.ExecuteNonQuery("create database recibonet_datatest", Main)
        SqlHelper.ExecuteNonQuery(File.ReadAllText(Path.Combine(Folder.FullName, "stubs", "db", "00_compat.sql")) & Tables, Fresh.ConnectionString)
        CONFIG.SystemConnectionString = Fresh.ConnectionString
        Try
            Body()
        Finally
            CONFIG.SystemConnectionString = Main
        End Try
    End Sub

    ''' <summary>
    ''' The main menu's "Solucion al BookDataSet" (xRNM100010), answering Yes: of two receipts sharing
    ''' num_doc, the one whose CFDI isn't in its book is reset and its IdBitacora shown; then every
    ''' num_doc takes its cve_enc.
    ''' </summary>
    <Fact>
    Public Sub DuplicateNumDocFix_ResetsTheUnstampedReceipt_AndRenumbers()
        OnFreshDatabase("create table erecibos (num_doc int, cve_enc int, idbitacora int, procesado int, comprobanteid int, comprobantebookid int, rfc varchar(13), serie varchar(10), series_folios varchar(30));
                         insert into erecibos values (1, 1, 10, 1, 3, 7, 'AAA010101AAA', 'A', 'A15'), (1, 2, 11, 1, 4, 7, 'BBB010101BBB', 'A', 'A16'), (5, 3, 12, 0, 0, 0, 'CCC010101CCC', 'A', '');
                         create table dbenc7 (num_doc int, receptorrfc varchar(13), folioseries varchar(10), folionumber int);
                         insert into dbenc7 values (3, 'AAA010101AAA', 'A', 15);",
            Sub()
                Dim Shown As List(Of Object)
                Using Menu As New LORVAVEX.MINETRA.Satelites.ReciboNET.xRNM100010
                    Shown = ShownDialogs.Run(Sub() Menu.GetType().GetMethod("BarButtonItem1_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Menu, {Nothing, Nothing}), Answer:=DialogResult.Yes)
                End Using
                Assert.StartsWith("Con este proceso", CStr(Shown(0)))
                Assert.Equal({"11"}, Shown.Skip(1).Select(Function(Text) CStr(Text).Trim()))
                Dim Rows = SqlHelper.ExecuteDatatable("select cve_enc, num_doc, procesado, comprobanteid, comprobantebookid from erecibos order by cve_enc", CONFIG.SystemConnectionString).Rows
                Assert.Equal({"1 1 1 3 7", "2 2 0 0 0", "3 3 0 0 0"}, Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
            End Sub)
    End Sub

    ''' <summary>
    ''' The install's transaction as CLS_ReciboNet.ExecuteAssemblyBookStructure holds it: 003 sets
    ''' EVRERA's SqlHelper.CHKConnections, the steps run through PROCNASA's SqlHelper, and a failing step
    ''' rolls back the ones before it.
    ''' </summary>
    <Fact>
    Public Sub InstallTransaction_AFailingStepRollsBackTheEarlierOnes()
        OnFreshDatabase("create table etiponominas (name varchar(50));",
            Sub()
                Dim sqlCn As New LORVAVEX.EVRERA.Clases.CLS_CHKConnections()
                sqlCn.StartConnectionsAndTransactions()
                Assert.True(sqlCn.GetType().GetProperties().All(Function(p) p.GetValue(sqlCn) IsNot Nothing))
                LORVAVEX.EVRERA.DataAccess.SqlHelper.CHKConnections = sqlCn
                Try
                    SqlHelper.ExecuteNonQuery("insert into etiponominas values ('Ordinaria')", CONFIG.SystemConnectionString)
                    SqlHelper.ExecuteNonQuery("create table [eBitacora] (id int)", CONFIG.SystemConnectionString)
                    SqlHelper.ExecuteNonQuery("insert into etiponominas values (1 / 0)", CONFIG.SystemConnectionString)
                    sqlCn.CloseWithCommit()
                Catch ex As Exception
                    If SqlHelper.CHKConnections IsNot Nothing Then sqlCn.CloseWithRollBack()
                End Try
                Assert.Null(SqlHelper.CHKConnections)
                Assert.Equal(0L, SqlHelper.ExecuteScalar("select count(*) from etiponominas", CONFIG.SystemConnectionString))
                Assert.Equal(0L, SqlHelper.ExecuteScalar("select count(*) from information_schema.tables where table_name = 'ebitacora'", CONFIG.SystemConnectionString))
            End Sub)
    End Sub

    ''' <summary>
    ''' As on SQL Server, a failing statement that a step catches undoes only itself: the steps after
    ''' it still run in the install's transaction and the commit keeps them.
    ''' </summary>
    <Fact>
    Public Sub InstallTransaction_AStatementCaughtByItsStep_LeavesTheTransactionUsable()
        OnFreshDatabase("create table etiponominas (name varchar(50));",
            Sub()
                Dim sqlCn As New LORVAVEX.EVRERA.Clases.CLS_CHKConnections()
                sqlCn.StartConnectionsAndTransactions()
                LORVAVEX.EVRERA.DataAccess.SqlHelper.CHKConnections = sqlCn
                SqlHelper.ExecuteNonQuery("insert into etiponominas values ('Ordinaria')", CONFIG.SystemConnectionString)
                Assert.ThrowsAny(Of Exception)(Function() SqlHelper.ExecuteNonQuery("insert into etiponominas values (1 / 0)", CONFIG.SystemConnectionString))
                SqlHelper.ExecuteNonQuery("insert into etiponominas values ('Extraordinaria')", CONFIG.SystemConnectionString)
                sqlCn.CloseWithCommit()
                Assert.Equal({"Ordinaria", "Extraordinaria"}, SqlHelper.ExecuteDatatable("select name from etiponominas", CONFIG.SystemConnectionString).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
            End Sub)
    End Sub

    ''' <summary>
    ''' A background task as 002 wires it (xRNC140010): a PROCNASA callback in an EVRERA-typed field,
    ''' the handler taking PROCNASA's response; the steps arrive in order with their values.
    ''' </summary>
    <Fact>
    Public Sub BackgroundCallBack_DeliversTheStepsOfTheWorkInOrder()
        Dim CallBack As LORVAVEX.EVRERA.BackgroundTask.CLS_BackgroundCallBack = New LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundCallBack
        Dim Steps As New Concurrent.BlockingCollection(Of LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        AddHandler CallBack.GralCallBack, Sub(sender As Object, e As LORVAVEX.PROCNASA.BackgroundTask.CLS_BackgroundResponse) Steps.Add(e)
        Dim Table As New DataTable
        CallBack.RunMethod(New Threading.Thread(Sub()
                                                    CallBack.RaiseGralCallBack("TOTALRECIBOS", IntValue:=12)
                                                    CallBack.RaiseGralCallBack("LOADDATA", TableValue:=Table)
                                                    CallBack.RaiseGralCallBack("ERROR", MssgError:="sin datos")
                                                End Sub))
        Dim Received = Enumerable.Range(0, 3).Select(Function(i) Steps.Take()).ToList()
        Assert.Equal({"TOTALRECIBOS", "LOADDATA", "ERROR"}, Received.Select(Function(r) r.Response.StepCustom))
        Assert.Equal(12, Received(0).Response.IntValue)
        Assert.Same(Table, Received(1).Response.TableValue)
        Assert.Equal("sin datos", Received(2).Response.MssgError)
    End Sub
End Class
