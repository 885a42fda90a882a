<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForBc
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForBc))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.操作控制MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.词句联播开始MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.词句联播终止MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.成语接龙开始MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.成语接龙终止MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.单词配对开始Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.退出本窗口MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.词句联播设置MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.字体颜色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.红色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.紫红ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.黄色ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.青色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.蓝色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.绿色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.白色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.文字变化速度ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.文字变化快MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.文字变化中MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.文字变化慢MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.条目切换速度ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.词目切换快MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.词目切换中MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.词目切换慢MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.条目出现方式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.由小到大MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.左右扩展MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.自右向左MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.成语接龙设置MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.四字成语ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.四字词语ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.龙行速度ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.落字速度快MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.落字速度中MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.落字速度慢MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.障碍数目ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.障碍数目多MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.障碍数目中MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.障碍数目少MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.声音开启ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.声音打开MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.声音关闭MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.单词配对Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.图文配对Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.汉英配对Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.界面背景MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.荒山野岭MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.黄土高坡MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.南山白云MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.时空密码MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.用户图片MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.单词MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.词意MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.人物类Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.动物类Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.植物类Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.物品类Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.行为类Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackgroundImage = CType(resources.GetObject("MenuStrip1.BackgroundImage"), System.Drawing.Image)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.操作控制MenuItem, Me.词句联播设置MenuItem, Me.成语接龙设置MenuItem, Me.单词配对Menu, Me.界面背景MenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1101, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '操作控制MenuItem
        '
        Me.操作控制MenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.词句联播开始MenuItem, Me.词句联播终止MenuItem, Me.成语接龙开始MenuItem, Me.成语接龙终止MenuItem, Me.单词配对开始Menu, Me.退出本窗口MenuItem})
        Me.操作控制MenuItem.Name = "操作控制MenuItem"
        Me.操作控制MenuItem.Size = New System.Drawing.Size(65, 20)
        Me.操作控制MenuItem.Text = "操作控制"
        '
        '词句联播开始MenuItem
        '
        Me.词句联播开始MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.词句联播开始MenuItem.Enabled = False
        Me.词句联播开始MenuItem.ForeColor = System.Drawing.Color.White
        Me.词句联播开始MenuItem.Name = "词句联播开始MenuItem"
        Me.词句联播开始MenuItem.Size = New System.Drawing.Size(142, 22)
        Me.词句联播开始MenuItem.Text = "词句联播开始"
        '
        '词句联播终止MenuItem
        '
        Me.词句联播终止MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.词句联播终止MenuItem.Enabled = False
        Me.词句联播终止MenuItem.ForeColor = System.Drawing.Color.White
        Me.词句联播终止MenuItem.Name = "词句联播终止MenuItem"
        Me.词句联播终止MenuItem.Size = New System.Drawing.Size(142, 22)
        Me.词句联播终止MenuItem.Text = "词句联播终止"
        '
        '成语接龙开始MenuItem
        '
        Me.成语接龙开始MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.成语接龙开始MenuItem.Enabled = False
        Me.成语接龙开始MenuItem.ForeColor = System.Drawing.Color.White
        Me.成语接龙开始MenuItem.Name = "成语接龙开始MenuItem"
        Me.成语接龙开始MenuItem.Size = New System.Drawing.Size(142, 22)
        Me.成语接龙开始MenuItem.Text = "成语接龙开始"
        '
        '成语接龙终止MenuItem
        '
        Me.成语接龙终止MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.成语接龙终止MenuItem.Enabled = False
        Me.成语接龙终止MenuItem.ForeColor = System.Drawing.Color.White
        Me.成语接龙终止MenuItem.Name = "成语接龙终止MenuItem"
        Me.成语接龙终止MenuItem.Size = New System.Drawing.Size(142, 22)
        Me.成语接龙终止MenuItem.Text = "成语接龙终止"
        '
        '单词配对开始Menu
        '
        Me.单词配对开始Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.单词配对开始Menu.Enabled = False
        Me.单词配对开始Menu.ForeColor = System.Drawing.Color.White
        Me.单词配对开始Menu.Name = "单词配对开始Menu"
        Me.单词配对开始Menu.Size = New System.Drawing.Size(142, 22)
        Me.单词配对开始Menu.Text = "单词配对开始"
        '
        '退出本窗口MenuItem
        '
        Me.退出本窗口MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.退出本窗口MenuItem.ForeColor = System.Drawing.Color.White
        Me.退出本窗口MenuItem.Name = "退出本窗口MenuItem"
        Me.退出本窗口MenuItem.Size = New System.Drawing.Size(142, 22)
        Me.退出本窗口MenuItem.Text = "退出本窗口"
        '
        '词句联播设置MenuItem
        '
        Me.词句联播设置MenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.字体颜色ToolStripMenuItem, Me.文字变化速度ToolStripMenuItem, Me.条目切换速度ToolStripMenuItem, Me.条目出现方式ToolStripMenuItem})
        Me.词句联播设置MenuItem.Enabled = False
        Me.词句联播设置MenuItem.Name = "词句联播设置MenuItem"
        Me.词句联播设置MenuItem.Size = New System.Drawing.Size(89, 20)
        Me.词句联播设置MenuItem.Text = "词句联播设置"
        '
        '字体颜色ToolStripMenuItem
        '
        Me.字体颜色ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.字体颜色ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.红色ToolStripMenuItem, Me.紫红ToolStripMenuItem, Me.黄色ToolStripMenuItem1, Me.青色ToolStripMenuItem, Me.蓝色ToolStripMenuItem, Me.绿色ToolStripMenuItem, Me.白色ToolStripMenuItem})
        Me.字体颜色ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.字体颜色ToolStripMenuItem.Name = "字体颜色ToolStripMenuItem"
        Me.字体颜色ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.字体颜色ToolStripMenuItem.Text = "字体颜色"
        '
        '红色ToolStripMenuItem
        '
        Me.红色ToolStripMenuItem.BackColor = System.Drawing.Color.Red
        Me.红色ToolStripMenuItem.Name = "红色ToolStripMenuItem"
        Me.红色ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.红色ToolStripMenuItem.Text = "红色"
        '
        '紫红ToolStripMenuItem
        '
        Me.紫红ToolStripMenuItem.BackColor = System.Drawing.Color.Fuchsia
        Me.紫红ToolStripMenuItem.Name = "紫红ToolStripMenuItem"
        Me.紫红ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.紫红ToolStripMenuItem.Text = "紫红"
        '
        '黄色ToolStripMenuItem1
        '
        Me.黄色ToolStripMenuItem1.BackColor = System.Drawing.Color.Yellow
        Me.黄色ToolStripMenuItem1.Checked = True
        Me.黄色ToolStripMenuItem1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.黄色ToolStripMenuItem1.Name = "黄色ToolStripMenuItem1"
        Me.黄色ToolStripMenuItem1.Size = New System.Drawing.Size(94, 22)
        Me.黄色ToolStripMenuItem1.Text = "黄色"
        '
        '青色ToolStripMenuItem
        '
        Me.青色ToolStripMenuItem.BackColor = System.Drawing.Color.Cyan
        Me.青色ToolStripMenuItem.Name = "青色ToolStripMenuItem"
        Me.青色ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.青色ToolStripMenuItem.Text = "青色"
        '
        '蓝色ToolStripMenuItem
        '
        Me.蓝色ToolStripMenuItem.BackColor = System.Drawing.Color.Blue
        Me.蓝色ToolStripMenuItem.Name = "蓝色ToolStripMenuItem"
        Me.蓝色ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.蓝色ToolStripMenuItem.Text = "蓝色"
        '
        '绿色ToolStripMenuItem
        '
        Me.绿色ToolStripMenuItem.BackColor = System.Drawing.Color.LightGreen
        Me.绿色ToolStripMenuItem.Name = "绿色ToolStripMenuItem"
        Me.绿色ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.绿色ToolStripMenuItem.Text = "绿色"
        '
        '白色ToolStripMenuItem
        '
        Me.白色ToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.白色ToolStripMenuItem.Name = "白色ToolStripMenuItem"
        Me.白色ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.白色ToolStripMenuItem.Text = "白色"
        '
        '文字变化速度ToolStripMenuItem
        '
        Me.文字变化速度ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.文字变化速度ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文字变化快MenuItem, Me.文字变化中MenuItem, Me.文字变化慢MenuItem})
        Me.文字变化速度ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.文字变化速度ToolStripMenuItem.Name = "文字变化速度ToolStripMenuItem"
        Me.文字变化速度ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.文字变化速度ToolStripMenuItem.Text = "文字变化速度"
        '
        '文字变化快MenuItem
        '
        Me.文字变化快MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.文字变化快MenuItem.ForeColor = System.Drawing.Color.White
        Me.文字变化快MenuItem.Name = "文字变化快MenuItem"
        Me.文字变化快MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.文字变化快MenuItem.Text = "快"
        '
        '文字变化中MenuItem
        '
        Me.文字变化中MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.文字变化中MenuItem.Checked = True
        Me.文字变化中MenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.文字变化中MenuItem.ForeColor = System.Drawing.Color.White
        Me.文字变化中MenuItem.Name = "文字变化中MenuItem"
        Me.文字变化中MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.文字变化中MenuItem.Text = "中"
        '
        '文字变化慢MenuItem
        '
        Me.文字变化慢MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.文字变化慢MenuItem.ForeColor = System.Drawing.Color.White
        Me.文字变化慢MenuItem.Name = "文字变化慢MenuItem"
        Me.文字变化慢MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.文字变化慢MenuItem.Text = "慢"
        '
        '条目切换速度ToolStripMenuItem
        '
        Me.条目切换速度ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.条目切换速度ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.词目切换快MenuItem, Me.词目切换中MenuItem, Me.词目切换慢MenuItem})
        Me.条目切换速度ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.条目切换速度ToolStripMenuItem.Name = "条目切换速度ToolStripMenuItem"
        Me.条目切换速度ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.条目切换速度ToolStripMenuItem.Text = "条目切换速度"
        '
        '词目切换快MenuItem
        '
        Me.词目切换快MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.词目切换快MenuItem.ForeColor = System.Drawing.Color.White
        Me.词目切换快MenuItem.Name = "词目切换快MenuItem"
        Me.词目切换快MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.词目切换快MenuItem.Text = "快"
        '
        '词目切换中MenuItem
        '
        Me.词目切换中MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.词目切换中MenuItem.Checked = True
        Me.词目切换中MenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.词目切换中MenuItem.ForeColor = System.Drawing.Color.White
        Me.词目切换中MenuItem.Name = "词目切换中MenuItem"
        Me.词目切换中MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.词目切换中MenuItem.Text = "中"
        '
        '词目切换慢MenuItem
        '
        Me.词目切换慢MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.词目切换慢MenuItem.ForeColor = System.Drawing.Color.White
        Me.词目切换慢MenuItem.Name = "词目切换慢MenuItem"
        Me.词目切换慢MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.词目切换慢MenuItem.Text = "慢"
        '
        '条目出现方式ToolStripMenuItem
        '
        Me.条目出现方式ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.条目出现方式ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.由小到大MenuItem, Me.左右扩展MenuItem, Me.自右向左MenuItem})
        Me.条目出现方式ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.条目出现方式ToolStripMenuItem.Name = "条目出现方式ToolStripMenuItem"
        Me.条目出现方式ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.条目出现方式ToolStripMenuItem.Text = "条目出现方式"
        '
        '由小到大MenuItem
        '
        Me.由小到大MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.由小到大MenuItem.Checked = True
        Me.由小到大MenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.由小到大MenuItem.ForeColor = System.Drawing.Color.White
        Me.由小到大MenuItem.Name = "由小到大MenuItem"
        Me.由小到大MenuItem.Size = New System.Drawing.Size(118, 22)
        Me.由小到大MenuItem.Text = "由小到大"
        '
        '左右扩展MenuItem
        '
        Me.左右扩展MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.左右扩展MenuItem.ForeColor = System.Drawing.Color.White
        Me.左右扩展MenuItem.Name = "左右扩展MenuItem"
        Me.左右扩展MenuItem.Size = New System.Drawing.Size(118, 22)
        Me.左右扩展MenuItem.Text = "左右扩展"
        '
        '自右向左MenuItem
        '
        Me.自右向左MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.自右向左MenuItem.ForeColor = System.Drawing.Color.White
        Me.自右向左MenuItem.Name = "自右向左MenuItem"
        Me.自右向左MenuItem.Size = New System.Drawing.Size(118, 22)
        Me.自右向左MenuItem.Text = "自右向左"
        '
        '成语接龙设置MenuItem
        '
        Me.成语接龙设置MenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.龙行速度ToolStripMenuItem, Me.障碍数目ToolStripMenuItem, Me.声音开启ToolStripMenuItem})
        Me.成语接龙设置MenuItem.Enabled = False
        Me.成语接龙设置MenuItem.Name = "成语接龙设置MenuItem"
        Me.成语接龙设置MenuItem.Size = New System.Drawing.Size(89, 20)
        Me.成语接龙设置MenuItem.Text = "成语接龙设置"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.Color.BlueViolet
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.四字成语ToolStripMenuItem, Me.四字词语ToolStripMenuItem})
        Me.ToolStripMenuItem1.ForeColor = System.Drawing.Color.White
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItem1.Text = "接龙用词"
        '
        '四字成语ToolStripMenuItem
        '
        Me.四字成语ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.四字成语ToolStripMenuItem.Checked = True
        Me.四字成语ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.四字成语ToolStripMenuItem.Enabled = False
        Me.四字成语ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.四字成语ToolStripMenuItem.Name = "四字成语ToolStripMenuItem"
        Me.四字成语ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.四字成语ToolStripMenuItem.Text = "四字成语"
        '
        '四字词语ToolStripMenuItem
        '
        Me.四字词语ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.四字词语ToolStripMenuItem.Enabled = False
        Me.四字词语ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.四字词语ToolStripMenuItem.Name = "四字词语ToolStripMenuItem"
        Me.四字词语ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.四字词语ToolStripMenuItem.Text = "四字词语"
        '
        '龙行速度ToolStripMenuItem
        '
        Me.龙行速度ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.龙行速度ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.落字速度快MenuItem, Me.落字速度中MenuItem, Me.落字速度慢MenuItem})
        Me.龙行速度ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.龙行速度ToolStripMenuItem.Name = "龙行速度ToolStripMenuItem"
        Me.龙行速度ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.龙行速度ToolStripMenuItem.Text = "落字速度"
        '
        '落字速度快MenuItem
        '
        Me.落字速度快MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.落字速度快MenuItem.ForeColor = System.Drawing.Color.White
        Me.落字速度快MenuItem.Name = "落字速度快MenuItem"
        Me.落字速度快MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.落字速度快MenuItem.Text = "快"
        '
        '落字速度中MenuItem
        '
        Me.落字速度中MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.落字速度中MenuItem.ForeColor = System.Drawing.Color.White
        Me.落字速度中MenuItem.Name = "落字速度中MenuItem"
        Me.落字速度中MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.落字速度中MenuItem.Text = "中"
        '
        '落字速度慢MenuItem
        '
        Me.落字速度慢MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.落字速度慢MenuItem.Checked = True
        Me.落字速度慢MenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.落字速度慢MenuItem.ForeColor = System.Drawing.Color.White
        Me.落字速度慢MenuItem.Name = "落字速度慢MenuItem"
        Me.落字速度慢MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.落字速度慢MenuItem.Text = "慢"
        '
        '障碍数目ToolStripMenuItem
        '
        Me.障碍数目ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.障碍数目ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.障碍数目多MenuItem, Me.障碍数目中MenuItem, Me.障碍数目少MenuItem})
        Me.障碍数目ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.障碍数目ToolStripMenuItem.Name = "障碍数目ToolStripMenuItem"
        Me.障碍数目ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.障碍数目ToolStripMenuItem.Text = "障碍数目"
        '
        '障碍数目多MenuItem
        '
        Me.障碍数目多MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.障碍数目多MenuItem.ForeColor = System.Drawing.Color.White
        Me.障碍数目多MenuItem.Name = "障碍数目多MenuItem"
        Me.障碍数目多MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.障碍数目多MenuItem.Text = "多"
        '
        '障碍数目中MenuItem
        '
        Me.障碍数目中MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.障碍数目中MenuItem.Checked = True
        Me.障碍数目中MenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.障碍数目中MenuItem.ForeColor = System.Drawing.Color.White
        Me.障碍数目中MenuItem.Name = "障碍数目中MenuItem"
        Me.障碍数目中MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.障碍数目中MenuItem.Text = "中"
        '
        '障碍数目少MenuItem
        '
        Me.障碍数目少MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.障碍数目少MenuItem.ForeColor = System.Drawing.Color.White
        Me.障碍数目少MenuItem.Name = "障碍数目少MenuItem"
        Me.障碍数目少MenuItem.Size = New System.Drawing.Size(82, 22)
        Me.障碍数目少MenuItem.Text = "少"
        '
        '声音开启ToolStripMenuItem
        '
        Me.声音开启ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.声音开启ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.声音打开MenuItem, Me.声音关闭MenuItem})
        Me.声音开启ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.声音开启ToolStripMenuItem.Name = "声音开启ToolStripMenuItem"
        Me.声音开启ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.声音开启ToolStripMenuItem.Text = "声音开启"
        '
        '声音打开MenuItem
        '
        Me.声音打开MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.声音打开MenuItem.Checked = True
        Me.声音打开MenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.声音打开MenuItem.ForeColor = System.Drawing.Color.White
        Me.声音打开MenuItem.Name = "声音打开MenuItem"
        Me.声音打开MenuItem.Size = New System.Drawing.Size(118, 22)
        Me.声音打开MenuItem.Text = "声音打开"
        '
        '声音关闭MenuItem
        '
        Me.声音关闭MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.声音关闭MenuItem.ForeColor = System.Drawing.Color.White
        Me.声音关闭MenuItem.Name = "声音关闭MenuItem"
        Me.声音关闭MenuItem.Size = New System.Drawing.Size(118, 22)
        Me.声音关闭MenuItem.Text = "声音关闭"
        '
        '单词配对Menu
        '
        Me.单词配对Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.图文配对Menu, Me.汉英配对Menu})
        Me.单词配对Menu.Enabled = False
        Me.单词配对Menu.Name = "单词配对Menu"
        Me.单词配对Menu.Size = New System.Drawing.Size(65, 20)
        Me.单词配对Menu.Text = "单词配对"
        '
        '图文配对Menu
        '
        Me.图文配对Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.图文配对Menu.Checked = True
        Me.图文配对Menu.CheckOnClick = True
        Me.图文配对Menu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.图文配对Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.人物类Menu, Me.动物类Menu, Me.植物类Menu, Me.物品类Menu, Me.行为类Menu})
        Me.图文配对Menu.Enabled = False
        Me.图文配对Menu.ForeColor = System.Drawing.Color.White
        Me.图文配对Menu.Name = "图文配对Menu"
        Me.图文配对Menu.Size = New System.Drawing.Size(152, 22)
        Me.图文配对Menu.Text = "图文配对"
        '
        '汉英配对Menu
        '
        Me.汉英配对Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.汉英配对Menu.CheckOnClick = True
        Me.汉英配对Menu.Enabled = False
        Me.汉英配对Menu.ForeColor = System.Drawing.Color.White
        Me.汉英配对Menu.Name = "汉英配对Menu"
        Me.汉英配对Menu.Size = New System.Drawing.Size(152, 22)
        Me.汉英配对Menu.Text = "汉英配对"
        '
        '界面背景MenuItem
        '
        Me.界面背景MenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.荒山野岭MenuItem, Me.黄土高坡MenuItem, Me.南山白云MenuItem, Me.时空密码MenuItem, Me.用户图片MenuItem})
        Me.界面背景MenuItem.Enabled = False
        Me.界面背景MenuItem.Name = "界面背景MenuItem"
        Me.界面背景MenuItem.Size = New System.Drawing.Size(65, 20)
        Me.界面背景MenuItem.Text = "界面背景"
        '
        '荒山野岭MenuItem
        '
        Me.荒山野岭MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.荒山野岭MenuItem.ForeColor = System.Drawing.Color.White
        Me.荒山野岭MenuItem.Name = "荒山野岭MenuItem"
        Me.荒山野岭MenuItem.Size = New System.Drawing.Size(152, 22)
        Me.荒山野岭MenuItem.Text = "光影背景"
        '
        '黄土高坡MenuItem
        '
        Me.黄土高坡MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.黄土高坡MenuItem.ForeColor = System.Drawing.Color.White
        Me.黄土高坡MenuItem.Name = "黄土高坡MenuItem"
        Me.黄土高坡MenuItem.Size = New System.Drawing.Size(152, 22)
        Me.黄土高坡MenuItem.Text = "崇山峻岭"
        '
        '南山白云MenuItem
        '
        Me.南山白云MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.南山白云MenuItem.ForeColor = System.Drawing.Color.White
        Me.南山白云MenuItem.Name = "南山白云MenuItem"
        Me.南山白云MenuItem.Size = New System.Drawing.Size(152, 22)
        Me.南山白云MenuItem.Text = "南山白云"
        '
        '时空密码MenuItem
        '
        Me.时空密码MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.时空密码MenuItem.ForeColor = System.Drawing.Color.White
        Me.时空密码MenuItem.Name = "时空密码MenuItem"
        Me.时空密码MenuItem.Size = New System.Drawing.Size(152, 22)
        Me.时空密码MenuItem.Text = "时空密码"
        '
        '用户图片MenuItem
        '
        Me.用户图片MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.用户图片MenuItem.ForeColor = System.Drawing.Color.White
        Me.用户图片MenuItem.Name = "用户图片MenuItem"
        Me.用户图片MenuItem.Size = New System.Drawing.Size(152, 22)
        Me.用户图片MenuItem.Text = "用户图片"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DarkTurquoise
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Yellow
        Me.Label1.Location = New System.Drawing.Point(383, -2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(783, 25)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "操作提示："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.单词MenuItem, Me.词意MenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(107, 48)
        '
        '单词MenuItem
        '
        Me.单词MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.单词MenuItem.ForeColor = System.Drawing.Color.White
        Me.单词MenuItem.Name = "单词MenuItem"
        Me.单词MenuItem.Size = New System.Drawing.Size(106, 22)
        Me.单词MenuItem.Text = "单词："
        '
        '词意MenuItem
        '
        Me.词意MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.词意MenuItem.ForeColor = System.Drawing.Color.White
        Me.词意MenuItem.Name = "词意MenuItem"
        Me.词意MenuItem.Size = New System.Drawing.Size(106, 22)
        Me.词意MenuItem.Text = "词意："
        '
        '人物类Menu
        '
        Me.人物类Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.人物类Menu.CheckOnClick = True
        Me.人物类Menu.Enabled = False
        Me.人物类Menu.ForeColor = System.Drawing.Color.White
        Me.人物类Menu.Name = "人物类Menu"
        Me.人物类Menu.Size = New System.Drawing.Size(152, 22)
        Me.人物类Menu.Text = "人物类"
        '
        '动物类Menu
        '
        Me.动物类Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.动物类Menu.CheckOnClick = True
        Me.动物类Menu.Enabled = False
        Me.动物类Menu.ForeColor = System.Drawing.Color.White
        Me.动物类Menu.Name = "动物类Menu"
        Me.动物类Menu.Size = New System.Drawing.Size(152, 22)
        Me.动物类Menu.Text = "动物类"
        '
        '植物类Menu
        '
        Me.植物类Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.植物类Menu.CheckOnClick = True
        Me.植物类Menu.Enabled = False
        Me.植物类Menu.ForeColor = System.Drawing.Color.White
        Me.植物类Menu.Name = "植物类Menu"
        Me.植物类Menu.Size = New System.Drawing.Size(152, 22)
        Me.植物类Menu.Text = "植物类"
        '
        '物品类Menu
        '
        Me.物品类Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.物品类Menu.CheckOnClick = True
        Me.物品类Menu.Enabled = False
        Me.物品类Menu.ForeColor = System.Drawing.Color.White
        Me.物品类Menu.Name = "物品类Menu"
        Me.物品类Menu.Size = New System.Drawing.Size(152, 22)
        Me.物品类Menu.Text = "物品类"
        '
        '行为类Menu
        '
        Me.行为类Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.行为类Menu.CheckOnClick = True
        Me.行为类Menu.Enabled = False
        Me.行为类Menu.ForeColor = System.Drawing.Color.White
        Me.行为类Menu.Name = "行为类Menu"
        Me.行为类Menu.Size = New System.Drawing.Size(152, 22)
        Me.行为类Menu.Text = "行为类"
        '
        'ForBc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1101, 555)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(2000, 1400)
        Me.MinimizeBox = False
        Me.Name = "ForBc"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "帮助"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 词句联播设置MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 字体颜色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文字变化速度ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文字变化快MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文字变化中MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文字变化慢MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 条目切换速度ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词目切换快MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词目切换中MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词目切换慢MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 条目出现方式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 由小到大MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 自右向左MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 红色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 紫红ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 黄色ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 青色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 蓝色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 绿色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 白色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 操作控制MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 成语接龙设置MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 龙行速度ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 落字速度快MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 落字速度中MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 落字速度慢MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 障碍数目ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 障碍数目多MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 障碍数目中MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 障碍数目少MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词句联播开始MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词句联播终止MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 成语接龙开始MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 成语接龙终止MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出本窗口MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 界面背景MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 荒山野岭MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 黄土高坡MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 南山白云MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 时空密码MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 用户图片MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents 声音开启ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 声音打开MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 声音关闭MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 四字成语ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 四字词语ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 左右扩展MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 单词配对开始Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 单词MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词意MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 单词配对Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 图文配对Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 汉英配对Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 人物类Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 动物类Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 植物类Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 物品类Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 行为类Menu As System.Windows.Forms.ToolStripMenuItem
End Class
