''' <summary>
''' Shows progress of the pending requests on ddd, closing with OK when none remain or clearing them
''' on Cancel. ddd must be assigned before Load, which reads its count.
''' </summary>
Public Class dlgSaveConfig
    Public ddd As DDDModbus
    ''' <summary>
    ''' There is no Handles clause, so only the timer tick calls this.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub dlgSaveConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ProgressBar1.Maximum = ddd.RequestCount
    End Sub

    'Moves the bar as the reads are answered, and closes with OK once none is left
    Private Sub tmrProgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrProgress.Tick
        ' Value counts answered requests: with Maximum 40 and 15 pending it is 25.
        ProgressBar1.Value = ProgressBar1.Maximum - ddd.RequestCount
        If ddd.RequestCount = 0 Then
            OK_Button_Click(sender, e)
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Try
            ' Any exception from clearing is swallowed, so the dialog still closes with Cancel.
            ddd.RequestsClearAll()
        Catch ex As Exception

        End Try
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
