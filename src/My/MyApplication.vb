' Shows any exception reaching the application's unhandled-exception event in an OK-only message
' box.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            MsgBox("Unhandled exception: " & e.Exception.Message, MsgBoxStyle.OkOnly)
        End Sub

    End Class

End Namespace
