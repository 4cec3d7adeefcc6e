''' <summary>
''' Three public Print methods store text in pending fields, and the timer tick drains them into the
''' rich text box. Each pending value is cleared before it is written, with a timestamp, a colour
''' (black for messages, blue for TX, green for RX) and a bold label. A call made before the next
''' tick overwrites the value still waiting, so only the latest text of each kind between ticks
''' appears. Pausing stops the timer and enables copying, and resuming restarts output at the end.
''' </summary>
Public Class frmCommAnal
    ''' <summary>
    ''' Each field holds at most one pending line, and an empty string means nothing is waiting.
    ''' </summary>
    Private strTX, strRX, strMsg As String

    Public Sub PrintMsg(ByVal strMessage As String)
        strMsg = strMessage
    End Sub

    Public Sub PrintTX(ByVal msg As String)
        strTX = msg
    End Sub

    Public Sub PrintRX(ByVal msg As String)
        strRX = msg
    End Sub

    Private Sub mPrintMsg(ByVal msg As String)
        ' The caret goes to the end first, so output is appended wherever the user clicked or
        ' selected.
        rtf1.SelectionStart = rtf1.TextLength
        rtf1.SelectionColor = Color.Black
        BoldOn()
        rtf1.SelectedText = vbNewLine & Now() & ": " & msg & vbNewLine
        BoldOff()
    End Sub

    Private Sub mPrintTX(ByVal msg As String)
        rtf1.SelectionStart = rtf1.TextLength
        rtf1.SelectionColor = Color.Blue
        BoldOn()
        rtf1.SelectedText = vbNewLine & Now() & " TX: "
        BoldOff()
        ' The body is written after BoldOff, so only the timestamp and label are bold.
        rtf1.SelectedText = msg & vbNewLine
    End Sub

    Private Sub mPrintRX(ByVal msg As String)
        rtf1.SelectionStart = rtf1.TextLength
        rtf1.SelectionColor = Color.Green
        BoldOn()
        ' Unlike TX, no newline comes first, so an RX line sits directly under the previous entry.
        rtf1.SelectedText = Now() & " RX: "
        BoldOff()
        rtf1.SelectedText = msg & vbNewLine
    End Sub

    Private Sub BoldOn()
        ' SelectionFont is Nothing when the selection mixes fonts, and then the style is left as
        ' inherited.
        If rtf1.SelectionFont IsNot Nothing Then
            Dim currentFont As System.Drawing.Font = _
               rtf1.SelectionFont

            rtf1.SelectionFont = New Font( _
               currentFont.FontFamily, _
               currentFont.Size, FontStyle.Bold)
        End If
    End Sub

    Private Sub BoldOff()
        If rtf1.SelectionFont IsNot Nothing Then
            Dim currentFont As System.Drawing.Font = _
               rtf1.SelectionFont

            rtf1.SelectionFont = New Font( _
               currentFont.FontFamily, _
               currentFont.Size, FontStyle.Regular)
        End If
    End Sub

    Private Sub tmrRTF_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRTF.Tick
        ' Within one tick the order is message, TX, then RX, whatever order the Print calls came
        ' in.
        Select Case strMsg
            Case Is <> ""
                Dim tmp As String = strMsg 'save the data allowing this routine to be re-entrant??
                ' The slot is cleared before printing, so a Print call arriving meanwhile is kept
                ' for the next tick.
                strMsg = ""
                mPrintMsg(tmp)
        End Select
        Select Case strTX
            Case Is <> ""
                Dim tmp As String = strTX
                strTX = ""
                mPrintTX(tmp)
        End Select
        Select Case strRX
            Case Is <> ""
                Dim tmp As String = strRX
                strRX = ""
                mPrintRX(tmp)
        End Select
    End Sub

    Private Sub rtf1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtf1.KeyPress

    End Sub

    Private Sub rtf1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtf1.KeyUp

    End Sub

    Private Sub rtf1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtf1.TextChanged

    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        ' Hiding keeps the instance, so later Print calls still have a form to write to.
        Me.Hide()
    End Sub

    Private Sub ClearToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        ' Only the shown text is cleared, and pending fields still print on the next tick.
        rtf1.Text = ""
    End Sub

    Private Sub PauseResumeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PauseResumeToolStripMenuItem.Click
        Try
            Select Case PauseResumeToolStripMenuItem.Text
                Case "Pause"
                    PauseResumeToolStripMenuItem.Text = "Resume"
                    ' While paused, Print calls keep overwriting the fields, so on resume only the
                    ' last value of each kind is shown.
                    tmrRTF.Enabled = False
                    CopySelectionToolStripMenuItem.Enabled = True
                Case Else
                    PauseResumeToolStripMenuItem.Text = "Pause"
                    CopySelectionToolStripMenuItem.Enabled = False
                    rtf1.SelectionStart = rtf1.TextLength
                    tmrRTF.Enabled = True
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CopySelectionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopySelectionToolStripMenuItem.Click
        rtf1.Copy()
    End Sub
End Class
