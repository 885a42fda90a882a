Imports System.Data.OleDb
Imports ybwjc
Imports System.Data.Odbc

Partial Class ForQcmd
    Inherits System.Windows.Forms.Form

    Friend WithEvents 学习Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打字识记Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词句联播Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词语接龙Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 单词配对Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 壁纸识记Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 调整壁纸布局Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 壁纸识记预览Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents picCtrl As System.Windows.Forms.PictureBox
    Friend WithEvents 搜索Text As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents 文件Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 词类Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 编辑Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文字Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 声音Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 背景Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 前景Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 歌词Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 行序Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 字序Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents labelFront As System.Windows.Forms.Label
    Friend WithEvents labelNext As System.Windows.Forms.Label
    Friend WithEvents labelPlay As System.Windows.Forms.Label
    Friend WithEvents labelStop As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents labelSpeaker As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 窗口播放MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全屏播放MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列表点播MenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列表连播MenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 词库范围MenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 原始词库Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 结果词库Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 音效效果Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 显示方式Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 音乐方式MenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 窗口播放MenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全屏播放MenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列表点播MenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列表连播MenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 桌面设置Menu As System.Windows.Forms.ToolStripMenuItem
End Class
