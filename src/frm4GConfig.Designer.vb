<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm4GConfig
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
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.cmbCustom = New System.Windows.Forms.ComboBox
        Me.cmbSpecialRegister = New System.Windows.Forms.ComboBox
        Me.cmbInputNum = New System.Windows.Forms.ComboBox
        Me.cmbBoxNum = New System.Windows.Forms.ComboBox
        Me.rbCustom = New System.Windows.Forms.RadioButton
        Me.rbSpecialRegister = New System.Windows.Forms.RadioButton
        Me.rbBoxInput = New System.Windows.Forms.RadioButton
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnCancel)
        Me.GroupBox6.Controls.Add(Me.btnOK)
        Me.GroupBox6.Controls.Add(Me.cmbCustom)
        Me.GroupBox6.Controls.Add(Me.cmbSpecialRegister)
        Me.GroupBox6.Controls.Add(Me.cmbInputNum)
        Me.GroupBox6.Controls.Add(Me.cmbBoxNum)
        Me.GroupBox6.Controls.Add(Me.rbCustom)
        Me.GroupBox6.Controls.Add(Me.rbSpecialRegister)
        Me.GroupBox6.Controls.Add(Me.rbBoxInput)
        Me.GroupBox6.Location = New System.Drawing.Point(1, 1)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(321, 108)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(231, 49)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 24)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(231, 19)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 24)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'cmbCustom
        '
        Me.cmbCustom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbCustom.FormattingEnabled = True
        Me.cmbCustom.Location = New System.Drawing.Point(124, 65)
        Me.cmbCustom.Name = "cmbCustom"
        Me.cmbCustom.Size = New System.Drawing.Size(80, 21)
        Me.cmbCustom.TabIndex = 13
        '
        'cmbSpecialRegister
        '
        Me.cmbSpecialRegister.FormattingEnabled = True
        Me.cmbSpecialRegister.Location = New System.Drawing.Point(168, 42)
        Me.cmbSpecialRegister.Name = "cmbSpecialRegister"
        Me.cmbSpecialRegister.Size = New System.Drawing.Size(36, 21)
        Me.cmbSpecialRegister.TabIndex = 12
        '
        'cmbInputNum
        '
        Me.cmbInputNum.FormattingEnabled = True
        Me.cmbInputNum.Location = New System.Drawing.Point(168, 20)
        Me.cmbInputNum.Name = "cmbInputNum"
        Me.cmbInputNum.Size = New System.Drawing.Size(36, 21)
        Me.cmbInputNum.TabIndex = 11
        '
        'cmbBoxNum
        '
        Me.cmbBoxNum.FormattingEnabled = True
        Me.cmbBoxNum.Location = New System.Drawing.Point(124, 20)
        Me.cmbBoxNum.Name = "cmbBoxNum"
        Me.cmbBoxNum.Size = New System.Drawing.Size(38, 21)
        Me.cmbBoxNum.TabIndex = 10
        '
        'rbCustom
        '
        Me.rbCustom.AutoSize = True
        Me.rbCustom.Location = New System.Drawing.Point(40, 66)
        Me.rbCustom.Name = "rbCustom"
        Me.rbCustom.Size = New System.Drawing.Size(60, 17)
        Me.rbCustom.TabIndex = 3
        Me.rbCustom.TabStop = True
        Me.rbCustom.Text = "Custom"
        Me.rbCustom.UseVisualStyleBackColor = True
        '
        'rbSpecialRegister
        '
        Me.rbSpecialRegister.AutoSize = True
        Me.rbSpecialRegister.Location = New System.Drawing.Point(40, 43)
        Me.rbSpecialRegister.Name = "rbSpecialRegister"
        Me.rbSpecialRegister.Size = New System.Drawing.Size(102, 17)
        Me.rbSpecialRegister.TabIndex = 2
        Me.rbSpecialRegister.TabStop = True
        Me.rbSpecialRegister.Text = "Special Register"
        Me.rbSpecialRegister.UseVisualStyleBackColor = True
        '
        'rbBoxInput
        '
        Me.rbBoxInput.AutoSize = True
        Me.rbBoxInput.Location = New System.Drawing.Point(40, 20)
        Me.rbBoxInput.Name = "rbBoxInput"
        Me.rbBoxInput.Size = New System.Drawing.Size(78, 17)
        Me.rbBoxInput.TabIndex = 1
        Me.rbBoxInput.TabStop = True
        Me.rbBoxInput.Text = "Box / Input"
        Me.rbBoxInput.UseVisualStyleBackColor = True
        '
        'frm4GConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(325, 110)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox6)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm4GConfig"
        Me.Text = "4G Config"
        Me.TopMost = True
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCustom As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpecialRegister As System.Windows.Forms.RadioButton
    Friend WithEvents rbBoxInput As System.Windows.Forms.RadioButton
    Friend WithEvents cmbInputNum As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBoxNum As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cmbCustom As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpecialRegister As System.Windows.Forms.ComboBox
End Class
