<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BBGraph2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BBGraph2))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.pnlDraw = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkPlotPoints = New System.Windows.Forms.CheckBox()
        Me.lblCursor4 = New System.Windows.Forms.Label()
        Me.lblCursor3 = New System.Windows.Forms.Label()
        Me.lblCursor2 = New System.Windows.Forms.Label()
        Me.lblCursor1 = New System.Windows.Forms.Label()
        Me.btnG2T2 = New System.Windows.Forms.Button()
        Me.btnG2T1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbG2T2 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbG2T1 = New System.Windows.Forms.ComboBox()
        Me.btnG1T2 = New System.Windows.Forms.Button()
        Me.btnG1T1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbG1T2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCursorValue = New System.Windows.Forms.Label()
        Me.cmbG1T1 = New System.Windows.Forms.ComboBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PlotPointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlDraw.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpen, Me.tsbClear, Me.ToolStripSeparator1, Me.tsbZoomIn, Me.tsbZoomOut, Me.ToolStripSeparator2})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(658, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbOpen
        '
        Me.tsbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOpen.Image = CType(resources.GetObject("tsbOpen.Image"), System.Drawing.Image)
        Me.tsbOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpen.Name = "tsbOpen"
        Me.tsbOpen.Size = New System.Drawing.Size(40, 22)
        Me.tsbOpen.Text = "Open"
        '
        'tsbClear
        '
        Me.tsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClear.Image = CType(resources.GetObject("tsbClear.Image"), System.Drawing.Image)
        Me.tsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClear.Name = "tsbClear"
        Me.tsbClear.Size = New System.Drawing.Size(38, 22)
        Me.tsbClear.Text = "Clear"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbZoomIn
        '
        Me.tsbZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomIn.Image = CType(resources.GetObject("tsbZoomIn.Image"), System.Drawing.Image)
        Me.tsbZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomIn.Name = "tsbZoomIn"
        Me.tsbZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoomIn.Text = "Zoom +"
        '
        'tsbZoomOut
        '
        Me.tsbZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomOut.Image = CType(resources.GetObject("tsbZoomOut.Image"), System.Drawing.Image)
        Me.tsbZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomOut.Name = "tsbZoomOut"
        Me.tsbZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoomOut.Text = "Zoom -"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "CSV"
        Me.OpenFileDialog1.Filter = "CSV files|*.csv"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 340)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(654, 13)
        Me.HScrollBar1.TabIndex = 3
        '
        'pnlDraw
        '
        Me.pnlDraw.AutoSize = True
        Me.pnlDraw.BackColor = My.MySettings.Default.GraphBackColor
        Me.pnlDraw.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDraw.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pnlDraw.Controls.Add(Me.HScrollBar1)
        Me.pnlDraw.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "GraphBackColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.pnlDraw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDraw.Location = New System.Drawing.Point(0, 0)
        Me.pnlDraw.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlDraw.Name = "pnlDraw"
        Me.pnlDraw.Size = New System.Drawing.Size(658, 357)
        Me.pnlDraw.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.chkPlotPoints)
        Me.Panel1.Controls.Add(Me.lblCursor4)
        Me.Panel1.Controls.Add(Me.lblCursor3)
        Me.Panel1.Controls.Add(Me.lblCursor2)
        Me.Panel1.Controls.Add(Me.lblCursor1)
        Me.Panel1.Controls.Add(Me.btnG2T2)
        Me.Panel1.Controls.Add(Me.btnG2T1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmbG2T2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cmbG2T1)
        Me.Panel1.Controls.Add(Me.btnG1T2)
        Me.Panel1.Controls.Add(Me.btnG1T1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmbG1T2)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblCursorValue)
        Me.Panel1.Controls.Add(Me.cmbG1T1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(658, 72)
        Me.Panel1.TabIndex = 6
        '
        'chkPlotPoints
        '
        Me.chkPlotPoints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPlotPoints.AutoSize = True
        Me.chkPlotPoints.Location = New System.Drawing.Point(528, 20)
        Me.chkPlotPoints.Name = "chkPlotPoints"
        Me.chkPlotPoints.Size = New System.Drawing.Size(86, 20)
        Me.chkPlotPoints.TabIndex = 18
        Me.chkPlotPoints.Text = "Plot Points"
        Me.chkPlotPoints.UseVisualStyleBackColor = True
        '
        'lblCursor4
        '
        Me.lblCursor4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursor4.Location = New System.Drawing.Point(404, 46)
        Me.lblCursor4.Name = "lblCursor4"
        Me.lblCursor4.Size = New System.Drawing.Size(69, 13)
        Me.lblCursor4.TabIndex = 17
        Me.lblCursor4.Text = "0.00"
        Me.lblCursor4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCursor3
        '
        Me.lblCursor3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursor3.Location = New System.Drawing.Point(304, 46)
        Me.lblCursor3.Name = "lblCursor3"
        Me.lblCursor3.Size = New System.Drawing.Size(69, 13)
        Me.lblCursor3.TabIndex = 16
        Me.lblCursor3.Text = "0.00"
        Me.lblCursor3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCursor2
        '
        Me.lblCursor2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursor2.Location = New System.Drawing.Point(203, 46)
        Me.lblCursor2.Name = "lblCursor2"
        Me.lblCursor2.Size = New System.Drawing.Size(69, 13)
        Me.lblCursor2.TabIndex = 15
        Me.lblCursor2.Text = "0.00"
        Me.lblCursor2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCursor1
        '
        Me.lblCursor1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursor1.Location = New System.Drawing.Point(105, 44)
        Me.lblCursor1.Name = "lblCursor1"
        Me.lblCursor1.Size = New System.Drawing.Size(69, 13)
        Me.lblCursor1.TabIndex = 14
        Me.lblCursor1.Text = "0.00"
        Me.lblCursor1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnG2T2
        '
        Me.btnG2T2.BackColor = My.MySettings.Default.Graph2Trace2
        Me.btnG2T2.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "Graph2Trace2", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnG2T2.Location = New System.Drawing.Point(475, 18)
        Me.btnG2T2.Name = "btnG2T2"
        Me.btnG2T2.Size = New System.Drawing.Size(15, 23)
        Me.btnG2T2.TabIndex = 13
        Me.btnG2T2.UseVisualStyleBackColor = False
        '
        'btnG2T1
        '
        Me.btnG2T1.BackColor = My.MySettings.Default.Graph2Trace1
        Me.btnG2T1.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "Graph2Trace1", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnG2T1.Location = New System.Drawing.Point(375, 18)
        Me.btnG2T1.Name = "btnG2T1"
        Me.btnG2T1.Size = New System.Drawing.Size(15, 23)
        Me.btnG2T1.TabIndex = 12
        Me.btnG2T1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(396, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Trace 4"
        '
        'cmbG2T2
        '
        Me.cmbG2T2.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Graph2Trace2Channel", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbG2T2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbG2T2.FormattingEnabled = True
        Me.cmbG2T2.Location = New System.Drawing.Point(398, 19)
        Me.cmbG2T2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbG2T2.Name = "cmbG2T2"
        Me.cmbG2T2.Size = New System.Drawing.Size(77, 21)
        Me.cmbG2T2.TabIndex = 10
        Me.cmbG2T2.Text = My.MySettings.Default.Graph2Trace2Channel
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(295, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Trace 3"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Channel Select"
        '
        'cmbG2T1
        '
        Me.cmbG2T1.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Graph2Trace1Channel", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbG2T1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbG2T1.FormattingEnabled = True
        Me.cmbG2T1.Location = New System.Drawing.Point(298, 19)
        Me.cmbG2T1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbG2T1.Name = "cmbG2T1"
        Me.cmbG2T1.Size = New System.Drawing.Size(77, 21)
        Me.cmbG2T1.TabIndex = 7
        Me.cmbG2T1.Text = My.MySettings.Default.Graph2Trace1Channel
        '
        'btnG1T2
        '
        Me.btnG1T2.BackColor = My.MySettings.Default.Graph1Trace2
        Me.btnG1T2.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "Graph1Trace2", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnG1T2.Location = New System.Drawing.Point(274, 18)
        Me.btnG1T2.Name = "btnG1T2"
        Me.btnG1T2.Size = New System.Drawing.Size(15, 23)
        Me.btnG1T2.TabIndex = 6
        Me.btnG1T2.UseVisualStyleBackColor = False
        '
        'btnG1T1
        '
        Me.btnG1T1.BackColor = My.MySettings.Default.Graph1Trace1Color
        Me.btnG1T1.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "Graph1Trace1Color", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnG1T1.Location = New System.Drawing.Point(176, 18)
        Me.btnG1T1.Name = "btnG1T1"
        Me.btnG1T1.Size = New System.Drawing.Size(15, 23)
        Me.btnG1T1.TabIndex = 5
        Me.btnG1T1.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(194, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Trace 2"
        '
        'cmbG1T2
        '
        Me.cmbG1T2.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Graph1Trace2Channel", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbG1T2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbG1T2.FormattingEnabled = True
        Me.cmbG1T2.Location = New System.Drawing.Point(197, 19)
        Me.cmbG1T2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbG1T2.Name = "cmbG1T2"
        Me.cmbG1T2.Size = New System.Drawing.Size(77, 21)
        Me.cmbG1T2.TabIndex = 3
        Me.cmbG1T2.Text = My.MySettings.Default.Graph1Trace2Channel
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(96, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Trace 1"
        '
        'lblCursorValue
        '
        Me.lblCursorValue.AutoSize = True
        Me.lblCursorValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursorValue.Location = New System.Drawing.Point(3, 45)
        Me.lblCursorValue.Name = "lblCursorValue"
        Me.lblCursorValue.Size = New System.Drawing.Size(79, 13)
        Me.lblCursorValue.TabIndex = 1
        Me.lblCursorValue.Text = "Cursor Value"
        '
        'cmbG1T1
        '
        Me.cmbG1T1.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Graph1Trace1Channel", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbG1T1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbG1T1.FormattingEnabled = True
        Me.cmbG1T1.Location = New System.Drawing.Point(99, 19)
        Me.cmbG1T1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbG1T1.Name = "cmbG1T1"
        Me.cmbG1T1.Size = New System.Drawing.Size(77, 21)
        Me.cmbG1T1.TabIndex = 0
        Me.cmbG1T1.Text = My.MySettings.Default.Graph1Trace1Channel
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlDraw)
        Me.SplitContainer1.Size = New System.Drawing.Size(658, 434)
        Me.SplitContainer1.SplitterDistance = 72
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 7
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlotPointsToolStripMenuItem, Me.GraphColorToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(139, 48)
        '
        'PlotPointsToolStripMenuItem
        '
        Me.PlotPointsToolStripMenuItem.CheckOnClick = True
        Me.PlotPointsToolStripMenuItem.Name = "PlotPointsToolStripMenuItem"
        Me.PlotPointsToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.PlotPointsToolStripMenuItem.Text = "Plot Points"
        '
        'GraphColorToolStripMenuItem
        '
        Me.GraphColorToolStripMenuItem.Name = "GraphColorToolStripMenuItem"
        Me.GraphColorToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.GraphColorToolStripMenuItem.Text = "Graph Color"
        '
        'BBGraph2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "BBGraph2"
        Me.Size = New System.Drawing.Size(658, 459)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlDraw.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents pnlDraw As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCursorValue As System.Windows.Forms.Label
    Friend WithEvents cmbG1T1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbG1T2 As System.Windows.Forms.ComboBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnG1T2 As System.Windows.Forms.Button
    Friend WithEvents btnG1T1 As System.Windows.Forms.Button
    Friend WithEvents btnG2T2 As System.Windows.Forms.Button
    Friend WithEvents btnG2T1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbG2T2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbG2T1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCursor4 As System.Windows.Forms.Label
    Friend WithEvents lblCursor3 As System.Windows.Forms.Label
    Friend WithEvents lblCursor2 As System.Windows.Forms.Label
    Friend WithEvents lblCursor1 As System.Windows.Forms.Label
    Friend WithEvents chkPlotPoints As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PlotPointsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
