Partial Class ForQcmd
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForQcmd))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListBoxLb = New System.Windows.Forms.ListBox
        Me.PictureBoxBj1 = New System.Windows.Forms.PictureBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.文件Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.汉语词句Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.电子书简Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.英语词句Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.初小英语Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.一年级Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.二年级Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.三年级Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.四年级Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.五年级Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.六年级Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.七年级上Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.七年级下Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.八年级上Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.八年级下Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.九年级上Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.九年级下Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.高中英语Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.高一上Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.高一下Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.高二上Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.高二下Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.高三上Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.高三下Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.高考词汇Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.大学英语Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.四级词汇Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.考研词汇Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.考研词组Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.GRE词汇Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.其它英语Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.综合词汇Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.英语词组ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.英语口语ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.英语句子Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.复制词目Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.导出图片Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.复制例句Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.查询方式Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.音码Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.词目Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.前缀Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.后缀Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.词根Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.词义Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.字数Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.句子Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.叠字Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.词性Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.分类Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.词类Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.近义Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.反义Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.形似Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.学习Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.打字识记Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.词句联播Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.词语接龙Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.单词配对Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.壁纸识记Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.树状成语ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.藤状成语ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.闪电成语ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.环状成语ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.调整壁纸布局Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.壁纸识记预览Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.编辑Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.文字Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.声音Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.背景Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.前景Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.歌词Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.行序Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.字序Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.音乐背景Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.音乐前景Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.恢复歌词MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.书简Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.影集Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.照片文字MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.照片背景MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.照片配景MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.工具Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.音乐播放Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.家庭影集Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.计划安排Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.课程表MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.日程表MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.设置Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.词库范围MenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.原始词库Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.结果词库Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.系统配置优先Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.音效效果Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.显示方式Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.朗读速度ComBox = New System.Windows.Forms.ToolStripComboBox
        Me.音乐方式MenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.窗口播放MenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.全屏播放MenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.列表点播MenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.列表连播MenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.桌面设置Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.使用壁纸识记Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.显示成语树Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.显示课程表Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.显示日程表Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.显示单词表Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.壁纸自动变化Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.帮助Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.帮助ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.注册ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.升级Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.文件Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.LabTpts = New System.Windows.Forms.ToolStripStatusLabel
        Me.提示Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.Timer状态栏 = New System.Windows.Forms.Timer(Me.components)
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.Label2 = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.复制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.粘贴ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundWorkerShow = New System.ComponentModel.BackgroundWorker
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.labelOk = New System.Windows.Forms.Label
        Me.labelCancel = New System.Windows.Forms.Label
        Me.labelAddLayer = New System.Windows.Forms.Label
        Me.labelShowZj = New System.Windows.Forms.Label
        Me.labelDelLayer = New System.Windows.Forms.Label
        Me.labelShowCc = New System.Windows.Forms.Label
        Me.labelShowPx = New System.Windows.Forms.Label
        Me.labelSave = New System.Windows.Forms.Label
        Me.labelBack = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.AWMP = New AxWMPLib.AxWindowsMediaPlayer
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.picCtrl = New System.Windows.Forms.PictureBox
        Me.搜索Text = New System.Windows.Forms.TextBox
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.labelFront = New System.Windows.Forms.Label
        Me.labelNext = New System.Windows.Forms.Label
        Me.labelPlay = New System.Windows.Forms.Label
        Me.labelStop = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.labelSpeaker = New System.Windows.Forms.Label
        Me.labelSeek = New System.Windows.Forms.Label
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.窗口播放MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全屏播放MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.列表点播MenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.列表连播MenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.PictureBoxBj1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.AWMP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeView1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeView1.ForeColor = System.Drawing.Color.White
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList2
        Me.TreeView1.Indent = 14
        Me.TreeView1.ItemHeight = 17
        Me.TreeView1.Location = New System.Drawing.Point(0, 24)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(120, 128)
        Me.TreeView1.TabIndex = 1
        Me.TreeView1.Tag = ""
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "ball.jpg")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "back.gif")
        Me.ImageList1.Images.SetKeyName(1, "back_a.gif")
        Me.ImageList1.Images.SetKeyName(2, "cancel.gif")
        Me.ImageList1.Images.SetKeyName(3, "cancel_a.gif")
        Me.ImageList1.Images.SetKeyName(4, "cc.gif")
        Me.ImageList1.Images.SetKeyName(5, "cc_a.gif")
        Me.ImageList1.Images.SetKeyName(6, "delete.gif")
        Me.ImageList1.Images.SetKeyName(7, "delete_a.gif")
        Me.ImageList1.Images.SetKeyName(8, "front.gif")
        Me.ImageList1.Images.SetKeyName(9, "front_a.gif")
        Me.ImageList1.Images.SetKeyName(10, "next.gif")
        Me.ImageList1.Images.SetKeyName(11, "next_a.gif")
        Me.ImageList1.Images.SetKeyName(12, "ok.gif")
        Me.ImageList1.Images.SetKeyName(13, "ok_a.gif")
        Me.ImageList1.Images.SetKeyName(14, "pause.gif")
        Me.ImageList1.Images.SetKeyName(15, "pause_a.gif")
        Me.ImageList1.Images.SetKeyName(16, "px.gif")
        Me.ImageList1.Images.SetKeyName(17, "px_a.gif")
        Me.ImageList1.Images.SetKeyName(18, "save.gif")
        Me.ImageList1.Images.SetKeyName(19, "speaker.gif")
        Me.ImageList1.Images.SetKeyName(20, "stop.gif")
        Me.ImageList1.Images.SetKeyName(21, "stop_a.gif")
        Me.ImageList1.Images.SetKeyName(22, "zj.gif")
        Me.ImageList1.Images.SetKeyName(23, "zj_a.gif")
        Me.ImageList1.Images.SetKeyName(24, "add.gif")
        Me.ImageList1.Images.SetKeyName(25, "add_a.gif")
        Me.ImageList1.Images.SetKeyName(26, "play.gif")
        Me.ImageList1.Images.SetKeyName(27, "play_a.gif")
        Me.ImageList1.Images.SetKeyName(28, "seek.gif")
        Me.ImageList1.Images.SetKeyName(29, "seek_a.gif")
        Me.ImageList1.Images.SetKeyName(30, "save_a.gif")
        Me.ImageList1.Images.SetKeyName(31, "book.GIF")
        '
        'ListBoxLb
        '
        Me.ListBoxLb.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ListBoxLb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListBoxLb.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ListBoxLb.ForeColor = System.Drawing.Color.White
        Me.ListBoxLb.HorizontalExtent = 10
        Me.ListBoxLb.Location = New System.Drawing.Point(0, 152)
        Me.ListBoxLb.Name = "ListBoxLb"
        Me.ListBoxLb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListBoxLb.Size = New System.Drawing.Size(120, 223)
        Me.ListBoxLb.TabIndex = 3
        '
        'PictureBoxBj1
        '
        Me.PictureBoxBj1.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.PictureBoxBj1.BackgroundImage = CType(resources.GetObject("PictureBoxBj1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBoxBj1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBoxBj1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxBj1.Location = New System.Drawing.Point(117, 26)
        Me.PictureBoxBj1.Name = "PictureBoxBj1"
        Me.PictureBoxBj1.Size = New System.Drawing.Size(476, 350)
        Me.PictureBoxBj1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxBj1.TabIndex = 96
        Me.PictureBoxBj1.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.BlueViolet
        Me.MenuStrip1.BackgroundImage = CType(resources.GetObject("MenuStrip1.BackgroundImage"), System.Drawing.Image)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件Menu, Me.查询方式Menu, Me.学习Menu, Me.编辑Menu, Me.工具Menu, Me.设置Menu, Me.帮助Menu, Me.升级Menu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(639, 24)
        Me.MenuStrip1.TabIndex = 173
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件Menu
        '
        Me.文件Menu.BackColor = System.Drawing.Color.Transparent
        Me.文件Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.汉语词句Menu, Me.电子书简Menu, Me.英语词句Menu, Me.ToolStripSeparator2, Me.复制词目Menu, Me.导出图片Menu, Me.复制例句Menu, Me.ToolStripSeparator1, Me.退出ToolStripMenuItem})
        Me.文件Menu.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.文件Menu.ForeColor = System.Drawing.Color.Black
        Me.文件Menu.Name = "文件Menu"
        Me.文件Menu.ShortcutKeyDisplayString = ""
        Me.文件Menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.文件Menu.Size = New System.Drawing.Size(66, 20)
        Me.文件Menu.Text = "文件(&F)"
        '
        '汉语词句Menu
        '
        Me.汉语词句Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.汉语词句Menu.ForeColor = System.Drawing.Color.White
        Me.汉语词句Menu.Name = "汉语词句Menu"
        Me.汉语词句Menu.Size = New System.Drawing.Size(126, 22)
        Me.汉语词句Menu.Text = "汉语词句"
        '
        '电子书简Menu
        '
        Me.电子书简Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.电子书简Menu.Enabled = False
        Me.电子书简Menu.ForeColor = System.Drawing.Color.White
        Me.电子书简Menu.Name = "电子书简Menu"
        Me.电子书简Menu.Size = New System.Drawing.Size(126, 22)
        Me.电子书简Menu.Text = "电子书简"
        Me.电子书简Menu.Visible = False
        '
        '英语词句Menu
        '
        Me.英语词句Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.英语词句Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.初小英语Menu, Me.高中英语Menu, Me.大学英语Menu, Me.其它英语Menu})
        Me.英语词句Menu.ForeColor = System.Drawing.Color.White
        Me.英语词句Menu.Name = "英语词句Menu"
        Me.英语词句Menu.Size = New System.Drawing.Size(126, 22)
        Me.英语词句Menu.Text = "英语词句"
        '
        '初小英语Menu
        '
        Me.初小英语Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.初小英语Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.一年级Menu, Me.二年级Menu, Me.三年级Menu, Me.四年级Menu, Me.五年级Menu, Me.六年级Menu, Me.七年级上Menu, Me.七年级下Menu, Me.八年级上Menu, Me.八年级下Menu, Me.九年级上Menu, Me.九年级下Menu})
        Me.初小英语Menu.Enabled = False
        Me.初小英语Menu.ForeColor = System.Drawing.Color.White
        Me.初小英语Menu.Name = "初小英语Menu"
        Me.初小英语Menu.Size = New System.Drawing.Size(126, 22)
        Me.初小英语Menu.Text = "初小英语"
        '
        '一年级Menu
        '
        Me.一年级Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.一年级Menu.ForeColor = System.Drawing.Color.White
        Me.一年级Menu.Name = "一年级Menu"
        Me.一年级Menu.Size = New System.Drawing.Size(126, 22)
        Me.一年级Menu.Text = "一年级"
        '
        '二年级Menu
        '
        Me.二年级Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.二年级Menu.ForeColor = System.Drawing.Color.White
        Me.二年级Menu.Name = "二年级Menu"
        Me.二年级Menu.Size = New System.Drawing.Size(126, 22)
        Me.二年级Menu.Text = "二年级"
        '
        '三年级Menu
        '
        Me.三年级Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.三年级Menu.ForeColor = System.Drawing.Color.White
        Me.三年级Menu.Name = "三年级Menu"
        Me.三年级Menu.Size = New System.Drawing.Size(126, 22)
        Me.三年级Menu.Text = "三年级"
        '
        '四年级Menu
        '
        Me.四年级Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.四年级Menu.ForeColor = System.Drawing.Color.White
        Me.四年级Menu.Name = "四年级Menu"
        Me.四年级Menu.Size = New System.Drawing.Size(126, 22)
        Me.四年级Menu.Text = "四年级"
        '
        '五年级Menu
        '
        Me.五年级Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.五年级Menu.ForeColor = System.Drawing.Color.White
        Me.五年级Menu.Name = "五年级Menu"
        Me.五年级Menu.Size = New System.Drawing.Size(126, 22)
        Me.五年级Menu.Text = "五年级"
        '
        '六年级Menu
        '
        Me.六年级Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.六年级Menu.ForeColor = System.Drawing.Color.White
        Me.六年级Menu.Name = "六年级Menu"
        Me.六年级Menu.Size = New System.Drawing.Size(126, 22)
        Me.六年级Menu.Text = "六年级"
        '
        '七年级上Menu
        '
        Me.七年级上Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.七年级上Menu.ForeColor = System.Drawing.Color.White
        Me.七年级上Menu.Name = "七年级上Menu"
        Me.七年级上Menu.Size = New System.Drawing.Size(126, 22)
        Me.七年级上Menu.Text = "七年级上"
        '
        '七年级下Menu
        '
        Me.七年级下Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.七年级下Menu.ForeColor = System.Drawing.Color.White
        Me.七年级下Menu.Name = "七年级下Menu"
        Me.七年级下Menu.Size = New System.Drawing.Size(126, 22)
        Me.七年级下Menu.Text = "七年级下"
        '
        '八年级上Menu
        '
        Me.八年级上Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.八年级上Menu.ForeColor = System.Drawing.Color.White
        Me.八年级上Menu.Name = "八年级上Menu"
        Me.八年级上Menu.Size = New System.Drawing.Size(126, 22)
        Me.八年级上Menu.Text = "八年级上"
        '
        '八年级下Menu
        '
        Me.八年级下Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.八年级下Menu.ForeColor = System.Drawing.Color.White
        Me.八年级下Menu.Name = "八年级下Menu"
        Me.八年级下Menu.Size = New System.Drawing.Size(126, 22)
        Me.八年级下Menu.Text = "八年级下"
        '
        '九年级上Menu
        '
        Me.九年级上Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.九年级上Menu.ForeColor = System.Drawing.Color.White
        Me.九年级上Menu.Name = "九年级上Menu"
        Me.九年级上Menu.Size = New System.Drawing.Size(126, 22)
        Me.九年级上Menu.Text = "九年级上"
        '
        '九年级下Menu
        '
        Me.九年级下Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.九年级下Menu.ForeColor = System.Drawing.Color.White
        Me.九年级下Menu.Name = "九年级下Menu"
        Me.九年级下Menu.Size = New System.Drawing.Size(126, 22)
        Me.九年级下Menu.Text = "九年级下"
        '
        '高中英语Menu
        '
        Me.高中英语Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.高中英语Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.高一上Menu, Me.高一下Menu, Me.高二上Menu, Me.高二下Menu, Me.高三上Menu, Me.高三下Menu, Me.高考词汇Menu})
        Me.高中英语Menu.Enabled = False
        Me.高中英语Menu.ForeColor = System.Drawing.Color.White
        Me.高中英语Menu.Name = "高中英语Menu"
        Me.高中英语Menu.Size = New System.Drawing.Size(126, 22)
        Me.高中英语Menu.Text = "高中英语"
        '
        '高一上Menu
        '
        Me.高一上Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.高一上Menu.ForeColor = System.Drawing.Color.White
        Me.高一上Menu.Name = "高一上Menu"
        Me.高一上Menu.Size = New System.Drawing.Size(126, 22)
        Me.高一上Menu.Text = "高一上"
        '
        '高一下Menu
        '
        Me.高一下Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.高一下Menu.ForeColor = System.Drawing.Color.White
        Me.高一下Menu.Name = "高一下Menu"
        Me.高一下Menu.Size = New System.Drawing.Size(126, 22)
        Me.高一下Menu.Text = "高一下"
        '
        '高二上Menu
        '
        Me.高二上Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.高二上Menu.ForeColor = System.Drawing.Color.White
        Me.高二上Menu.Name = "高二上Menu"
        Me.高二上Menu.Size = New System.Drawing.Size(126, 22)
        Me.高二上Menu.Text = "高二上"
        '
        '高二下Menu
        '
        Me.高二下Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.高二下Menu.ForeColor = System.Drawing.Color.White
        Me.高二下Menu.Name = "高二下Menu"
        Me.高二下Menu.Size = New System.Drawing.Size(126, 22)
        Me.高二下Menu.Text = "高二下"
        '
        '高三上Menu
        '
        Me.高三上Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.高三上Menu.ForeColor = System.Drawing.Color.White
        Me.高三上Menu.Name = "高三上Menu"
        Me.高三上Menu.Size = New System.Drawing.Size(126, 22)
        Me.高三上Menu.Text = "高三上"
        '
        '高三下Menu
        '
        Me.高三下Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.高三下Menu.ForeColor = System.Drawing.Color.White
        Me.高三下Menu.Name = "高三下Menu"
        Me.高三下Menu.Size = New System.Drawing.Size(126, 22)
        Me.高三下Menu.Text = "高三下"
        '
        '高考词汇Menu
        '
        Me.高考词汇Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.高考词汇Menu.ForeColor = System.Drawing.Color.White
        Me.高考词汇Menu.Name = "高考词汇Menu"
        Me.高考词汇Menu.Size = New System.Drawing.Size(126, 22)
        Me.高考词汇Menu.Text = "高考词汇"
        '
        '大学英语Menu
        '
        Me.大学英语Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.大学英语Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.四级词汇Menu, Me.考研词汇Menu, Me.考研词组Menu, Me.GRE词汇Menu})
        Me.大学英语Menu.Enabled = False
        Me.大学英语Menu.ForeColor = System.Drawing.Color.White
        Me.大学英语Menu.Name = "大学英语Menu"
        Me.大学英语Menu.Size = New System.Drawing.Size(126, 22)
        Me.大学英语Menu.Text = "大学英语"
        '
        '四级词汇Menu
        '
        Me.四级词汇Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.四级词汇Menu.Enabled = False
        Me.四级词汇Menu.ForeColor = System.Drawing.Color.White
        Me.四级词汇Menu.Name = "四级词汇Menu"
        Me.四级词汇Menu.Size = New System.Drawing.Size(126, 22)
        Me.四级词汇Menu.Text = "四级词汇"
        '
        '考研词汇Menu
        '
        Me.考研词汇Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.考研词汇Menu.ForeColor = System.Drawing.Color.White
        Me.考研词汇Menu.Name = "考研词汇Menu"
        Me.考研词汇Menu.Size = New System.Drawing.Size(126, 22)
        Me.考研词汇Menu.Text = "考研词汇"
        '
        '考研词组Menu
        '
        Me.考研词组Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.考研词组Menu.Enabled = False
        Me.考研词组Menu.ForeColor = System.Drawing.Color.White
        Me.考研词组Menu.Name = "考研词组Menu"
        Me.考研词组Menu.Size = New System.Drawing.Size(126, 22)
        Me.考研词组Menu.Text = "考研词组"
        '
        'GRE词汇Menu
        '
        Me.GRE词汇Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.GRE词汇Menu.ForeColor = System.Drawing.Color.White
        Me.GRE词汇Menu.Name = "GRE词汇Menu"
        Me.GRE词汇Menu.Size = New System.Drawing.Size(126, 22)
        Me.GRE词汇Menu.Text = "GRE词汇"
        '
        '其它英语Menu
        '
        Me.其它英语Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.其它英语Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.综合词汇Menu, Me.英语词组ToolStripMenuItem, Me.英语口语ToolStripMenuItem, Me.英语句子Menu})
        Me.其它英语Menu.Enabled = False
        Me.其它英语Menu.ForeColor = System.Drawing.Color.White
        Me.其它英语Menu.Name = "其它英语Menu"
        Me.其它英语Menu.Size = New System.Drawing.Size(126, 22)
        Me.其它英语Menu.Text = "其它英语"
        '
        '综合词汇Menu
        '
        Me.综合词汇Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.综合词汇Menu.ForeColor = System.Drawing.Color.White
        Me.综合词汇Menu.Name = "综合词汇Menu"
        Me.综合词汇Menu.Size = New System.Drawing.Size(126, 22)
        Me.综合词汇Menu.Text = "综合词汇"
        '
        '英语词组ToolStripMenuItem
        '
        Me.英语词组ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.英语词组ToolStripMenuItem.Enabled = False
        Me.英语词组ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.英语词组ToolStripMenuItem.Name = "英语词组ToolStripMenuItem"
        Me.英语词组ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.英语词组ToolStripMenuItem.Text = "英语词组"
        '
        '英语口语ToolStripMenuItem
        '
        Me.英语口语ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.英语口语ToolStripMenuItem.Enabled = False
        Me.英语口语ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.英语口语ToolStripMenuItem.Name = "英语口语ToolStripMenuItem"
        Me.英语口语ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.英语口语ToolStripMenuItem.Text = "英语口语"
        '
        '英语句子Menu
        '
        Me.英语句子Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.英语句子Menu.Enabled = False
        Me.英语句子Menu.ForeColor = System.Drawing.Color.White
        Me.英语句子Menu.Name = "英语句子Menu"
        Me.英语句子Menu.Size = New System.Drawing.Size(126, 22)
        Me.英语句子Menu.Text = "英语句子"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.BackColor = System.Drawing.Color.BlueViolet
        Me.ToolStripSeparator2.ForeColor = System.Drawing.Color.White
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(123, 1)
        '
        '复制词目Menu
        '
        Me.复制词目Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.复制词目Menu.Enabled = False
        Me.复制词目Menu.ForeColor = System.Drawing.Color.White
        Me.复制词目Menu.Name = "复制词目Menu"
        Me.复制词目Menu.Size = New System.Drawing.Size(126, 22)
        Me.复制词目Menu.Text = "复制词目"
        '
        '导出图片Menu
        '
        Me.导出图片Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.导出图片Menu.Enabled = False
        Me.导出图片Menu.ForeColor = System.Drawing.Color.White
        Me.导出图片Menu.Name = "导出图片Menu"
        Me.导出图片Menu.Size = New System.Drawing.Size(126, 22)
        Me.导出图片Menu.Text = "导出图片"
        '
        '复制例句Menu
        '
        Me.复制例句Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.复制例句Menu.Enabled = False
        Me.复制例句Menu.ForeColor = System.Drawing.Color.White
        Me.复制例句Menu.Name = "复制例句Menu"
        Me.复制例句Menu.Size = New System.Drawing.Size(126, 22)
        Me.复制例句Menu.Text = "复制例句"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.BackColor = System.Drawing.Color.BlueViolet
        Me.ToolStripSeparator1.ForeColor = System.Drawing.Color.White
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(123, 1)
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.退出ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        '查询方式Menu
        '
        Me.查询方式Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.音码Menu, Me.词目Menu, Me.词义Menu, Me.字数Menu, Me.句子Menu, Me.叠字Menu, Me.词性Menu, Me.分类Menu, Me.词类Menu, Me.ToolStripSeparator3, Me.近义Menu, Me.反义Menu, Me.形似Menu})
        Me.查询方式Menu.Enabled = False
        Me.查询方式Menu.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.查询方式Menu.ForeColor = System.Drawing.Color.Black
        Me.查询方式Menu.Name = "查询方式Menu"
        Me.查询方式Menu.ShortcutKeyDisplayString = ""
        Me.查询方式Menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.查询方式Menu.Size = New System.Drawing.Size(66, 20)
        Me.查询方式Menu.Text = "方式(&W)"
        '
        '音码Menu
        '
        Me.音码Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.音码Menu.ForeColor = System.Drawing.Color.White
        Me.音码Menu.Name = "音码Menu"
        Me.音码Menu.Size = New System.Drawing.Size(100, 22)
        Me.音码Menu.Text = "音码"
        '
        '词目Menu
        '
        Me.词目Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.词目Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.前缀Menu, Me.后缀Menu, Me.词根Menu})
        Me.词目Menu.ForeColor = System.Drawing.Color.White
        Me.词目Menu.Name = "词目Menu"
        Me.词目Menu.Size = New System.Drawing.Size(100, 22)
        Me.词目Menu.Text = "词目"
        '
        '前缀Menu
        '
        Me.前缀Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.前缀Menu.ForeColor = System.Drawing.Color.White
        Me.前缀Menu.Name = "前缀Menu"
        Me.前缀Menu.Size = New System.Drawing.Size(100, 22)
        Me.前缀Menu.Text = "前缀"
        Me.前缀Menu.Visible = False
        '
        '后缀Menu
        '
        Me.后缀Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.后缀Menu.ForeColor = System.Drawing.Color.White
        Me.后缀Menu.Name = "后缀Menu"
        Me.后缀Menu.Size = New System.Drawing.Size(100, 22)
        Me.后缀Menu.Text = "后缀"
        Me.后缀Menu.Visible = False
        '
        '词根Menu
        '
        Me.词根Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.词根Menu.ForeColor = System.Drawing.Color.White
        Me.词根Menu.Name = "词根Menu"
        Me.词根Menu.Size = New System.Drawing.Size(100, 22)
        Me.词根Menu.Text = "词根"
        Me.词根Menu.Visible = False
        '
        '词义Menu
        '
        Me.词义Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.词义Menu.ForeColor = System.Drawing.Color.White
        Me.词义Menu.Name = "词义Menu"
        Me.词义Menu.Size = New System.Drawing.Size(100, 22)
        Me.词义Menu.Text = "词义"
        '
        '字数Menu
        '
        Me.字数Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.字数Menu.ForeColor = System.Drawing.Color.White
        Me.字数Menu.Name = "字数Menu"
        Me.字数Menu.Size = New System.Drawing.Size(100, 22)
        Me.字数Menu.Text = "字数"
        '
        '句子Menu
        '
        Me.句子Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.句子Menu.ForeColor = System.Drawing.Color.White
        Me.句子Menu.Name = "句子Menu"
        Me.句子Menu.Size = New System.Drawing.Size(100, 22)
        Me.句子Menu.Text = "句子"
        '
        '叠字Menu
        '
        Me.叠字Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.叠字Menu.ForeColor = System.Drawing.Color.White
        Me.叠字Menu.Name = "叠字Menu"
        Me.叠字Menu.Size = New System.Drawing.Size(100, 22)
        Me.叠字Menu.Text = "叠字"
        '
        '词性Menu
        '
        Me.词性Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.词性Menu.ForeColor = System.Drawing.Color.White
        Me.词性Menu.Name = "词性Menu"
        Me.词性Menu.Size = New System.Drawing.Size(100, 22)
        Me.词性Menu.Text = "词性"
        '
        '分类Menu
        '
        Me.分类Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.分类Menu.ForeColor = System.Drawing.Color.White
        Me.分类Menu.Name = "分类Menu"
        Me.分类Menu.Size = New System.Drawing.Size(100, 22)
        Me.分类Menu.Text = "分类"
        '
        '词类Menu
        '
        Me.词类Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.词类Menu.ForeColor = System.Drawing.Color.White
        Me.词类Menu.Name = "词类Menu"
        Me.词类Menu.Size = New System.Drawing.Size(100, 22)
        Me.词类Menu.Text = "词类"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.BackColor = System.Drawing.Color.BlueViolet
        Me.ToolStripSeparator3.ForeColor = System.Drawing.Color.White
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(97, 1)
        '
        '近义Menu
        '
        Me.近义Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.近义Menu.Enabled = False
        Me.近义Menu.ForeColor = System.Drawing.Color.White
        Me.近义Menu.Name = "近义Menu"
        Me.近义Menu.Size = New System.Drawing.Size(100, 22)
        Me.近义Menu.Text = "近义"
        '
        '反义Menu
        '
        Me.反义Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.反义Menu.Enabled = False
        Me.反义Menu.ForeColor = System.Drawing.Color.White
        Me.反义Menu.Name = "反义Menu"
        Me.反义Menu.Size = New System.Drawing.Size(100, 22)
        Me.反义Menu.Text = "反义"
        '
        '形似Menu
        '
        Me.形似Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.形似Menu.Enabled = False
        Me.形似Menu.ForeColor = System.Drawing.Color.White
        Me.形似Menu.Name = "形似Menu"
        Me.形似Menu.Size = New System.Drawing.Size(100, 22)
        Me.形似Menu.Text = "形似"
        '
        '学习Menu
        '
        Me.学习Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.打字识记Menu, Me.词句联播Menu, Me.词语接龙Menu, Me.单词配对Menu, Me.壁纸识记Menu})
        Me.学习Menu.Enabled = False
        Me.学习Menu.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.学习Menu.ForeColor = System.Drawing.Color.Black
        Me.学习Menu.Name = "学习Menu"
        Me.学习Menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.学习Menu.Size = New System.Drawing.Size(66, 20)
        Me.学习Menu.Text = "学习(&X)"
        '
        '打字识记Menu
        '
        Me.打字识记Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.打字识记Menu.Enabled = False
        Me.打字识记Menu.ForeColor = System.Drawing.Color.White
        Me.打字识记Menu.Name = "打字识记Menu"
        Me.打字识记Menu.Size = New System.Drawing.Size(126, 22)
        Me.打字识记Menu.Text = "打字识记"
        '
        '词句联播Menu
        '
        Me.词句联播Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.词句联播Menu.Enabled = False
        Me.词句联播Menu.ForeColor = System.Drawing.Color.White
        Me.词句联播Menu.Name = "词句联播Menu"
        Me.词句联播Menu.Size = New System.Drawing.Size(126, 22)
        Me.词句联播Menu.Text = "词句联播"
        '
        '词语接龙Menu
        '
        Me.词语接龙Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.词语接龙Menu.Enabled = False
        Me.词语接龙Menu.ForeColor = System.Drawing.Color.White
        Me.词语接龙Menu.Name = "词语接龙Menu"
        Me.词语接龙Menu.Size = New System.Drawing.Size(126, 22)
        Me.词语接龙Menu.Text = "词语接龙"
        '
        '单词配对Menu
        '
        Me.单词配对Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.单词配对Menu.Enabled = False
        Me.单词配对Menu.ForeColor = System.Drawing.Color.White
        Me.单词配对Menu.Name = "单词配对Menu"
        Me.单词配对Menu.Size = New System.Drawing.Size(126, 22)
        Me.单词配对Menu.Text = "单词配对"
        '
        '壁纸识记Menu
        '
        Me.壁纸识记Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.壁纸识记Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.调整壁纸布局Menu, Me.壁纸识记预览Menu})
        Me.壁纸识记Menu.Enabled = False
        Me.壁纸识记Menu.ForeColor = System.Drawing.Color.White
        Me.壁纸识记Menu.Name = "壁纸识记Menu"
        Me.壁纸识记Menu.Size = New System.Drawing.Size(126, 22)
        Me.壁纸识记Menu.Text = "壁纸识记"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackColor = System.Drawing.Color.BlueViolet
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.树状成语ToolStripMenuItem, Me.藤状成语ToolStripMenuItem, Me.闪电成语ToolStripMenuItem, Me.环状成语ToolStripMenuItem})
        Me.ToolStripMenuItem1.ForeColor = System.Drawing.Color.White
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem1.Text = "选择词树样式"
        '
        '树状成语ToolStripMenuItem
        '
        Me.树状成语ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.树状成语ToolStripMenuItem.Checked = True
        Me.树状成语ToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.树状成语ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.树状成语ToolStripMenuItem.Name = "树状成语ToolStripMenuItem"
        Me.树状成语ToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.树状成语ToolStripMenuItem.Text = "树状"
        '
        '藤状成语ToolStripMenuItem
        '
        Me.藤状成语ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.藤状成语ToolStripMenuItem.Enabled = False
        Me.藤状成语ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.藤状成语ToolStripMenuItem.Name = "藤状成语ToolStripMenuItem"
        Me.藤状成语ToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.藤状成语ToolStripMenuItem.Text = "藤状"
        '
        '闪电成语ToolStripMenuItem
        '
        Me.闪电成语ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.闪电成语ToolStripMenuItem.Enabled = False
        Me.闪电成语ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.闪电成语ToolStripMenuItem.Name = "闪电成语ToolStripMenuItem"
        Me.闪电成语ToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.闪电成语ToolStripMenuItem.Text = "环状"
        '
        '环状成语ToolStripMenuItem
        '
        Me.环状成语ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.环状成语ToolStripMenuItem.Enabled = False
        Me.环状成语ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.环状成语ToolStripMenuItem.Name = "环状成语ToolStripMenuItem"
        Me.环状成语ToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.环状成语ToolStripMenuItem.Text = "闪电状"
        '
        '调整壁纸布局Menu
        '
        Me.调整壁纸布局Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.调整壁纸布局Menu.ForeColor = System.Drawing.Color.White
        Me.调整壁纸布局Menu.Name = "调整壁纸布局Menu"
        Me.调整壁纸布局Menu.Size = New System.Drawing.Size(152, 22)
        Me.调整壁纸布局Menu.Text = "调整壁纸布局"
        '
        '壁纸识记预览Menu
        '
        Me.壁纸识记预览Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.壁纸识记预览Menu.ForeColor = System.Drawing.Color.White
        Me.壁纸识记预览Menu.Name = "壁纸识记预览Menu"
        Me.壁纸识记预览Menu.Size = New System.Drawing.Size(152, 22)
        Me.壁纸识记预览Menu.Text = "壁纸识记预览"
        '
        '编辑Menu
        '
        Me.编辑Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文字Menu, Me.声音Menu, Me.背景Menu, Me.前景Menu, Me.歌词Menu, Me.书简Menu, Me.影集Menu})
        Me.编辑Menu.Enabled = False
        Me.编辑Menu.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.编辑Menu.ForeColor = System.Drawing.Color.Black
        Me.编辑Menu.Name = "编辑Menu"
        Me.编辑Menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.编辑Menu.Size = New System.Drawing.Size(66, 20)
        Me.编辑Menu.Text = "编辑(&E)"
        '
        '文字Menu
        '
        Me.文字Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.文字Menu.ForeColor = System.Drawing.Color.White
        Me.文字Menu.Name = "文字Menu"
        Me.文字Menu.Size = New System.Drawing.Size(100, 22)
        Me.文字Menu.Text = "文字"
        '
        '声音Menu
        '
        Me.声音Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.声音Menu.ForeColor = System.Drawing.Color.White
        Me.声音Menu.Name = "声音Menu"
        Me.声音Menu.Size = New System.Drawing.Size(100, 22)
        Me.声音Menu.Text = "声音"
        '
        '背景Menu
        '
        Me.背景Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.背景Menu.ForeColor = System.Drawing.Color.White
        Me.背景Menu.Name = "背景Menu"
        Me.背景Menu.Size = New System.Drawing.Size(100, 22)
        Me.背景Menu.Text = "背景"
        '
        '前景Menu
        '
        Me.前景Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.前景Menu.ForeColor = System.Drawing.Color.White
        Me.前景Menu.Name = "前景Menu"
        Me.前景Menu.Size = New System.Drawing.Size(100, 22)
        Me.前景Menu.Text = "前景"
        '
        '歌词Menu
        '
        Me.歌词Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.歌词Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.行序Menu, Me.字序Menu, Me.音乐背景Menu, Me.音乐前景Menu, Me.恢复歌词MenuItem})
        Me.歌词Menu.Enabled = False
        Me.歌词Menu.ForeColor = System.Drawing.Color.White
        Me.歌词Menu.Name = "歌词Menu"
        Me.歌词Menu.Size = New System.Drawing.Size(100, 22)
        Me.歌词Menu.Text = "歌词"
        '
        '行序Menu
        '
        Me.行序Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.行序Menu.ForeColor = System.Drawing.Color.White
        Me.行序Menu.Name = "行序Menu"
        Me.行序Menu.Size = New System.Drawing.Size(165, 22)
        Me.行序Menu.Text = "行序"
        '
        '字序Menu
        '
        Me.字序Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.字序Menu.ForeColor = System.Drawing.Color.White
        Me.字序Menu.Name = "字序Menu"
        Me.字序Menu.Size = New System.Drawing.Size(165, 22)
        Me.字序Menu.Text = "字序"
        '
        '音乐背景Menu
        '
        Me.音乐背景Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.音乐背景Menu.ForeColor = System.Drawing.Color.White
        Me.音乐背景Menu.Name = "音乐背景Menu"
        Me.音乐背景Menu.Size = New System.Drawing.Size(165, 22)
        Me.音乐背景Menu.Text = "音乐背景"
        '
        '音乐前景Menu
        '
        Me.音乐前景Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.音乐前景Menu.ForeColor = System.Drawing.Color.White
        Me.音乐前景Menu.Name = "音乐前景Menu"
        Me.音乐前景Menu.Size = New System.Drawing.Size(165, 22)
        Me.音乐前景Menu.Text = "音乐前景"
        '
        '恢复歌词MenuItem
        '
        Me.恢复歌词MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.恢复歌词MenuItem.ForeColor = System.Drawing.Color.White
        Me.恢复歌词MenuItem.Name = "恢复歌词MenuItem"
        Me.恢复歌词MenuItem.Size = New System.Drawing.Size(165, 22)
        Me.恢复歌词MenuItem.Text = "恢复原歌词配置"
        '
        '书简Menu
        '
        Me.书简Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.书简Menu.Enabled = False
        Me.书简Menu.ForeColor = System.Drawing.Color.White
        Me.书简Menu.Name = "书简Menu"
        Me.书简Menu.Size = New System.Drawing.Size(100, 22)
        Me.书简Menu.Text = "书简"
        '
        '影集Menu
        '
        Me.影集Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.影集Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.照片文字MenuItem, Me.照片背景MenuItem, Me.照片配景MenuItem})
        Me.影集Menu.Enabled = False
        Me.影集Menu.ForeColor = System.Drawing.Color.White
        Me.影集Menu.Name = "影集Menu"
        Me.影集Menu.Size = New System.Drawing.Size(100, 22)
        Me.影集Menu.Text = "影集"
        '
        '照片文字MenuItem
        '
        Me.照片文字MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.照片文字MenuItem.ForeColor = System.Drawing.Color.White
        Me.照片文字MenuItem.Name = "照片文字MenuItem"
        Me.照片文字MenuItem.Size = New System.Drawing.Size(126, 22)
        Me.照片文字MenuItem.Text = "照片文字"
        '
        '照片背景MenuItem
        '
        Me.照片背景MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.照片背景MenuItem.ForeColor = System.Drawing.Color.White
        Me.照片背景MenuItem.Name = "照片背景MenuItem"
        Me.照片背景MenuItem.Size = New System.Drawing.Size(126, 22)
        Me.照片背景MenuItem.Text = "照片背景"
        '
        '照片配景MenuItem
        '
        Me.照片配景MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.照片配景MenuItem.ForeColor = System.Drawing.Color.White
        Me.照片配景MenuItem.Name = "照片配景MenuItem"
        Me.照片配景MenuItem.Size = New System.Drawing.Size(126, 22)
        Me.照片配景MenuItem.Text = "照片配景"
        '
        '工具Menu
        '
        Me.工具Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.音乐播放Menu, Me.家庭影集Menu, Me.计划安排Menu})
        Me.工具Menu.Enabled = False
        Me.工具Menu.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.工具Menu.ForeColor = System.Drawing.Color.Black
        Me.工具Menu.Name = "工具Menu"
        Me.工具Menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.工具Menu.Size = New System.Drawing.Size(66, 20)
        Me.工具Menu.Text = "工具(&T)"
        '
        '音乐播放Menu
        '
        Me.音乐播放Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.音乐播放Menu.ForeColor = System.Drawing.Color.White
        Me.音乐播放Menu.Name = "音乐播放Menu"
        Me.音乐播放Menu.Size = New System.Drawing.Size(126, 22)
        Me.音乐播放Menu.Text = "音乐播放"
        '
        '家庭影集Menu
        '
        Me.家庭影集Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.家庭影集Menu.ForeColor = System.Drawing.Color.White
        Me.家庭影集Menu.Name = "家庭影集Menu"
        Me.家庭影集Menu.Size = New System.Drawing.Size(126, 22)
        Me.家庭影集Menu.Text = "家庭影集"
        '
        '计划安排Menu
        '
        Me.计划安排Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.计划安排Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.课程表MenuItem, Me.日程表MenuItem})
        Me.计划安排Menu.ForeColor = System.Drawing.Color.White
        Me.计划安排Menu.Name = "计划安排Menu"
        Me.计划安排Menu.Size = New System.Drawing.Size(126, 22)
        Me.计划安排Menu.Text = "计划安排"
        '
        '课程表MenuItem
        '
        Me.课程表MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.课程表MenuItem.ForeColor = System.Drawing.Color.White
        Me.课程表MenuItem.Name = "课程表MenuItem"
        Me.课程表MenuItem.Size = New System.Drawing.Size(113, 22)
        Me.课程表MenuItem.Text = "课程表"
        '
        '日程表MenuItem
        '
        Me.日程表MenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.日程表MenuItem.ForeColor = System.Drawing.Color.White
        Me.日程表MenuItem.Name = "日程表MenuItem"
        Me.日程表MenuItem.Size = New System.Drawing.Size(113, 22)
        Me.日程表MenuItem.Text = "日程表"
        '
        '设置Menu
        '
        Me.设置Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.词库范围MenuItem1, Me.系统配置优先Menu, Me.音效效果Menu, Me.显示方式Menu, Me.朗读速度ComBox, Me.音乐方式MenuItem1, Me.桌面设置Menu})
        Me.设置Menu.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.设置Menu.ForeColor = System.Drawing.Color.Black
        Me.设置Menu.Name = "设置Menu"
        Me.设置Menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.设置Menu.Size = New System.Drawing.Size(66, 20)
        Me.设置Menu.Text = "设置(&S)"
        '
        '词库范围MenuItem1
        '
        Me.词库范围MenuItem1.BackColor = System.Drawing.Color.BlueViolet
        Me.词库范围MenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.原始词库Menu, Me.结果词库Menu})
        Me.词库范围MenuItem1.ForeColor = System.Drawing.Color.White
        Me.词库范围MenuItem1.Name = "词库范围MenuItem1"
        Me.词库范围MenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.词库范围MenuItem1.Text = "词库范围"
        '
        '原始词库Menu
        '
        Me.原始词库Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.原始词库Menu.Checked = True
        Me.原始词库Menu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.原始词库Menu.ForeColor = System.Drawing.Color.White
        Me.原始词库Menu.Name = "原始词库Menu"
        Me.原始词库Menu.Size = New System.Drawing.Size(126, 22)
        Me.原始词库Menu.Text = "原始词库"
        '
        '结果词库Menu
        '
        Me.结果词库Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.结果词库Menu.Enabled = False
        Me.结果词库Menu.ForeColor = System.Drawing.Color.White
        Me.结果词库Menu.Name = "结果词库Menu"
        Me.结果词库Menu.Size = New System.Drawing.Size(126, 22)
        Me.结果词库Menu.Text = "结果词库"
        '
        '系统配置优先Menu
        '
        Me.系统配置优先Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.系统配置优先Menu.Checked = True
        Me.系统配置优先Menu.CheckOnClick = True
        Me.系统配置优先Menu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.系统配置优先Menu.ForeColor = System.Drawing.Color.White
        Me.系统配置优先Menu.Name = "系统配置优先Menu"
        Me.系统配置优先Menu.Size = New System.Drawing.Size(181, 22)
        Me.系统配置优先Menu.Text = "系统配置优先"
        Me.系统配置优先Menu.Visible = False
        '
        '音效效果Menu
        '
        Me.音效效果Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.音效效果Menu.Checked = True
        Me.音效效果Menu.CheckOnClick = True
        Me.音效效果Menu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.音效效果Menu.ForeColor = System.Drawing.Color.White
        Me.音效效果Menu.Name = "音效效果Menu"
        Me.音效效果Menu.Size = New System.Drawing.Size(181, 22)
        Me.音效效果Menu.Text = "开启音效"
        '
        '显示方式Menu
        '
        Me.显示方式Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.显示方式Menu.Checked = True
        Me.显示方式Menu.CheckOnClick = True
        Me.显示方式Menu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.显示方式Menu.ForeColor = System.Drawing.Color.White
        Me.显示方式Menu.Name = "显示方式Menu"
        Me.显示方式Menu.Size = New System.Drawing.Size(181, 22)
        Me.显示方式Menu.Text = "多媒体方式显示"
        '
        '朗读速度ComBox
        '
        Me.朗读速度ComBox.BackColor = System.Drawing.Color.BlueViolet
        Me.朗读速度ComBox.Enabled = False
        Me.朗读速度ComBox.ForeColor = System.Drawing.Color.White
        Me.朗读速度ComBox.Items.AddRange(New Object() {"快速朗读", "中速朗读", "慢速朗读"})
        Me.朗读速度ComBox.Name = "朗读速度ComBox"
        Me.朗读速度ComBox.Size = New System.Drawing.Size(121, 20)
        Me.朗读速度ComBox.Text = "朗读速度"
        Me.朗读速度ComBox.Visible = False
        '
        '音乐方式MenuItem1
        '
        Me.音乐方式MenuItem1.BackColor = System.Drawing.Color.BlueViolet
        Me.音乐方式MenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.窗口播放MenuItem2, Me.全屏播放MenuItem2, Me.列表点播MenuItem2, Me.列表连播MenuItem2})
        Me.音乐方式MenuItem1.Enabled = False
        Me.音乐方式MenuItem1.ForeColor = System.Drawing.Color.White
        Me.音乐方式MenuItem1.Name = "音乐方式MenuItem1"
        Me.音乐方式MenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.音乐方式MenuItem1.Text = "音乐方式"
        '
        '窗口播放MenuItem2
        '
        Me.窗口播放MenuItem2.BackColor = System.Drawing.Color.BlueViolet
        Me.窗口播放MenuItem2.Enabled = False
        Me.窗口播放MenuItem2.ForeColor = System.Drawing.Color.White
        Me.窗口播放MenuItem2.Name = "窗口播放MenuItem2"
        Me.窗口播放MenuItem2.Size = New System.Drawing.Size(126, 22)
        Me.窗口播放MenuItem2.Text = "窗口播放"
        '
        '全屏播放MenuItem2
        '
        Me.全屏播放MenuItem2.BackColor = System.Drawing.Color.BlueViolet
        Me.全屏播放MenuItem2.Enabled = False
        Me.全屏播放MenuItem2.ForeColor = System.Drawing.Color.White
        Me.全屏播放MenuItem2.Name = "全屏播放MenuItem2"
        Me.全屏播放MenuItem2.Size = New System.Drawing.Size(126, 22)
        Me.全屏播放MenuItem2.Text = "全屏播放"
        '
        '列表点播MenuItem2
        '
        Me.列表点播MenuItem2.BackColor = System.Drawing.Color.BlueViolet
        Me.列表点播MenuItem2.Enabled = False
        Me.列表点播MenuItem2.ForeColor = System.Drawing.Color.White
        Me.列表点播MenuItem2.Name = "列表点播MenuItem2"
        Me.列表点播MenuItem2.Size = New System.Drawing.Size(126, 22)
        Me.列表点播MenuItem2.Text = "列表点播"
        '
        '列表连播MenuItem2
        '
        Me.列表连播MenuItem2.BackColor = System.Drawing.Color.BlueViolet
        Me.列表连播MenuItem2.Enabled = False
        Me.列表连播MenuItem2.ForeColor = System.Drawing.Color.White
        Me.列表连播MenuItem2.Name = "列表连播MenuItem2"
        Me.列表连播MenuItem2.Size = New System.Drawing.Size(126, 22)
        Me.列表连播MenuItem2.Text = "列表连播"
        '
        '桌面设置Menu
        '
        Me.桌面设置Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.桌面设置Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.使用壁纸识记Menu, Me.显示成语树Menu, Me.显示课程表Menu, Me.显示日程表Menu, Me.显示单词表Menu, Me.壁纸自动变化Menu})
        Me.桌面设置Menu.ForeColor = System.Drawing.Color.White
        Me.桌面设置Menu.Name = "桌面设置Menu"
        Me.桌面设置Menu.Size = New System.Drawing.Size(181, 22)
        Me.桌面设置Menu.Text = "桌面设置"
        '
        '使用壁纸识记Menu
        '
        Me.使用壁纸识记Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.使用壁纸识记Menu.Checked = True
        Me.使用壁纸识记Menu.CheckOnClick = True
        Me.使用壁纸识记Menu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.使用壁纸识记Menu.ForeColor = System.Drawing.Color.White
        Me.使用壁纸识记Menu.Name = "使用壁纸识记Menu"
        Me.使用壁纸识记Menu.Size = New System.Drawing.Size(152, 22)
        Me.使用壁纸识记Menu.Text = "启用壁纸识记"
        '
        '显示成语树Menu
        '
        Me.显示成语树Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.显示成语树Menu.Checked = True
        Me.显示成语树Menu.CheckOnClick = True
        Me.显示成语树Menu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.显示成语树Menu.ForeColor = System.Drawing.Color.White
        Me.显示成语树Menu.Name = "显示成语树Menu"
        Me.显示成语树Menu.Size = New System.Drawing.Size(152, 22)
        Me.显示成语树Menu.Text = "显示成语树"
        '
        '显示课程表Menu
        '
        Me.显示课程表Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.显示课程表Menu.CheckOnClick = True
        Me.显示课程表Menu.ForeColor = System.Drawing.Color.White
        Me.显示课程表Menu.Name = "显示课程表Menu"
        Me.显示课程表Menu.Size = New System.Drawing.Size(152, 22)
        Me.显示课程表Menu.Text = "显示课程表"
        '
        '显示日程表Menu
        '
        Me.显示日程表Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.显示日程表Menu.CheckOnClick = True
        Me.显示日程表Menu.ForeColor = System.Drawing.Color.White
        Me.显示日程表Menu.Name = "显示日程表Menu"
        Me.显示日程表Menu.Size = New System.Drawing.Size(152, 22)
        Me.显示日程表Menu.Text = "显示日程表"
        '
        '显示单词表Menu
        '
        Me.显示单词表Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.显示单词表Menu.Checked = True
        Me.显示单词表Menu.CheckOnClick = True
        Me.显示单词表Menu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.显示单词表Menu.ForeColor = System.Drawing.Color.White
        Me.显示单词表Menu.Name = "显示单词表Menu"
        Me.显示单词表Menu.Size = New System.Drawing.Size(152, 22)
        Me.显示单词表Menu.Text = "显示单词表"
        '
        '壁纸自动变化Menu
        '
        Me.壁纸自动变化Menu.BackColor = System.Drawing.Color.BlueViolet
        Me.壁纸自动变化Menu.ForeColor = System.Drawing.Color.White
        Me.壁纸自动变化Menu.Name = "壁纸自动变化Menu"
        Me.壁纸自动变化Menu.Size = New System.Drawing.Size(152, 22)
        Me.壁纸自动变化Menu.Text = "壁纸自动变化"
        '
        '帮助Menu
        '
        Me.帮助Menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.帮助ToolStripMenuItem1, Me.注册ToolStripMenuItem})
        Me.帮助Menu.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.帮助Menu.ForeColor = System.Drawing.Color.Black
        Me.帮助Menu.Name = "帮助Menu"
        Me.帮助Menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.帮助Menu.Size = New System.Drawing.Size(66, 20)
        Me.帮助Menu.Text = "帮助(&H)"
        '
        '帮助ToolStripMenuItem1
        '
        Me.帮助ToolStripMenuItem1.BackColor = System.Drawing.Color.BlueViolet
        Me.帮助ToolStripMenuItem1.ForeColor = System.Drawing.Color.White
        Me.帮助ToolStripMenuItem1.Name = "帮助ToolStripMenuItem1"
        Me.帮助ToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.帮助ToolStripMenuItem1.Text = "帮助"
        '
        '注册ToolStripMenuItem
        '
        Me.注册ToolStripMenuItem.BackColor = System.Drawing.Color.BlueViolet
        Me.注册ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.注册ToolStripMenuItem.Name = "注册ToolStripMenuItem"
        Me.注册ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.注册ToolStripMenuItem.Text = "注册"
        '
        '升级Menu
        '
        Me.升级Menu.Name = "升级Menu"
        Me.升级Menu.Size = New System.Drawing.Size(59, 20)
        Me.升级Menu.Text = "升级(&U)"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackgroundImage = CType(resources.GetObject("StatusStrip1.BackgroundImage"), System.Drawing.Image)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1, Me.文件Status, Me.LabTpts, Me.提示Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 451)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(639, 22)
        Me.StatusStrip1.TabIndex = 175
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackgroundImage = CType(resources.GetObject("ToolStripStatusLabel2.BackgroundImage"), System.Drawing.Image)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.ToolStripProgressBar1.ForeColor = System.Drawing.Color.SpringGreen
        Me.ToolStripProgressBar1.Margin = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(117, 21)
        Me.ToolStripProgressBar1.Step = 5
        '
        '文件Status
        '
        Me.文件Status.BackColor = System.Drawing.Color.Transparent
        Me.文件Status.ForeColor = System.Drawing.Color.White
        Me.文件Status.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
        Me.文件Status.Name = "文件Status"
        Me.文件Status.Size = New System.Drawing.Size(0, 17)
        '
        'LabTpts
        '
        Me.LabTpts.AutoSize = False
        Me.LabTpts.Name = "LabTpts"
        Me.LabTpts.Size = New System.Drawing.Size(23, 17)
        '
        '提示Status
        '
        Me.提示Status.BackColor = System.Drawing.Color.Transparent
        Me.提示Status.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.提示Status.ForeColor = System.Drawing.Color.Yellow
        Me.提示Status.Name = "提示Status"
        Me.提示Status.Size = New System.Drawing.Size(17, 17)
        Me.提示Status.Text = "："
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label2.Location = New System.Drawing.Point(663, 481)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 20)
        Me.Label2.TabIndex = 181
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SunkenVertical
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 16
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridView1.Enabled = False
        Me.DataGridView1.GridColor = System.Drawing.Color.Black
        Me.DataGridView1.Location = New System.Drawing.Point(0, 399)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersWidth = 10
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(594, 120)
        Me.DataGridView1.TabIndex = 188
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.BlueViolet
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.复制ToolStripMenuItem, Me.粘贴ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(95, 48)
        '
        '复制ToolStripMenuItem
        '
        Me.复制ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.复制ToolStripMenuItem.Name = "复制ToolStripMenuItem"
        Me.复制ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.复制ToolStripMenuItem.Text = "复制"
        '
        '粘贴ToolStripMenuItem
        '
        Me.粘贴ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.粘贴ToolStripMenuItem.Name = "粘贴ToolStripMenuItem"
        Me.粘贴ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.粘贴ToolStripMenuItem.Text = "粘贴"
        '
        'BackgroundWorkerShow
        '
        Me.BackgroundWorkerShow.WorkerReportsProgress = True
        Me.BackgroundWorkerShow.WorkerSupportsCancellation = True
        '
        'labelOk
        '
        Me.labelOk.BackColor = System.Drawing.Color.Transparent
        Me.labelOk.Cursor = System.Windows.Forms.Cursors.No
        Me.labelOk.ImageKey = "ok_a.gif"
        Me.labelOk.ImageList = Me.ImageList1
        Me.labelOk.Location = New System.Drawing.Point(329, 0)
        Me.labelOk.Name = "labelOk"
        Me.labelOk.Size = New System.Drawing.Size(22, 22)
        Me.labelOk.TabIndex = 200
        '
        'labelCancel
        '
        Me.labelCancel.BackColor = System.Drawing.Color.Transparent
        Me.labelCancel.Cursor = System.Windows.Forms.Cursors.No
        Me.labelCancel.ImageKey = "cancel_a.gif"
        Me.labelCancel.ImageList = Me.ImageList1
        Me.labelCancel.Location = New System.Drawing.Point(356, 0)
        Me.labelCancel.Name = "labelCancel"
        Me.labelCancel.Size = New System.Drawing.Size(22, 22)
        Me.labelCancel.TabIndex = 201
        '
        'labelAddLayer
        '
        Me.labelAddLayer.BackColor = System.Drawing.Color.Transparent
        Me.labelAddLayer.Cursor = System.Windows.Forms.Cursors.No
        Me.labelAddLayer.ImageKey = "add_a.gif"
        Me.labelAddLayer.ImageList = Me.ImageList1
        Me.labelAddLayer.Location = New System.Drawing.Point(275, 0)
        Me.labelAddLayer.Name = "labelAddLayer"
        Me.labelAddLayer.Size = New System.Drawing.Size(22, 22)
        Me.labelAddLayer.TabIndex = 202
        '
        'labelShowZj
        '
        Me.labelShowZj.BackColor = System.Drawing.Color.Transparent
        Me.labelShowZj.Cursor = System.Windows.Forms.Cursors.No
        Me.labelShowZj.ImageKey = "zj_a.gif"
        Me.labelShowZj.ImageList = Me.ImageList1
        Me.labelShowZj.Location = New System.Drawing.Point(86, 0)
        Me.labelShowZj.Name = "labelShowZj"
        Me.labelShowZj.Size = New System.Drawing.Size(22, 22)
        Me.labelShowZj.TabIndex = 204
        '
        'labelDelLayer
        '
        Me.labelDelLayer.BackColor = System.Drawing.Color.Transparent
        Me.labelDelLayer.Cursor = System.Windows.Forms.Cursors.No
        Me.labelDelLayer.ImageKey = "delete_a.gif"
        Me.labelDelLayer.ImageList = Me.ImageList1
        Me.labelDelLayer.Location = New System.Drawing.Point(302, 0)
        Me.labelDelLayer.Name = "labelDelLayer"
        Me.labelDelLayer.Size = New System.Drawing.Size(22, 22)
        Me.labelDelLayer.TabIndex = 205
        '
        'labelShowCc
        '
        Me.labelShowCc.BackColor = System.Drawing.Color.Transparent
        Me.labelShowCc.Cursor = System.Windows.Forms.Cursors.No
        Me.labelShowCc.ImageKey = "cc_a.gif"
        Me.labelShowCc.ImageList = Me.ImageList1
        Me.labelShowCc.Location = New System.Drawing.Point(59, 0)
        Me.labelShowCc.Name = "labelShowCc"
        Me.labelShowCc.Size = New System.Drawing.Size(22, 22)
        Me.labelShowCc.TabIndex = 206
        '
        'labelShowPx
        '
        Me.labelShowPx.BackColor = System.Drawing.Color.Transparent
        Me.labelShowPx.Cursor = System.Windows.Forms.Cursors.No
        Me.labelShowPx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.labelShowPx.ImageKey = "px_a.gif"
        Me.labelShowPx.ImageList = Me.ImageList1
        Me.labelShowPx.Location = New System.Drawing.Point(32, 0)
        Me.labelShowPx.Name = "labelShowPx"
        Me.labelShowPx.Size = New System.Drawing.Size(22, 22)
        Me.labelShowPx.TabIndex = 207
        '
        'labelSave
        '
        Me.labelSave.BackColor = System.Drawing.Color.Transparent
        Me.labelSave.Cursor = System.Windows.Forms.Cursors.No
        Me.labelSave.ImageKey = "save_a.gif"
        Me.labelSave.ImageList = Me.ImageList1
        Me.labelSave.Location = New System.Drawing.Point(221, 0)
        Me.labelSave.Name = "labelSave"
        Me.labelSave.Size = New System.Drawing.Size(22, 22)
        Me.labelSave.TabIndex = 212
        '
        'labelBack
        '
        Me.labelBack.BackColor = System.Drawing.Color.Transparent
        Me.labelBack.Cursor = System.Windows.Forms.Cursors.No
        Me.labelBack.ImageKey = "back_a.gif"
        Me.labelBack.ImageList = Me.ImageList1
        Me.labelBack.Location = New System.Drawing.Point(248, 0)
        Me.labelBack.Name = "labelBack"
        Me.labelBack.Size = New System.Drawing.Size(22, 22)
        Me.labelBack.TabIndex = 213
        '
        'AWMP
        '
        Me.AWMP.Enabled = True
        Me.AWMP.Location = New System.Drawing.Point(612, 434)
        Me.AWMP.Name = "AWMP"
        Me.AWMP.OcxState = CType(resources.GetObject("AWMP.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AWMP.Size = New System.Drawing.Size(31, 27)
        Me.AWMP.TabIndex = 170
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.TextBox1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.White
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextBox1.Location = New System.Drawing.Point(599, 249)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(44, 23)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'picCtrl
        '
        Me.picCtrl.BackColor = System.Drawing.Color.Transparent
        Me.picCtrl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCtrl.Font = New System.Drawing.Font("隶书", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.picCtrl.ForeColor = System.Drawing.Color.Black
        Me.picCtrl.Location = New System.Drawing.Point(612, 338)
        Me.picCtrl.Name = "picCtrl"
        Me.picCtrl.Size = New System.Drawing.Size(40, 38)
        Me.picCtrl.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCtrl.TabIndex = 219
        Me.picCtrl.TabStop = False
        Me.picCtrl.Visible = False
        '
        '搜索Text
        '
        Me.搜索Text.BackColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.搜索Text.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.搜索Text.Enabled = False
        Me.搜索Text.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.搜索Text.ForeColor = System.Drawing.Color.MediumSpringGreen
        Me.搜索Text.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.搜索Text.Location = New System.Drawing.Point(0, 377)
        Me.搜索Text.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.搜索Text.Name = "搜索Text"
        Me.搜索Text.Size = New System.Drawing.Size(118, 21)
        Me.搜索Text.TabIndex = 220
        '
        'TrackBar1
        '
        Me.TrackBar1.AutoSize = False
        Me.TrackBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.TrackBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBar1.Location = New System.Drawing.Point(410, 1)
        Me.TrackBar1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(72, 23)
        Me.TrackBar1.SmallChange = 10
        Me.TrackBar1.TabIndex = 222
        Me.TrackBar1.TickFrequency = 0
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTip1.SetToolTip(Me.TrackBar1, "调节音量")
        Me.TrackBar1.Value = 50
        '
        'labelFront
        '
        Me.labelFront.BackColor = System.Drawing.Color.Transparent
        Me.labelFront.Cursor = System.Windows.Forms.Cursors.No
        Me.labelFront.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.labelFront.ImageKey = "front_a.gif"
        Me.labelFront.ImageList = Me.ImageList1
        Me.labelFront.Location = New System.Drawing.Point(167, 0)
        Me.labelFront.Name = "labelFront"
        Me.labelFront.Size = New System.Drawing.Size(22, 22)
        Me.labelFront.TabIndex = 226
        '
        'labelNext
        '
        Me.labelNext.BackColor = System.Drawing.Color.Transparent
        Me.labelNext.Cursor = System.Windows.Forms.Cursors.No
        Me.labelNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.labelNext.ImageKey = "next_a.gif"
        Me.labelNext.ImageList = Me.ImageList1
        Me.labelNext.Location = New System.Drawing.Point(194, 0)
        Me.labelNext.Name = "labelNext"
        Me.labelNext.Size = New System.Drawing.Size(22, 22)
        Me.labelNext.TabIndex = 227
        '
        'labelPlay
        '
        Me.labelPlay.BackColor = System.Drawing.Color.Transparent
        Me.labelPlay.Cursor = System.Windows.Forms.Cursors.No
        Me.labelPlay.ImageKey = "play_a.gif"
        Me.labelPlay.ImageList = Me.ImageList1
        Me.labelPlay.Location = New System.Drawing.Point(113, 0)
        Me.labelPlay.Name = "labelPlay"
        Me.labelPlay.Size = New System.Drawing.Size(22, 22)
        Me.labelPlay.TabIndex = 228
        '
        'labelStop
        '
        Me.labelStop.BackColor = System.Drawing.Color.Transparent
        Me.labelStop.Cursor = System.Windows.Forms.Cursors.No
        Me.labelStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.labelStop.ImageKey = "stop_a.gif"
        Me.labelStop.ImageList = Me.ImageList1
        Me.labelStop.Location = New System.Drawing.Point(140, 0)
        Me.labelStop.Name = "labelStop"
        Me.labelStop.Size = New System.Drawing.Size(22, 22)
        Me.labelStop.TabIndex = 229
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.Cyan
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.Aqua
        Me.Button1.ImageKey = "player.jpg"
        Me.Button1.Location = New System.Drawing.Point(599, 298)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(53, 22)
        Me.Button1.TabIndex = 233
        Me.Button1.Text = "hjhgj"
        Me.ToolTip1.SetToolTip(Me.Button1, "童赋开始")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'labelSpeaker
        '
        Me.labelSpeaker.BackColor = System.Drawing.Color.Transparent
        Me.labelSpeaker.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.labelSpeaker.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.labelSpeaker.ImageKey = "speaker.gif"
        Me.labelSpeaker.ImageList = Me.ImageList1
        Me.labelSpeaker.Location = New System.Drawing.Point(383, 0)
        Me.labelSpeaker.Name = "labelSpeaker"
        Me.labelSpeaker.Size = New System.Drawing.Size(22, 22)
        Me.labelSpeaker.TabIndex = 230
        Me.ToolTip1.SetToolTip(Me.labelSpeaker, "资源出处")
        '
        'labelSeek
        '
        Me.labelSeek.BackColor = System.Drawing.Color.Transparent
        Me.labelSeek.Cursor = System.Windows.Forms.Cursors.No
        Me.labelSeek.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.labelSeek.ImageKey = "seek_a.gif"
        Me.labelSeek.ImageList = Me.ImageList1
        Me.labelSeek.Location = New System.Drawing.Point(5, 0)
        Me.labelSeek.Name = "labelSeek"
        Me.labelSeek.Size = New System.Drawing.Size(22, 22)
        Me.labelSeek.TabIndex = 234
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem6.ForeColor = System.Drawing.Color.Cyan
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem6.Text = "词库范围"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem3.ForeColor = System.Drawing.Color.Cyan
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem3.Text = "音效效果"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem4.ForeColor = System.Drawing.Color.Cyan
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem4.Text = "显示方式"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ToolStripMenuItem5.ForeColor = System.Drawing.Color.Cyan
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem5.Text = "音乐方式"
        '
        '窗口播放MenuItem
        '
        Me.窗口播放MenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.窗口播放MenuItem.ForeColor = System.Drawing.Color.Cyan
        Me.窗口播放MenuItem.Name = "窗口播放MenuItem"
        Me.窗口播放MenuItem.Size = New System.Drawing.Size(126, 22)
        Me.窗口播放MenuItem.Text = "窗口播放"
        '
        '全屏播放MenuItem
        '
        Me.全屏播放MenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.全屏播放MenuItem.ForeColor = System.Drawing.Color.Cyan
        Me.全屏播放MenuItem.Name = "全屏播放MenuItem"
        Me.全屏播放MenuItem.Size = New System.Drawing.Size(126, 22)
        Me.全屏播放MenuItem.Text = "全屏播放"
        '
        '列表点播MenuItem1
        '
        Me.列表点播MenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.列表点播MenuItem1.ForeColor = System.Drawing.Color.Cyan
        Me.列表点播MenuItem1.Name = "列表点播MenuItem1"
        Me.列表点播MenuItem1.Size = New System.Drawing.Size(126, 22)
        Me.列表点播MenuItem1.Text = "列表点播"
        '
        '列表连播MenuItem1
        '
        Me.列表连播MenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(43, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.列表连播MenuItem1.ForeColor = System.Drawing.Color.Cyan
        Me.列表连播MenuItem1.Name = "列表连播MenuItem1"
        Me.列表连播MenuItem1.Size = New System.Drawing.Size(126, 22)
        Me.列表连播MenuItem1.Text = "列表连播"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.labelSeek)
        Me.Panel1.Controls.Add(Me.labelPlay)
        Me.Panel1.Controls.Add(Me.labelStop)
        Me.Panel1.Controls.Add(Me.labelSpeaker)
        Me.Panel1.Controls.Add(Me.labelFront)
        Me.Panel1.Controls.Add(Me.labelNext)
        Me.Panel1.Controls.Add(Me.labelSave)
        Me.Panel1.Controls.Add(Me.labelBack)
        Me.Panel1.Controls.Add(Me.labelAddLayer)
        Me.Panel1.Controls.Add(Me.labelShowPx)
        Me.Panel1.Controls.Add(Me.labelDelLayer)
        Me.Panel1.Controls.Add(Me.labelShowCc)
        Me.Panel1.Controls.Add(Me.labelOk)
        Me.Panel1.Controls.Add(Me.labelShowZj)
        Me.Panel1.Controls.Add(Me.TrackBar1)
        Me.Panel1.Controls.Add(Me.labelCancel)
        Me.Panel1.Location = New System.Drawing.Point(117, 375)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(476, 24)
        Me.Panel1.TabIndex = 236
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("宋体", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Aqua
        Me.Label1.Location = New System.Drawing.Point(637, 490)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 21)
        Me.Label1.TabIndex = 237
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Column3"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Column4"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn6.HeaderText = "Column6"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Column7"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'ForQcmd
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(639, 473)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AWMP)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.搜索Text)
        Me.Controls.Add(Me.PictureBoxBj1)
        Me.Controls.Add(Me.ListBoxLb)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.picCtrl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(5, 5)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "ForQcmd"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "轻轻松松学词句 V1.30(未注册)"
        CType(Me.PictureBoxBj1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.AWMP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
