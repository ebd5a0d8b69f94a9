Namespace HandStich.Properties
    
    ''' <summary>
    ''' Both handlers below have empty bodies, so setting changes and saves go ahead without being
    ''' altered or cancelled here.
    ''' </summary>
    Friend NotInheritable Class Settings

        Private Sub SettingChangingEventHandler(ByVal sender As Object, ByVal e As System.Configuration.SettingChangingEventArgs)

        End Sub

        Private Sub SettingsSavingEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        End Sub
    End Class
End Namespace
