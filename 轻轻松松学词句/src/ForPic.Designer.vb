<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForPic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForPic))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.labelHome = New System.Windows.Forms.ToolStripStatusLabel
        Me.labelNext = New System.Windows.Forms.ToolStripStatusLabel
        Me.labelFront = New System.Windows.Forms.ToolStripStatusLabel
        Me.labelEnd = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackgroundImage = CType(resources.GetObject("StatusStrip1.BackgroundImage"), System.Drawing.Image)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labelHome, Me.labelNext, Me.labelFront, Me.labelEnd})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 533)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(299, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'labelHome
        '
        Me.labelHome.BackColor = System.Drawing.Color.Transparent
        Me.labelHome.Enabled = False
        Me.labelHome.ForeColor = System.Drawing.Color.White
        Me.labelHome.Image = CType(resources.GetObject("labelHome.Image"), System.Drawing.Image)
        Me.labelHome.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.labelHome.Name = "labelHome"
        Me.labelHome.Size = New System.Drawing.Size(45, 17)
        Me.labelHome.Text = "首页"
        '
        'labelNext
        '
        Me.labelNext.BackColor = System.Drawing.Color.Transparent
        Me.labelNext.Enabled = False
        Me.labelNext.ForeColor = System.Drawing.Color.White
        Me.labelNext.Image = CType(resources.GetObject("labelNext.Image"), System.Drawing.Image)
        Me.labelNext.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.labelNext.Name = "labelNext"
        Me.labelNext.Size = New System.Drawing.Size(57, 17)
        Me.labelNext.Text = "下一页"
        '
        'labelFront
        '
        Me.labelFront.BackColor = System.Drawing.Color.Transparent
        Me.labelFront.Enabled = False
        Me.labelFront.ForeColor = System.Drawing.Color.White
        Me.labelFront.Image = CType(resources.GetObject("labelFront.Image"), System.Drawing.Image)
        Me.labelFront.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.labelFront.Name = "labelFront"
        Me.labelFront.Size = New System.Drawing.Size(57, 17)
        Me.labelFront.Text = "上一页"
        '
        'labelEnd
        '
        Me.labelEnd.BackColor = System.Drawing.Color.Transparent
        Me.labelEnd.Enabled = False
        Me.labelEnd.ForeColor = System.Drawing.Color.White
        Me.labelEnd.Image = CType(resources.GetObject("labelEnd.Image"), System.Drawing.Image)
        Me.labelEnd.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.labelEnd.Name = "labelEnd"
        Me.labelEnd.Size = New System.Drawing.Size(45, 17)
        Me.labelEnd.Text = "尾页"
        '
        'ForPic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(299, 555)
        Me.ControlBox = False
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ForPic"
        Me.Text = "图片浏览"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents labelHome As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelNext As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelFront As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelEnd As System.Windows.Forms.ToolStripStatusLabel
End Class
