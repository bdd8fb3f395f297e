<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class csFrm测试
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.picScan = New System.Windows.Forms.PictureBox()
        CType(Me.picScan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(838, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(117, 61)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "扫描图相"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'picScan
        '
        Me.picScan.Location = New System.Drawing.Point(12, 5)
        Me.picScan.Name = "picScan"
        Me.picScan.Size = New System.Drawing.Size(820, 628)
        Me.picScan.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picScan.TabIndex = 1
        Me.picScan.TabStop = False
        '
        'csFrm测试
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(957, 645)
        Me.Controls.Add(Me.picScan)
        Me.Controls.Add(Me.Button1)
        Me.Name = "csFrm测试"
        Me.Text = "csFrm测试"
        CType(Me.picScan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents picScan As System.Windows.Forms.PictureBox
End Class
