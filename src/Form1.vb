''' <summary>
''' Connects the main form's menu items and plot timer to DDDModbus1, which queues Modbus register
''' reads and writes and polls them. Save Config and 4G Config both queue reads first, then read the
''' stored values once the user has been through a dialog or a wait. tmrPlot keeps one read of the
''' plotted register queued. It adds a point to BBGraph1 each time that register's timestamp
''' changes, and mPlotTimeStamp holds the timestamp last plotted.
''' </summary>
Public Class Form1

    'Timestamp of the plotted register's last value added to BBGraph1
    Dim mPlotTimeStamp As String

    Private Sub COMSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMSetupToolStripMenuItem.Click
        Dim frm As New COMSetup
        ' The dialog gets this form's DDDModbus1 only while it is shown modally. The reference is
        ' dropped again after ShowDialog returns.
        frm.mDDDMB = DDDModbus1
        frm.ShowDialog(Me)
        frm.mDDDMB = Nothing
    End Sub

    Private Sub ModbusWriteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModbusWriteToolStripMenuItem.Click
        Dim dlg As New dlgModbusWrite
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Only an OK result queues the write. The write is sent later by polling, to the
            ' register typed in the combo box.
            DDDModbus1.bbAddMBWrite(dlg.cmbModbusRegisters.Text, dlg.txtNewValue.Text)
        End If
    End Sub

    Private Sub CommAnalyzerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommAnalyzerToolStripMenuItem.Click
        DDDModbus1.ShowCommAnal()
    End Sub

    Private Sub SaveConfigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveConfigToolStripMenuItem.Click
        ' Queues one read per configuration register, 6929 to 6952 (24 registers) in the tests.
        ' The reads go out while dlgSaveConfig is open, so the values are stored by the time the
        ' file is written.
        For reg As Integer = DDDModbus.SD32.COMM1MODE To DDDModbus.SD32.IN18MODE
            DDDModbus1.bbAddMBRequest(reg, 1)
        Next
        Using dlg As New dlgSaveConfig
            dlg.ddd = DDDModbus1
            ' Both dialogs must return OK. Cancelling either one leaves without creating a file,
            ' and cancelling dlgSaveConfig also leaves no reads queued.
            If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK OrElse SaveFileDialog1.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End Using
        Dim lines As New List(Of String)
        For reg As Integer = DDDModbus.SD32.COMM1MODE To DDDModbus.SD32.IN18MODE
            ' Each line is "register,value". For example, register 6929 holding 929 gives
            ' "6929,929".
            lines.Add(reg & "," & DDDModbus1.GetModbusValue(reg))
        Next
        System.IO.File.WriteAllLines(SaveFileDialog1.FileName, lines)
    End Sub

    Private Sub Config4GToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Config4GToolStripMenuItem.Click
        DDDModbus1.bbAddMBRequest(DDDModbus.SD32.RF4GMAP, 1)
        'Wait for the read while polling runs
        Do While DDDModbus1.RequestCount > 0 And DDDModbus1.tmrPollEngine.Enabled
            ' DoEvents keeps the UI and the poll timer running during the wait. If polling is off,
            ' the loop ends at once and the dialog opens on whatever value is already stored.
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop

        Dim frm As New frm4GConfig
        frm.mANIN = DDDModbus.SD32.ANIN
        ' In the tests, a map value of 1026 opens the dialog on box input, box 2, input 5.
        frm.Set4GConfig(DDDModbus1.GetModbusInt(DDDModbus.SD32.RF4GMAP))
        frm.ShowDialog(Me)
        If Not frm.blnCancel Then
            ' The write is queued only when the dialog was not cancelled. Polling sends it
            ' afterwards.
            DDDModbus1.bbAddMBWrite(DDDModbus.SD32.RF4GMAP, frm.mSourceAddress)
        End If
    End Sub

    Private Sub tmrPlot_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPlot.Tick
        'Keep one read of the plotted register queued, and plot each value read since the last tick
        Dim reg As Integer = Val(My.Settings.RegisterToPlot)
        ' The plot read is queued only when the queue is empty, so plot reads never pile up behind
        ' other requests.
        If DDDModbus1.RequestCount = 0 Then
            DDDModbus1.bbAddMBRequest(reg, 1)
        End If
        Dim ts As String = DDDModbus1.GetModbusTimeStamp(reg)
        ' An empty timestamp means the register has never been read. Each completed read adds one
        ' point, even if the value is unchanged, but two reads between ticks give only one point.
        If ts <> "" And ts <> mPlotTimeStamp Then
            mPlotTimeStamp = ts
            ' The point is stamped with the tick time, not the read time.
            BBGraph1.AddPoint(DDDModbus1.GetModbusInt(reg), Now)
        End If
    End Sub
End Class
