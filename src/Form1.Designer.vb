<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.COMSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModbusWriteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommAnalyzerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Config4GToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRegisterToPlot = New System.Windows.Forms.TextBox()
        Me.DDDModbus1 = New WelteRio.DDDModbus()
        Me.BBGraph1 = New WelteRio.BBGraph()
        Me.BBGraph21 = New WelteRio.BBGraph2()
        Me.tmrPlot = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.COMSetupToolStripMenuItem, Me.ModbusWriteToolStripMenuItem, Me.CommAnalyzerToolStripMenuItem, Me.SaveConfigToolStripMenuItem, Me.Config4GToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(820, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'COMSetupToolStripMenuItem
        '
        Me.COMSetupToolStripMenuItem.Name = "COMSetupToolStripMenuItem"
        Me.COMSetupToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.COMSetupToolStripMenuItem.Text = "COM Setup..."
        '
        'ModbusWriteToolStripMenuItem
        '
        Me.ModbusWriteToolStripMenuItem.Name = "ModbusWriteToolStripMenuItem"
        Me.ModbusWriteToolStripMenuItem.Size = New System.Drawing.Size(96, 20)
        Me.ModbusWriteToolStripMenuItem.Text = "Modbus Write..."
        '
        'CommAnalyzerToolStripMenuItem
        '
        Me.CommAnalyzerToolStripMenuItem.Name = "CommAnalyzerToolStripMenuItem"
        Me.CommAnalyzerToolStripMenuItem.Size = New System.Drawing.Size(100, 20)
        Me.CommAnalyzerToolStripMenuItem.Text = "Comm Analyzer"
        '
        'SaveConfigToolStripMenuItem
        '
        Me.SaveConfigToolStripMenuItem.Name = "SaveConfigToolStripMenuItem"
        Me.SaveConfigToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.SaveConfigToolStripMenuItem.Text = "Save Config..."
        '
        'Config4GToolStripMenuItem
        '
        Me.Config4GToolStripMenuItem.Name = "Config4GToolStripMenuItem"
        Me.Config4GToolStripMenuItem.Size = New System.Drawing.Size(80, 20)
        Me.Config4GToolStripMenuItem.Text = "4G Config..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Register to Plot"
        '
        'txtRegisterToPlot
        '
        Me.txtRegisterToPlot.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "RegisterToPlot", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtRegisterToPlot.Location = New System.Drawing.Point(106, 33)
        Me.txtRegisterToPlot.Name = "txtRegisterToPlot"
        Me.txtRegisterToPlot.Size = New System.Drawing.Size(62, 20)
        Me.txtRegisterToPlot.TabIndex = 2
        Me.txtRegisterToPlot.Text = My.MySettings.Default.RegisterToPlot
        Me.txtRegisterToPlot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DDDModbus1
        '
        Me.DDDModbus1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DDDModbus1.Location = New System.Drawing.Point(707, 27)
        Me.DDDModbus1.Name = "DDDModbus1"
        Me.DDDModbus1.Size = New System.Drawing.Size(101, 77)
        Me.DDDModbus1.TabIndex = 3
        '
        'BBGraph1
        '
        Me.BBGraph1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BBGraph1.Location = New System.Drawing.Point(12, 110)
        Me.BBGraph1.Name = "BBGraph1"
        Me.BBGraph1.Size = New System.Drawing.Size(796, 200)
        Me.BBGraph1.TabIndex = 4
        '
        'BBGraph21
        '
        Me.BBGraph21.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BBGraph21.Location = New System.Drawing.Point(12, 316)
        Me.BBGraph21.Name = "BBGraph21"
        Me.BBGraph21.Size = New System.Drawing.Size(796, 472)
        Me.BBGraph21.TabIndex = 5
        '
        'tmrPlot
        '
        Me.tmrPlot.Enabled = True
        Me.tmrPlot.Interval = 1000
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "csv"
        Me.SaveFileDialog1.Filter = "CSV files|*.csv"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 800)
        Me.Controls.Add(Me.BBGraph21)
        Me.Controls.Add(Me.BBGraph1)
        Me.Controls.Add(Me.DDDModbus1)
        Me.Controls.Add(Me.txtRegisterToPlot)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "WelteRio"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents COMSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModbusWriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommAnalyzerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Config4GToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRegisterToPlot As System.Windows.Forms.TextBox
    Friend WithEvents DDDModbus1 As WelteRio.DDDModbus
    Friend WithEvents BBGraph1 As WelteRio.BBGraph
    Friend WithEvents BBGraph21 As WelteRio.BBGraph2
    Friend WithEvents tmrPlot As System.Windows.Forms.Timer
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

End Class
