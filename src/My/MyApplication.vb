' Shows any exception escaping the application, with its full text, in a modal message box.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' ExitApplication keeps its default, so the program closes after OK.
            MsgBox("The program has encountered an error and will shut down." & vbCrLf & vbCrLf & e.Exception.ToString(), MsgBoxStyle.OkOnly)
        End Sub

    End Class

End Namespace
