<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGetTrigger = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(93, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(271, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Verx.x.xへのバージョンアップを開始します。"
        'btnGetTrigger
        Me.btnGetTrigger.BackColor = System.Drawing.Color.Gray
        Me.btnGetTrigger.ForeColor = System.Drawing.Color.White
        Me.btnGetTrigger.Location = New System.Drawing.Point(147, 79)
        Me.btnGetTrigger.Name = "btnGetTrigger"
        Me.btnGetTrigger.Size = New System.Drawing.Size(162, 42)
        Me.btnGetTrigger.TabIndex = 31
        Me.btnGetTrigger.Text = "開始"
        Me.btnGetTrigger.UseVisualStyleBackColor = False
        'Form1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(457, 152)
        Me.Controls.Add(Me.btnGetTrigger)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Form1"
        Me.Text = "車輌通信バージョンアップ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGetTrigger As System.Windows.Forms.Button

End Class
