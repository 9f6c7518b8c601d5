''' <summary>
''' Issue 3: ReciboNET.exe's start (My.MyApplication) and the main menu.
''' </summary>
<Collection("Windows")>
Public Class StartTests

    ''' <summary>
    ''' Starts the program as ReciboNET.exe does, with this command line.
    ''' </summary>
    Friend Shared Sub Start(ParamArray CommandLine As String())
        Dim Application = Activator.CreateInstance(GetType(LORVAVEX.MINETRA.Satelites.ReciboNET.xRNM100010).Assembly.GetType("LORVAVEX.MINETRA.Satelites.ReciboNET.My.MyApplication"), True)
        CType(Application, Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).Run(CommandLine)
    End Sub

    <Fact>
    Public Sub UnknownOptionShowsItDoesNotExist()
        Dim Shown = ShownDialogs.Run(Sub() Start("USER", "PASS", "XYZ"))
        Assert.Equal({"ReciboNet.EXE Opción seleccionada no existe."}, Shown)
    End Sub

    <Fact>
    Public Sub OptionGetsTheUserAndItsParameters()
        ' AAK refuses without both dates; with both it goes on to CLS_ReciboBAL.CreateQrCodesxDates.
        Dim Shown = ShownDialogs.Run(Sub() Start("SUPERVISOR", "PASS", " aak", "01/01/2024"))
        Assert.Contains("Para usar esta funcion debe establecer fecha inicial y fecha final", CStr(Assert.Single(Shown)))
        Assert.Equal("SUPERVISOR", LORVAVEX.EVRERA.GLOBAL.gUsuario.Login)
        Shown = ShownDialogs.Run(Sub() Start("USER", "PASS", "AAK", "01/01/2024", "31/01/2024"))
        ' It runs quietly; a failure inside it is shown with its stack.
        Assert.All(Shown, Sub(Message) Assert.Contains("CreateQrCodesxDates", CStr(Message)))
    End Sub

    <Fact>
    Public Sub MainMenuButtonRunsItsOption()
        Using Menu As New LORVAVEX.MINETRA.Satelites.ReciboNET.xRNM100010
            Menu.Show()
            Dim Button = CType(GetType(LORVAVEX.MINETRA.Satelites.ReciboNET.xRNM100010).GetProperty("ParametrosUsoBarButtonItem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Menu), DevExpress.XtraBars.BarButtonItem)
            Dim Shown = ShownDialogs.Run(Sub() Button.PerformClick())
            Assert.IsType(Of LORVAVEX.MINETRA.Satelites.ReciboNET.xRNC180010)(Assert.Single(Shown))
        End Using
    End Sub
End Class

''' <summary>
''' Message boxes and modal screens block: this closes each one the code shows while an action runs
''' and gives back what was shown (a message box's text, or the form itself, seen by Inspect first).
''' A message box is answered with Answer when one is given.
''' </summary>
Friend Module ShownDialogs
    Friend Function Run(ByVal Action As Action, Optional ByVal Inspect As Action(Of System.Windows.Forms.Form) = Nothing, Optional ByVal Answer As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.None) As List(Of Object)
        Dim Shown As New List(Of Object)
        Using Closer As New System.Windows.Forms.Timer With {.Interval = 300}
            AddHandler Closer.Tick, Sub()
                                        For Each Open In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().Where(Function(Form) Form.Modal).ToList()
                                            ' Mono's message box keeps its text in this field.
                                            Dim Text = Open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                            If Text Is Nothing AndAlso Inspect IsNot Nothing Then Inspect(Open)
                                            Shown.Add(If(Text Is Nothing, Open, Text.GetValue(Open)))
                                            If Text IsNot Nothing AndAlso Answer <> System.Windows.Forms.DialogResult.None Then Open.DialogResult = Answer Else Open.Close()
                                        Next
                                    End Sub
            Closer.Start()
            Action()
        End Using
        Return Shown
    End Function
End Module
