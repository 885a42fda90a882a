<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForZc
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.textJqm = New System.Windows.Forms.TextBox
        Me.labelInfo = New System.Windows.Forms.Label
        Me.buttonCheck = New System.Windows.Forms.Button
        Me.buttonClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "本机机器码："
        '
        'textJqm
        '
        Me.textJqm.Location = New System.Drawing.Point(100, 20)
        Me.textJqm.Name = "textJqm"
        Me.textJqm.ReadOnly = True
        Me.textJqm.Size = New System.Drawing.Size(180, 21)
        Me.textJqm.TabIndex = 1
        '
        'labelInfo
        '
        Me.labelInfo.Location = New System.Drawing.Point(20, 56)
        Me.labelInfo.Name = "labelInfo"
        Me.labelInfo.Size = New System.Drawing.Size(260, 40)
        Me.labelInfo.TabIndex = 2
        '
        'buttonCheck
        '
        Me.buttonCheck.ForeColor = System.Drawing.Color.Black
        Me.buttonCheck.Location = New System.Drawing.Point(60, 106)
        Me.buttonCheck.Name = "buttonCheck"
        Me.buttonCheck.Size = New System.Drawing.Size(80, 24)
        Me.buttonCheck.TabIndex = 3
        Me.buttonCheck.Text = "联网注册"
        '
        'buttonClose
        '
        Me.buttonClose.ForeColor = System.Drawing.Color.Black
        Me.buttonClose.Location = New System.Drawing.Point(160, 106)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(80, 24)
        Me.buttonClose.TabIndex = 4
        Me.buttonClose.Text = "关闭"
        '
        'ForZc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(300, 146)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.textJqm)
        Me.Controls.Add(Me.labelInfo)
        Me.Controls.Add(Me.buttonCheck)
        Me.Controls.Add(Me.buttonClose)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ForZc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "注册"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents textJqm As System.Windows.Forms.TextBox
    Friend WithEvents labelInfo As System.Windows.Forms.Label
    Friend WithEvents buttonCheck As System.Windows.Forms.Button
    Friend WithEvents buttonClose As System.Windows.Forms.Button
End Class
