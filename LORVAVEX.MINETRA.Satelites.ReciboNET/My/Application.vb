Namespace My
    ' The Application.myapp startup: the main menu is the main form; "USER PASS OPTION [PARAMS]"
    ' runs that one menu option instead and ends when it is done.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.LORVAVEX.MINETRA.Satelites.ReciboNET.xRNM100010()
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If e.CommandLine.Count >= 3 Then
                Global.LORVAVEX.EVRERA.GLOBAL.gUsuario.Login = e.CommandLine(0)
                Dim MenuOption As New Classes.CLS_MenuOption(e.CommandLine(2))
                MenuOption.ParameterList = e.CommandLine.Skip(3).ToList()
                MenuOption.PerformOption()
                e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
