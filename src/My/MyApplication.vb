Namespace My
    ''' <summary>
    ''' The start: before the main window is made, the settings in the program's folder are read,
    ''' the connections set and the operator signs in (conset.SKStart). If that fails the program
    ''' ends; otherwise MainForm opens and its Load carries on as before.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Global.OBVITO.conset.SKStart() = False Then e.Cancel = True
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.OBVITO.MainForm
        End Sub
    End Class
End Namespace
