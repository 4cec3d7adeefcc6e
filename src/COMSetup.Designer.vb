<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class COMSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.chlbCommPorts = New System.Windows.Forms.CheckedListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPortStatus = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnRestoreAppSettings = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtIPPort = New System.Windows.Forms.TextBox
        Me.txtMBTimeout = New System.Windows.Forms.TextBox
        Me.txtIPAddress = New System.Windows.Forms.TextBox
        Me.chkSocket = New System.Windows.Forms.CheckBox
        Me.cmbBaud = New System.Windows.Forms.ComboBox
        Me.lblPortName = New System.Windows.Forms.Label
        Me.lblIPStatus = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbModbusID = New System.Windows.Forms.ComboBox
        Me.btnRefreshCOMPorts = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(159, 291)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Enabled = False
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'chlbCommPorts
        '
        Me.chlbCommPorts.CheckOnClick = True
        Me.chlbCommPorts.FormattingEnabled = True
        Me.chlbCommPorts.Location = New System.Drawing.Point(9, 25)
        Me.chlbCommPorts.Name = "chlbCommPorts"
        Me.chlbCommPorts.Size = New System.Drawing.Size(147, 79)
        Me.chlbCommPorts.TabIndex = 8
        Me.chlbCommPorts.ThreeDCheckBoxes = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Available COM Ports"
        '
        'lblPortStatus
        '
        Me.lblPortStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPortStatus.Location = New System.Drawing.Point(162, 25)
        Me.lblPortStatus.Name = "lblPortStatus"
        Me.lblPortStatus.Size = New System.Drawing.Size(147, 79)
        Me.lblPortStatus.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(162, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Port Status"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(183, 148)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Baud Rate"
        '
        'btnRestoreAppSettings
        '
        Me.btnRestoreAppSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRestoreAppSettings.Location = New System.Drawing.Point(15, 294)
        Me.btnRestoreAppSettings.Name = "btnRestoreAppSettings"
        Me.btnRestoreAppSettings.Size = New System.Drawing.Size(119, 23)
        Me.btnRestoreAppSettings.TabIndex = 16
        Me.btnRestoreAppSettings.Text = "Restore App Settings"
        Me.btnRestoreAppSettings.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(135, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Modbus Timeout (ms)"
        '
        'txtIPPort
        '
        Me.txtIPPort.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "IPPort", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtIPPort.Location = New System.Drawing.Point(227, 36)
        Me.txtIPPort.Name = "txtIPPort"
        Me.txtIPPort.Size = New System.Drawing.Size(51, 20)
        Me.txtIPPort.TabIndex = 21
        Me.txtIPPort.Text = My.MySettings.Default.IPPort
        Me.txtIPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMBTimeout
        '
        Me.txtMBTimeout.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "ModbusTimeout", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtMBTimeout.Location = New System.Drawing.Point(247, 172)
        Me.txtMBTimeout.Name = "txtMBTimeout"
        Me.txtMBTimeout.Size = New System.Drawing.Size(62, 20)
        Me.txtMBTimeout.TabIndex = 19
        Me.txtMBTimeout.Text = My.MySettings.Default.ModbusTimeout
        Me.txtMBTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIPAddress
        '
        Me.txtIPAddress.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "IPAddress", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtIPAddress.Location = New System.Drawing.Point(137, 36)
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(84, 20)
        Me.txtIPAddress.TabIndex = 18
        Me.txtIPAddress.Text = My.MySettings.Default.IPAddress
        Me.txtIPAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkSocket
        '
        Me.chkSocket.AutoSize = True
        Me.chkSocket.Location = New System.Drawing.Point(6, 19)
        Me.chkSocket.Name = "chkSocket"
        Me.chkSocket.Size = New System.Drawing.Size(84, 17)
        Me.chkSocket.TabIndex = 17
        Me.chkSocket.Text = "Use TCP/IP"
        Me.chkSocket.UseVisualStyleBackColor = True
        '
        'cmbBaud
        '
        Me.cmbBaud.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "SelectedBaud", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbBaud.FormattingEnabled = True
        Me.cmbBaud.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400"})
        Me.cmbBaud.Location = New System.Drawing.Point(247, 145)
        Me.cmbBaud.Name = "cmbBaud"
        Me.cmbBaud.Size = New System.Drawing.Size(62, 21)
        Me.cmbBaud.TabIndex = 14
        Me.cmbBaud.Text = My.MySettings.Default.SelectedBaud
        '
        'lblPortName
        '
        Me.lblPortName.AutoSize = True
        Me.lblPortName.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "SelectedPort", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lblPortName.Location = New System.Drawing.Point(232, 9)
        Me.lblPortName.Name = "lblPortName"
        Me.lblPortName.Size = New System.Drawing.Size(37, 13)
        Me.lblPortName.TabIndex = 13
        Me.lblPortName.Text = My.MySettings.Default.SelectedPort
        '
        'lblIPStatus
        '
        Me.lblIPStatus.AutoSize = True
        Me.lblIPStatus.Location = New System.Drawing.Point(139, 67)
        Me.lblIPStatus.Name = "lblIPStatus"
        Me.lblIPStatus.Size = New System.Drawing.Size(59, 13)
        Me.lblIPStatus.TabIndex = 22
        Me.lblIPStatus.Text = "Port Status"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(182, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Modbus ID"
        '
        'cmbModbusID
        '
        Me.cmbModbusID.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "ModbusID", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbModbusID.FormattingEnabled = True
        Me.cmbModbusID.Location = New System.Drawing.Point(247, 116)
        Me.cmbModbusID.Name = "cmbModbusID"
        Me.cmbModbusID.Size = New System.Drawing.Size(62, 21)
        Me.cmbModbusID.TabIndex = 24
        Me.cmbModbusID.Text = My.MySettings.Default.ModbusID
        '
        'btnRefreshCOMPorts
        '
        Me.btnRefreshCOMPorts.Location = New System.Drawing.Point(9, 109)
        Me.btnRefreshCOMPorts.Name = "btnRefreshCOMPorts"
        Me.btnRefreshCOMPorts.Size = New System.Drawing.Size(147, 23)
        Me.btnRefreshCOMPorts.TabIndex = 25
        Me.btnRefreshCOMPorts.Text = "Refresh COM Ports"
        Me.btnRefreshCOMPorts.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblIPStatus)
        Me.GroupBox1.Controls.Add(Me.txtIPPort)
        Me.GroupBox1.Controls.Add(Me.txtIPAddress)
        Me.GroupBox1.Controls.Add(Me.chkSocket)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 205)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(289, 83)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "TCP/IP"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(136, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "IP Address"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(224, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "IP Port"
        '
        'COMSetup
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(317, 332)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnRefreshCOMPorts)
        Me.Controls.Add(Me.cmbModbusID)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtMBTimeout)
        Me.Controls.Add(Me.btnRestoreAppSettings)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbBaud)
        Me.Controls.Add(Me.lblPortName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblPortStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chlbCommPorts)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "COMSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "COM Setup"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents chlbCommPorts As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPortStatus As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPortName As System.Windows.Forms.Label
    Friend WithEvents cmbBaud As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRestoreAppSettings As System.Windows.Forms.Button
    Friend WithEvents chkSocket As System.Windows.Forms.CheckBox
    Friend WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtMBTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtIPPort As System.Windows.Forms.TextBox
    Friend WithEvents lblIPStatus As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbModbusID As System.Windows.Forms.ComboBox
    Friend WithEvents btnRefreshCOMPorts As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
