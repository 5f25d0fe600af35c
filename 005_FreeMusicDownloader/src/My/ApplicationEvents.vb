Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' One copy runs at a time: a second one says so and ends.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Not SingleInstance.CreateMutex() Then
                Interaction.MsgBox(Lang.commIsStillRunning.Replace("[#AppName#]", App.AppName), MsgBoxStyle.Exclamation, App.AppName)
                e.Cancel = True
            End If
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shutdown
            SingleInstance.ReleaseMutex()
        End Sub
    End Class

End Namespace
