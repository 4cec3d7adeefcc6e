''' <summary>
''' Asks the user to confirm writing the typed value to the chosen register before closing with OK.
''' Load fills the register list, and Cancel closes with Cancel.
''' </summary>
Public Class dlgModbusWrite

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Answering No leaves the dialog open with no result set, so the value or register can be
        ' changed and confirmed again.
        If MsgBox("Write " & Me.txtNewValue.Text & " to register " & Me.cmbModbusRegisters.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgModbusWrite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i
        ' The bounds are inclusive, so the list holds 10501 entries, 0 through 10500.
        For i = 0 To 10500
            Me.cmbModbusRegisters.Items.Add(i)
        Next
    End Sub
End Class
