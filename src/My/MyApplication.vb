' Keeps the application running after any unhandled exception: it leaves simulation mode, then
' forces a logout if a session token exists or resets the interface otherwise, logging when
' enabled.
Namespace My
    Partial Friend Class MyApplication
        Private Sub myapplicationunhandled(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' False keeps the process alive instead of letting the exception close it.
            e.ExitApplication = False
            If ModoSIMULAZIONE Then
                GLOB_MAINFORM.TSMI_ModalitàSimulazione.PerformClick()
            End If
            ' A non-empty token marks an open session, which is closed before logging.
            If sessToken.Length > 0 Then
                GLOB_MAINFORM.DoLogout(False, True, My.Resources.RisorseBT.ECCEZ_NON_GESTITA_DISCONN, False)
                If BTOptions.Log.LogAttivo Then
                    ScriviLogFile("Error", "Unhandled | " + e.Exception.Source + " | " + e.Exception.Message + " | " + My.Resources.RisorseBT.FORZATO_LOGOUT, "")
                    ScriviLogFile("Error", e.Exception.StackTrace, "")
                End If
            Else
                GLOB_MAINFORM.setInterfaccia(False)
                If BTOptions.Log.LogAttivo Then
                    ScriviLogFile("Error", e.Exception.Source + " | " + e.Exception.Message + " | " + My.Resources.RisorseBT.ECCEZ_NON_GESTITA_NOSESS, "")
                End If
            End If
        End Sub
    End Class
End Namespace
