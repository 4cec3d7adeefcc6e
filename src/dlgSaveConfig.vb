Public Class dlgSaveConfig
    Public ddd As DDDModbus
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Try
            ' Pending requests are cleared before closing, and any exception here is ignored so
            ' Cancel always closes the dialog.
            ddd.RequestsClearAll()
        Catch ex As Exception

        End Try
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
