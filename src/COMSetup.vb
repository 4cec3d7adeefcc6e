''' <summary>
''' A settings dialog that configures a Modbus link through the shared DDDModbus object, over either
''' a serial port or a TCP socket. On load it fills the ID list with 1 to 254, lists the machine's
''' serial ports, pre-checks the one named in lblPortName and applies that port and the chosen baud.
''' Checking a port, changing the baud or toggling the socket box pushes the choice to mDDDMB right
''' away. The object's PortStatus event then enables OK in serial mode, and the socket handler sets
''' OK itself. OK commits the ID and timeout and starts the poll timer, while Cancel stops it.
''' </summary>
Public Class COMSetup

    ''' <summary>
    ''' WithEvents lets this form handle PortStatus. Nothing here assigns the field, so the caller
    ''' must set it before the dialog's handlers run.
    ''' </summary>
    Public WithEvents mDDDMB As DDDModbus


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        'A timeout that is not a number keeps the dialog open; its Validating has said why
        If Not IsNumeric(txtMBTimeout.Text) Then Exit Sub
        Try
            mDDDMB.mModbusID = cmbModbusID.Text
        Catch ex As Exception
            'An ID that is empty or not from 0 to 255 keeps the dialog open too
            MsgBox(ex.Message)
            Exit Sub
        End Try
        ' Polling starts only after the ID setter has accepted the value. A rejected ID exits
        ' above with the timer untouched.
        mDDDMB.tmrPollEngine.Enabled = True
        mDDDMB.mModbusTimeout = CInt(txtMBTimeout.Text)

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        ' Cancel always stops polling, whatever state OK left the timer in.
        mDDDMB.tmrPollEngine.Enabled = False

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Re-entry guard for chlbCommPorts_ItemCheck. The handler returns at once while it is True and
    ''' clears it on the way out.
    ''' </summary>
    Dim m_bInChlbCommPortsItemCheck As Boolean

    Private Sub chlbCommPorts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chlbCommPorts.ItemCheck

        If m_bInChlbCommPortsItemCheck = True Then
            Exit Sub
        End If

        Console.WriteLine("chlbCommPorts_ItemCheck - " & chlbCommPorts.SelectedItem & ", " & e.NewValue)

        If e.NewValue = CheckState.Checked Then

            ' Only one item can be checked at a time.

            For Each i In chlbCommPorts.CheckedIndices
                ' SetItemChecked raises ItemCheck again with Unchecked. That nested call runs the
                ' Else branch and closes SerialPort1 before the new port is set.
                chlbCommPorts.SetItemChecked(i, False)
            Next i

            ' ItemCheck fires before the new check state is stored, so the port name is read from
            ' the selected item. An empty name applies nothing.
            Dim strPort As String = sender.selecteditem

            If strPort <> "" Then
                lblPortName.Text = strPort
                mDDDMB.SetPort(strPort)
                ' The baud is re-sent after SetPort so the newly chosen port gets the rate shown
                ' in cmbBaud.
                mDDDMB.SetBaudRate(cmbBaud.Text)
            End If


        Else

            ' Shut down currently selected port.
            mDDDMB.SerialPort1.Close()

        End If

        m_bInChlbCommPortsItemCheck = False

    End Sub


    Private Sub chlbCommPorts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chlbCommPorts.SelectedIndexChanged

        ' Does nothing.


    End Sub

    Private Sub COMSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Initialize combobox of available Modbus IDs.
        For i = 1 To 254
            cmbModbusID.Items.Add(i)
        Next

        For Each sp As String In My.Computer.Ports.SerialPortNames()
            Console.WriteLine(sp)

            Try
                ' An item starts checked when it matches lblPortName, which holds the last port
                ' chosen. Any failure to add an item is swallowed.
                chlbCommPorts.Items.Add(sp, (sp = lblPortName.Text))

            Catch ex As Exception

            End Try

        Next

        ' Sets the current COM Port and Baud Rate.
        Try
            ' Errors applying the port or baud are ignored so the dialog still opens.
            mDDDMB.SetPort(lblPortName.Text)
            mDDDMB.SetBaudRate(cmbBaud.Text)
        Catch ex As Exception

        End Try

        ' Makes the Checked Listbox behave as Single Selection.
        chlbCommPorts.SelectionMode = SelectionMode.One

    End Sub

    Private Sub mDDDMB_PortStatus(ByVal strPortStatus As String) Handles mDDDMB.PortStatus

        lblPortStatus.Text = strPortStatus

        Try

            ' In socket mode this handler leaves OK alone, because chkSocket_CheckedChanged
            ' manages it.
            If chkSocket.Checked = False Then
                If mDDDMB.SerialPort1.IsOpen Then
                    OK_Button.Enabled = True
                Else
                    OK_Button.Enabled = False
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cmbBaud_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBaud.SelectedValueChanged

        Try
            mDDDMB.SetBaudRate(cmbBaud.Text)

        Catch ex As Exception

        End Try


    End Sub

    Private Sub btnRestoreAppSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreAppSettings.Click
        If MsgBox("Restore all application settings to default?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            My.Settings.Reset()
        End If
    End Sub

    Private Sub txtIPAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIPAddress.KeyPress

        ' Only digits, backspace and '.' reach the box. Text that is pasted in bypasses this
        ' filter.
        If Not Char.IsDigit(e.KeyChar) Then
            If e.KeyChar = vbBack Or e.KeyChar = "." Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub txtIPAddress_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtIPAddress.MouseUp

    End Sub

    Private Sub txtIPAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIPAddress.TextChanged

        ' Does nothing.

    End Sub

    Private Sub chkSocket_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSocket.CheckedChanged

        Console.WriteLine(chkSocket.Checked)
        ' The Catch below swallows every error, so the cursor is always restored at the end.
        Me.Cursor = Cursors.WaitCursor

        Try
            If chkSocket.Checked Then

                lblIPStatus.Text = "Connecting..."

                ' The address fields stay locked while connected so the target cannot change under
                ' an open socket.
                txtIPAddress.Enabled = False
                txtIPPort.Enabled = False

                mDDDMB.SetIPAddress(txtIPAddress.Text)
                mDDDMB.SetIPPort(txtIPPort.Text)
                Me.Refresh()

                If mDDDMB.PortConnect Then

                    lblIPStatus.Text = "Connected"
                    OK_Button.Enabled = True
                    chlbCommPorts.Enabled = False
                    ' Socket mode is switched on only after PortConnect reports success.
                    mDDDMB.UseSocket = True

                Else

                    ' Setting Checked to False re-enters this handler and runs the disconnect
                    ' branch, which re-enables the address fields; the status is set after it.
                    chkSocket.Checked = False
                    lblIPStatus.Text = "Failed"

                End If

            Else

                lblIPStatus.Text = "Disconnecting..."
                txtIPAddress.Enabled = True
                txtIPPort.Enabled = True
                Me.Refresh()

                mDDDMB.PortDisconnect()

                lblIPStatus.Text = "Disconnected"
                OK_Button.Enabled = False
                chlbCommPorts.Enabled = True
                mDDDMB.UseSocket = False

            End If

        Catch ex As Exception

        End Try

        Me.Cursor = Cursors.Default

    End Sub


    Private Sub txtMBTimeout_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMBTimeout.TextChanged

        ' Does nothing

    End Sub

    Private Sub txtMBTimeout_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMBTimeout.Validating

        If IsNumeric(txtMBTimeout.Text) Then

            ' An implicit conversion from the text. For example, "50" is below 100 and "25000" is
            ' above 20000, and both are reset to "100" rather than clamped to the nearest limit.
            Dim nValue As Integer = txtMBTimeout.Text

            ' Timeout value entry must be from 100 ms to 20,000 ms.
            If nValue < 100 Or nValue > 20000 Then

                txtMBTimeout.Text = "100"
                nValue = 100

            End If
        Else

            ' e.Cancel is not set, so focus can still leave; OK's IsNumeric check then keeps the
            ' dialog open.
            MsgBox("Modbus Timeout must be numeric.")

        End If

    End Sub

    Private Sub btnRefreshCOMPorts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCOMPorts.Click

        ' The list is rebuilt from the current port names, re-checking the one that matches
        ' lblPortName.
        chlbCommPorts.Items.Clear()

        For Each sp In My.Computer.Ports.SerialPortNames()

            Console.WriteLine(sp)

            Try
                chlbCommPorts.Items.Add(sp, (sp = lblPortName.Text))

            Catch ex As Exception

            End Try

        Next
    End Sub
End Class
