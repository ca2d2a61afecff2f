<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdbLogOff = New System.Windows.Forms.RadioButton
        Me.rdbLogOn = New System.Windows.Forms.RadioButton
        Me.numFileMax = New System.Windows.Forms.NumericUpDown
        Me.Label70 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rdbMxComp = New System.Windows.Forms.RadioButton
        Me.rdbWinCPU = New System.Windows.Forms.RadioButton
        Me.numLogicalNumber = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numFileMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numLogicalNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Gray
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(26, 214)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(128, 36)
        Me.btnOK.TabIndex = 124
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Gray
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(172, 214)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 36)
        Me.btnCancel.TabIndex = 125
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(26, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(395, 169)
        Me.TabControl1.TabIndex = 128
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.DimGray
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.numFileMax)
        Me.TabPage1.Controls.Add(Me.Label70)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(387, 143)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Logging"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.DimGray
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.numLogicalNumber)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(387, 143)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "PLC"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbLogOff)
        Me.GroupBox1.Controls.Add(Me.rdbLogOn)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(19, 22)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(343, 44)
        Me.GroupBox1.TabIndex = 130
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Logging"
        '
        'rdbLogOff
        '
        Me.rdbLogOff.AutoSize = True
        Me.rdbLogOff.Location = New System.Drawing.Point(114, 18)
        Me.rdbLogOff.Name = "rdbLogOff"
        Me.rdbLogOff.Size = New System.Drawing.Size(45, 16)
        Me.rdbLogOff.TabIndex = 1
        Me.rdbLogOff.TabStop = True
        Me.rdbLogOff.Text = "OFF"
        Me.rdbLogOff.UseVisualStyleBackColor = True
        '
        'rdbLogOn
        '
        Me.rdbLogOn.AutoSize = True
        Me.rdbLogOn.Location = New System.Drawing.Point(26, 18)
        Me.rdbLogOn.Name = "rdbLogOn"
        Me.rdbLogOn.Size = New System.Drawing.Size(39, 16)
        Me.rdbLogOn.TabIndex = 0
        Me.rdbLogOn.TabStop = True
        Me.rdbLogOn.Text = "ON"
        Me.rdbLogOn.UseVisualStyleBackColor = True
        '
        'numFileMax
        '
        Me.numFileMax.Location = New System.Drawing.Point(230, 85)
        Me.numFileMax.Name = "numFileMax"
        Me.numFileMax.Size = New System.Drawing.Size(132, 19)
        Me.numFileMax.TabIndex = 129
        Me.numFileMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Gray
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label70.ForeColor = System.Drawing.Color.White
        Me.Label70.Location = New System.Drawing.Point(19, 85)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(211, 19)
        Me.Label70.TabIndex = 128
        Me.Label70.Text = "Log file maximum capacity (MB)"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdbMxComp)
        Me.GroupBox2.Controls.Add(Me.rdbWinCPU)
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(19, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(343, 44)
        Me.GroupBox2.TabIndex = 133
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Communication System"
        '
        'rdbMxComp
        '
        Me.rdbMxComp.AutoSize = True
        Me.rdbMxComp.Location = New System.Drawing.Point(114, 18)
        Me.rdbMxComp.Name = "rdbMxComp"
        Me.rdbMxComp.Size = New System.Drawing.Size(100, 16)
        Me.rdbMxComp.TabIndex = 1
        Me.rdbMxComp.TabStop = True
        Me.rdbMxComp.Text = "MX Component"
        Me.rdbMxComp.UseVisualStyleBackColor = True
        '
        'rdbWinCPU
        '
        Me.rdbWinCPU.AutoSize = True
        Me.rdbWinCPU.Location = New System.Drawing.Point(26, 18)
        Me.rdbWinCPU.Name = "rdbWinCPU"
        Me.rdbWinCPU.Size = New System.Drawing.Size(64, 16)
        Me.rdbWinCPU.TabIndex = 0
        Me.rdbWinCPU.TabStop = True
        Me.rdbWinCPU.Text = "WinCPU"
        Me.rdbWinCPU.UseVisualStyleBackColor = True
        '
        'numLogicalNumber
        '
        Me.numLogicalNumber.Location = New System.Drawing.Point(230, 85)
        Me.numLogicalNumber.Name = "numLogicalNumber"
        Me.numLogicalNumber.Size = New System.Drawing.Size(132, 19)
        Me.numLogicalNumber.TabIndex = 132
        Me.numLogicalNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Gray
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(19, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 19)
        Me.Label1.TabIndex = 131
        Me.Label1.Text = "Logical Number"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(462, 283)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmOption"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Option"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numFileMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numLogicalNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbLogOff As System.Windows.Forms.RadioButton
    Friend WithEvents rdbLogOn As System.Windows.Forms.RadioButton
    Friend WithEvents numFileMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbMxComp As System.Windows.Forms.RadioButton
    Friend WithEvents rdbWinCPU As System.Windows.Forms.RadioButton
    Friend WithEvents numLogicalNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
