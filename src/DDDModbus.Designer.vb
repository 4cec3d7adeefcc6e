<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DDDModbus
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrModbusReply = New System.Windows.Forms.Timer(Me.components)
        Me.DataSet1 = New System.Data.DataSet()
        Me.tmrPollEngine = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrModbusReply
        '
        Me.tmrModbusReply.Interval = 1000
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        '
        'tmrPollEngine
        '
        Me.tmrPollEngine.Enabled = True
        Me.tmrPollEngine.Interval = 500
        '
        'DDDModbus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DoubleBuffered = True
        Me.Name = "DDDModbus"
        Me.Size = New System.Drawing.Size(101, 77)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrModbusReply As System.Windows.Forms.Timer
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents tmrPollEngine As System.Windows.Forms.Timer
    Public WithEvents SerialPort1 As System.IO.Ports.SerialPort

End Class
