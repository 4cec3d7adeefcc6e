Public Class frm4GConfig
    Public mANIN As UShort
    'read these values
    Public mAddress As UShort
    Public mSourceAddress As UShort
    'set to true if the user cancels
    Public blnCancel As Boolean

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'set SourceAddress
        Try
            If rbBoxInput.Checked = True Then
                ' Box and input encode as mANIN + box*32 + input - 1, e.g. 958 + 2*32 + 5 - 1 = 1026.
                ' Set4GConfig decodes with the fixed base SD32.ANIN, so the two only match when mANIN
                ' is 958. CInt throws on empty or non-numeric text, and the dialog then stays open.
                mSourceAddress = mANIN + (CInt(cmbBoxNum.Text) * 32) + CInt(cmbInputNum.Text) - 1
            ElseIf rbSpecialRegister.Checked = True Then
                ' Register n maps to 882 + n, so register 1 is 883, the inverse of the decode in
                ' Set4GConfig.
                mSourceAddress = CInt(cmbSpecialRegister.Text) + 882
            ElseIf rbCustom.Checked = True Then
                mSourceAddress = CInt(cmbCustom.Text)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        blnCancel = False
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        blnCancel = True
        Me.Close()
    End Sub

    Public Sub Set4GConfig(ByVal iAddress As UShort)
        mAddress = iAddress

        ' The ranges are tested in this order. Addresses that match neither earlier range show as
        ' custom, up to 65535 as the custom box accepts.
        If iAddress >= DDDModbus.SD32.ANIN And iAddress < 1982 Then
            'numbers 0 through 31, subtract 1 from each value box
            Dim iUnitNum As UShort = Get4UnitNum(iAddress)
            Dim iInputNum As UShort = Get4GInputNum(iUnitNum, iAddress)

            rbBoxInput.Checked = True
            cmbBoxNum.Text = CStr(iUnitNum)
            cmbInputNum.Text = CStr(iInputNum)
        ElseIf iAddress >= 883 And iAddress <= 947 Then
            rbSpecialRegister.Checked = True
            cmbSpecialRegister.Text = iAddress - 883 + 1
        ElseIf iAddress >= 0 And iAddress <= 65535 Then
            rbCustom.Checked = True
            cmbCustom.Text = CStr(iAddress)
        End If
    End Sub

    Private Function Get4UnitNum(ByVal iAddress As UShort) As Short
        ' Int floors the floating division, e.g. (1026 - 958) / 32 = 2.125 gives box 2.
        Get4UnitNum = CUShort(Int((iAddress - DDDModbus.SD32.ANIN) / 32))
    End Function

    Private Function Get4GInputNum(ByVal iUnitNum As Short, ByVal iAddress As Short) As Short
        ' Inputs are 1-based: 1026 - 957 - 2*32 = 5.
        Get4GInputNum = CUShort(iAddress - 957 - (iUnitNum * 32))
    End Function

    Private Sub frm4GConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As UShort

        'load combo boxes
        For i = 0 To 31
            cmbBoxNum.Items.Add(i)
        Next i
        For i = 1 To 32
            cmbInputNum.Items.Add(i)
        Next i
        For i = 1 To 64
            cmbSpecialRegister.Items.Add(i)
        Next i
        For i = 0 To 2000
            cmbCustom.Items.Add(i)
        Next i
    End Sub

    Private Sub rbX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBoxInput.CheckedChanged, rbSpecialRegister.CheckedChanged, rbCustom.CheckedChanged
        'enable combo boxes if corresponding radio button is checked
        cmbBoxNum.Enabled = rbBoxInput.Checked
        cmbInputNum.Enabled = rbBoxInput.Checked
        cmbCustom.Enabled = rbCustom.Checked
        'Mono validates every child on Close, so the custom address is checked only when chosen
        cmbCustom.CausesValidation = rbCustom.Checked
        cmbSpecialRegister.Enabled = rbSpecialRegister.Checked
    End Sub
    ''' <summary>
    ''' Setting e.Cancel keeps focus in the box until the text is a number from 0 to 65535.
    ''' </summary>
    Private Sub cmbCustom_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbCustom.Validating
        Try
            If IsNumeric(cmbCustom.Text) Then
                Dim lInput As Long

                lInput = CLng(cmbCustom.Text)
                If lInput < 0 Or lInput > 65535 Then
                    MsgBox("Custom address must be between 0 and 65535.")
                    e.Cancel = True
                End If
            Else
                MsgBox("Custom address must be numeric.")
                e.Cancel = True
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
