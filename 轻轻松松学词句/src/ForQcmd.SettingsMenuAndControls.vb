Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports System.Object
Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enters the timetable tool. Pending data is saved first, and the tree and word list are
    ''' disabled so the mode cannot change mid-edit. A grid of five weekday rows by seven period
    ''' columns is rebuilt from scratch and filled from arrClass. The form then offers Save, Return
    ''' and Cancel buttons.
    ''' </summary>
    Private Sub 课程表MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 课程表MenuItem.Click
        Dim i, j As Integer
        Dim arrColoms(6, 1) As String
        Dim arrClass(,) As String = Nothing
        Dim arrWeek() As String
        Dim bolReadTure As Boolean
        ' strDoType is set before the status and menu helpers run, so subSetDoTypeStatus and
        ' subEnabledMenu both receive the timetable mode.
        strDoType = "工具-课程表"
        TreeView1.Enabled = False
        ListBoxLb.Enabled = False
        subSaveData()
        subSetDoTypeStatus(strDoType)
        subEnabledMenu(False, strDoType)
        ' Clearing both columns and rows drops whatever layout the previous mode left in the
        ' shared grid, so the column indexes 0 to 6 used below are exact.
        myQcmd.DataGridView1.Columns.Clear()
        myQcmd.DataGridView1.Rows.Clear()
        With myQcmd.DataGridView1
            .GridColor = System.Drawing.Color.Blue  '表格颜色为蓝色
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .CellBorderStyle = DataGridViewCellBorderStyle.Single   '表格单元格边框
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single    '列头单元格边框
            .ColumnHeadersHeight = 25   '列头高度
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter    '列头的文本对齐方式
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised   '行头单元格边框
            .Font = New System.Drawing.Font("宋体", 12, System.Drawing.FontStyle.Regular) '控件所显示的字体
            .ForeColor = System.Drawing.Color.White '文本颜色，此即为白色
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.LightSeaGreen
            .RowHeadersDefaultCellStyle.BackColor = System.Drawing.Color.LightSeaGreen
            .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            .RowHeadersWidth = 90   '行头宽度
            .ImeMode = Windows.Forms.ImeMode.[On]
            .Size = New Drawing.Size(WIDTH0, HEIGHT0)  '控件所占的空间大小
            .Location = PictureBoxBj1.Location   '控件所占的空间位置
            .Enabled = True
            .Visible = True
            .Focus()   'Mono 中表格若已是 ActiveControl（如编辑-声音之后），单击不再取回键盘焦点
        End With    'DataGridView1
        '添加列头，注意参数都是字符串。
        '依次为列头的键、显示的文本
        arrColoms(0, 0) = "no1"
        ' Each pair is a column key (used as the column Name) and its header text; the seven pairs
        ' give the seven periods of a day.
        arrColoms(0, 1) = "第一节"
        arrColoms(1, 0) = "no2"
        arrColoms(1, 1) = "第二节"
        arrColoms(2, 0) = "no3"
        arrColoms(2, 1) = "第三节"
        arrColoms(3, 0) = "no4"
        arrColoms(3, 1) = "第四节"
        arrColoms(4, 0) = "no5"
        arrColoms(4, 1) = "第五节"
        arrColoms(5, 0) = "no6"
        arrColoms(5, 1) = "第六节"
        arrColoms(6, 0) = "no7"
        arrColoms(6, 1) = "第七节"
        ' Seven columns at 80 pixels each give 560 pixels of cells, next to the 90-pixel row
        ' header set above.
        For i = 0 To 6 '循环添加所有列头
            DataGridView1.Columns.Add(arrColoms(i, 0), arrColoms(i, 1))
            DataGridView1.Columns(i).Width = 80
        Next i
        ' The bounds give indexes 0..5 and 0..7. Rows 1..5 hold Monday to Friday and columns 1..7
        ' hold the periods; the loop below reads only that range.
        ReDim arrClass(5, 7)   '此即行数列数，注意数组行列号从0开始，第0行第0列保留
        ' arrClass is sized before the call and passed along with bolReadTure; the grid is filled
        ' from it straight afterwards.
        subReadClasTable(bolReadTure, arrClass) '此时已全部可读
        arrWeek = New String(4) {}
        arrWeek(0) = "星期一"
        arrWeek(1) = "星期二"
        arrWeek(2) = "星期三"
        arrWeek(3) = "星期四"
        arrWeek(4) = "星期五"
        For i = 0 To 4
            ' The rows were cleared above, so the row just added always has index i and can take
            ' the weekday name as its header.
            DataGridView1.Rows.Add()
            DataGridView1.Rows(i).HeaderCell.Value = arrWeek(i)
            DataGridView1.Rows(i).Height = 30
            ' Only the second column (period two) gets this dark colour. It is the same ARGB value
            ' that 显示方式Menu_Click paints behind the picture box.
            DataGridView1.Rows(i).Cells(1).Style.BackColor = Color.FromArgb(255, 42, 43, 63)
            For j = 0 To 6
                ' The grid is zero-based but arrClass keeps row 0 and column 0 unused, so both
                ' indexes shift by one. For example, grid cell (2,3), which is Wednesday period
                ' four, shows arrClass(3,4).
                DataGridView1.Rows(i).Cells(j).Value = arrClass(i + 1, j + 1)
            Next j
        Next i
        ' Leaving no current cell means nothing is highlighted or in edit when the table opens;
        ' 粘贴ToolStripMenuItem_Click also returns early until a cell is chosen.
        DataGridView1.CurrentCell = Nothing
        ' The button list is a comma-separated string with a comma at both ends around each label.
        subShowButton(",保存,返回,取消,")
        提示Status.Text = "提示：请在对应的单元格中输入课程！"
        ' As after every status message in this form, the counter intCdlTime restarts from zero
        ' together with the new text.
        intCdlTime = 0
    End Sub

    '----------------------------------------------------------------程序背景菜单-搜索选项--------------------------------------------------开始
    Private Sub 原始词库Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 原始词库Menu.Click
        原始词库Menu.Checked = True
        结果词库Menu.Checked = False
        结果词库Menu.Text = "结果词库"
        提示Status.Text = "提示：现在开始将在原始词库中搜索！"
        ' Switching back to the original library also resets the result menu text to its bare
        ' name, so the next 结果词库 click numbers its round from 1 again.
        intCdlTime = 0
    End Sub

    ''' <summary>
    ''' Copies the current search results into a separate table so later searches run on that
    ''' smaller set. Nothing happens while 汉语词句Menu has no image. Lists of 20 items or fewer fall
    ''' back to the original library, and only the Chinese and English modes copy data at all.
    ''' </summary>
    Private Sub 结果词库Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 结果词库Menu.Click
        '结果词库功能：搜索的结果词目数量较多（20个以上）时，为了提高搜索速度，
        '将搜索结果存放到另一个表中，此后在其中继续搜索
        Dim intNoCount As Integer
        Dim intNo As Integer
        Dim adoAdapter As OleDbDataAdapter
        Dim adoCommand As OleDbCommand
        Dim adoConnec As OleDbConnection
        Dim adoDataset As DataSet
        Dim strSql As String
        Dim intIndexInst As Integer
        Dim strConn, strConnInst As String
        Dim expLj, expLjInst As Exception
        Dim strConnTinst As String
        Dim expTl As Exception
        Dim intRecno As Integer
        If 汉语词句Menu.Image Is Nothing Then Exit Sub
        ' The threshold is strict: 20 listed items stay on the original library, while 21 items go
        ' on to build the result table.
        intNoCount = ListBoxLb.Items.Count
        If intNoCount <= 20 Then
            提示Status.Text = "因词目数量不多，无需到新库中继续搜索！"
            intCdlTime = 0
            原始词库Menu.Checked = True
            结果词库Menu.Checked = False
            结果词库Menu.Enabled = False
            结果词库Menu.Text = "结果词库"
            Exit Sub
        End If
        '1、修改菜单-汉语词句
        原始词库Menu.Checked = False
        结果词库Menu.Checked = True
        结果词库Menu.Enabled = True
        ' Only the last character of the menu text is read as a number. "结果词库" ends in a
        ' non-digit, so Val gives 0 and the text becomes "结果词库1"; the next click reads 1 and
        ' writes "结果词库2".
        intNo = CInt(Val(Strings.Right(结果词库Menu.Text, 1)))
        结果词库Menu.Text = "结果词库" & (intNo + 1).ToString
        '2、删除-新建表
        adoDataset = New DataSet
        ' Only these two modes copy results. In any other mode the menus above are already
        ' switched, but no table is written.
        Select Case strDoType
            Case "文件-汉语词句"
                ' Both the source words and the result table hyck1 live in the database file
                ' hyck0.mdb in the data folder under strDicTemp.
                strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = <HYCK_DB_PASSWORD>;Data Source = " & strDicTemp & "\data\hyck0.mdb"
                adoConnec = New OleDbConnection(strConn)
                ' hyck1 is dropped first because SELECT ... INTO cannot create a table that
                ' already exists. The empty Catch absorbs the error raised when there is no hyck1
                ' yet, as on the first round.
                strSql = "drop table  hyck1"
                adoConnec.Open()
                adoAdapter = New OleDbDataAdapter(strSql, adoConnec)
                adoCommand = New OleDbCommand(strSql, adoConnec)
                Try
                    adoCommand.ExecuteNonQuery()
                Catch expLj
                End Try
                ' TextBox1 holds the SQL of the last search. Inserting "into hyck1 " before its
                ' first "from" turns it into a make-table query; for example, "select * from t
                ' where x" becomes "select * into hyck1 from t where x". The text must contain
                ' "from" as InStr matches it.
                strSql = TextBox1.Text

                intIndexInst = InStr(strSql, "from")
                strSql = Mid(strSql, 1, intIndexInst - 1) & "into hyck1 " + Mid(strSql, intIndexInst)
                adoAdapter = New OleDbDataAdapter(strSql, adoConnec)
                adoCommand = New OleDbCommand(strSql, adoConnec)
                Try
                    ' Any failure of the copy is swallowed, and the status line below still
                    ' reports that searching now runs in the earlier results.
                    adoCommand.ExecuteNonQuery()
                Catch expTl
                End Try
                adoConnec.Close()
            ' In English mode the table yyck1 in its own file under strDicTemp is kept and only
            ' its rows are replaced: a DELETE empties it and an INSERT ... SELECT refills it.
            ' Errors from either step are shown in a message box.
            Case "文件-英语词句"
                strSql = "delete from yyck1 "
                strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = <YYCK_DB_PASSWORD>;Data Source = " & strDicTemp & "\yyck1.mdb"
                adoConnec = New OleDbConnection(strConn)
                adoAdapter = New OleDbDataAdapter(strSql, adoConnec)
                adoConnec.Open()
                adoCommand = New OleDbCommand(strSql, adoConnec)
                '因为只要搜索一次，原结果相同，所以可以不连加
                Try
                    adoCommand.ExecuteNonQuery()
                    adoConnec.Close()
                Catch expLjInst
                    adoConnec.Close()
                    MessageBox.Show(expLjInst.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
                ' ModSm.strSql must be a SELECT whose columns fit yyck1, so that "insert into
                ' yyck1 select ..." is a complete statement.
                strSql = "insert into yyck1 " & ModSm.strSql
                adoAdapter = New OleDbDataAdapter(strSql, adoConnec)
                ' The connection is closed in both the Try and the Catch of the previous step, so
                ' opening it again here does not fail because it is already open.
                adoConnec.Open()
                adoCommand = New OleDbCommand(strSql, adoConnec)
                '因为只要搜索一次，原结果相同，所以可以不连加
                Try
                    adoCommand.ExecuteNonQuery()
                    adoConnec.Close()
                Catch expLjInst
                    adoConnec.Close()
                    MessageBox.Show(expLjInst.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
        End Select
        提示Status.Text = "提示：现在开始将在此前的搜索结果中搜索！"
        ' The status text above changed, so intCdlTime restarts at zero.
        intCdlTime = 0
    End Sub

    ''' <summary>
    ''' Acts on the Checked state as it stands after the click and writes it as config item 2. When
    ''' sound is turned off, AWMP.URL is cleared before the off state is written.
    ''' </summary>
    Private Sub 音效效果Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 音效效果Menu.Click
        If 音效效果Menu.Checked Then
            subModifConfig("sound-True", 2)
        Else
            AWMP.URL = Nothing
            subModifConfig("sound-False", 2)
        End If
    End Sub
    ''' <summary>
    ''' Turning the display mode on enables the four media sub-menus and stores item 3 as true.
    ''' Turning it off restores the default background, disables those menus, paints a plain colour,
    ''' stores false and cancels running work.
    ''' </summary>
    Private Sub 显示方式Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 显示方式Menu.Click
        If Me.显示方式Menu.Checked Then
            文字Menu.Enabled = True
            声音Menu.Enabled = True
            背景Menu.Enabled = True
            前景Menu.Enabled = True
            subModifConfig("multimedia-True", 3)
        Else
            subDefaultBack()
            显示方式Menu.Checked = True
            文字Menu.Enabled = False
            声音Menu.Enabled = False
            背景Menu.Enabled = False
            前景Menu.Enabled = False
            ' The background image is removed and replaced by a solid colour, the same ARGB value
            ' used for the timetable's second column.
            Me.PictureBoxBj1.BackgroundImage = Nothing
            Me.PictureBoxBj1.BackColor = System.Drawing.Color.FromArgb(255, 42, 43, 63)
            subModifConfig("multimedia-False", 3)
            subThreCancel()
            显示方式Menu.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Maps the chosen speed label to a number: fast 8, medium 5, slow 1. Anything else gives 3,
    ''' including no selection, where CStr(Nothing) yields an empty string.
    ''' </summary>
    Private Sub 朗读速度ComBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 朗读速度ComBox.SelectedIndexChanged
        Dim strSpdOrder As String = CStr(myQcmd.朗读速度ComBox.SelectedItem)
        Select Case strSpdOrder
            Case "快速朗读"
                strSpeachSpeed = 8
            Case "中速朗读"
                strSpeachSpeed = 5
            Case "慢速朗读"
                strSpeachSpeed = 1
            Case Else
                strSpeachSpeed = 3
        End Select
    End Sub

    Private Sub 窗口播放MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 窗口播放MenuItem2.Click

    End Sub

    Private Sub 全屏播放MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全屏播放MenuItem2.Click
    End Sub

    Private Sub 列表点播MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 列表点播MenuItem2.Click
    End Sub

    Private Sub 列表连播MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 列表连播MenuItem2.Click

    End Sub

    ''' <summary>
    ''' Reads line four of config.ini and cuts five fields out of it, each lying between the nth "-"
    ''' and the nth ",". When the wallpaper feature is on, the four 显示… items reappear with their
    ''' ticks restored from the file; when it is off, they are hidden and unticked.
    ''' </summary>
    Private Sub 使用壁纸识记Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 使用壁纸识记Menu.Click
        Dim intLOL1, intLOL2 As Short
        Dim strLine, strShowDcb, strBakImage, strShowKcb As String
        Dim strShowRcb, strShowCidXss As String
        ' The first three lines are read only to skip them; every field below comes from the
        ' fourth line.
        Dim objReader As StreamReader = New StreamReader(strDicAppl + "\data\config.ini")
        strLine = objReader.ReadLine
        strLine = objReader.ReadLine
        strLine = objReader.ReadLine
        strLine = objReader.ReadLine
        intLOL1 = funIndexString(strLine, "-", 1)
        intLOL2 = funIndexString(strLine, ",", 1)
        ' Mid starts one character after the dash and stops one before the comma. For example,
        ' with the dash at position 3 and the comma at 8, Mid(strLine, 4, 4) takes characters 4 to
        ' 7.
        strBakImage = Mid(strLine, intLOL1 + 1, intLOL2 - intLOL1 - 1)
        intLOL1 = funIndexString(strLine, "-", 2)
        intLOL2 = funIndexString(strLine, ",", 2)
        strShowCidXss = Mid(strLine, intLOL1 + 1, intLOL2 - intLOL1 - 1)
        intLOL1 = funIndexString(strLine, "-", 3)
        intLOL2 = funIndexString(strLine, ",", 3)
        strShowKcb = Mid(strLine, intLOL1 + 1, intLOL2 - intLOL1 - 1)
        intLOL1 = funIndexString(strLine, "-", 4)
        intLOL2 = funIndexString(strLine, ",", 4)
        strShowRcb = Mid(strLine, intLOL1 + 1, intLOL2 - intLOL1 - 1)
        intLOL1 = funIndexString(strLine, "-", 5)
        intLOL2 = funIndexString(strLine, ",", 5)
        strShowDcb = Mid(strLine, intLOL1 + 1, intLOL2 - intLOL1 - 1)
        objReader.Close()
        objReader = Nothing
        ' The field texts pass through CBool, so each must read True, False or a number; any other
        ' text raises an InvalidCastException.
        If Me.使用壁纸识记Menu.Checked Then
            壁纸识记Menu.Enabled = True
            壁纸识记Menu.Visible = True
            显示成语树Menu.Visible = True
            显示课程表Menu.Visible = True
            显示日程表Menu.Visible = True
            显示单词表Menu.Visible = True
            显示成语树Menu.Checked = CBool(strShowCidXss)
            显示课程表Menu.Checked = CBool(strShowKcb)
            显示日程表Menu.Checked = CBool(strShowRcb)
            显示单词表Menu.Checked = CBool(strShowDcb)
            ' subWritCszm runs after the ticks are restored, so the file receives the state now
            ' shown in the menu.
            subWritCszm()
        Else
            '先存下关闭，显示…各项的勾选留在文件里
            subWritCszm()
            壁纸识记Menu.Enabled = False
            显示成语树Menu.Visible = False
            显示课程表Menu.Visible = False
            显示日程表Menu.Visible = False
            显示单词表Menu.Visible = False
            显示成语树Menu.Checked = False
            显示课程表Menu.Checked = False
            显示日程表Menu.Checked = False
            显示单词表Menu.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Each 显示… item writes the whole wallpaper settings line again as soon as its tick changes.
    ''' </summary>
    Private Sub 显示成语树Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 显示成语树Menu.Click
        subWritCszm()
    End Sub

    Private Sub 显示课程表Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 显示课程表Menu.Click
        subWritCszm()
    End Sub

    Private Sub 显示日程表Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 显示日程表Menu.Click
        subWritCszm()
    End Sub

    Private Sub 显示单词表Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 显示单词表Menu.Click
        subWritCszm()
    End Sub

    ''' <summary>
    ''' The help page opens through the desktop's default opener only while bolNet is true;
    ''' otherwise the user gets a status message about the network.
    ''' </summary>
    Private Sub 帮助ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 帮助ToolStripMenuItem1.Click
        If bolNet = True Then
            System.Diagnostics.Process.Start("xdg-open", "http://www.learnsoft.example/downdata/data/help.htm")
        Else
            提示Status.Text = "因网络问题，不能联接服务器!"
            intCdlTime = 0
        End If
    End Sub
    Private Sub 关于ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Each click builds a new ForZc and shows it without blocking, so the wait cursor covers only
    ''' its construction and first display.
    ''' </summary>
    Private Sub 注册ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 注册ToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim myForZc As New ForZc
        myForZc.Show()
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Compares the version number in the window title with the first line of a text file on the
    ''' server at strDicWeb. If the server's number is higher, the user is offered a download page;
    ''' otherwise a hint image and an up-to-date message appear. A failure to open the server file
    ''' is reported and ends the check.
    ''' </summary>
    Private Sub 升级Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 升级Menu.Click
        subSoundPlay("SZ咚的一声.wav")
        Dim streamFile As System.IO.Stream
        Dim webClient As System.Net.WebClient
        Dim streamReader As System.IO.StreamReader
        ' Val reads the title from its tenth character and stops at the first character that is
        ' not part of a number. For example, "2.5 beta" there gives 2.5.
        Dim sngBbh As Single = CSng(Val(Mid(Me.Text, 10)))
        Dim strBbhLocal As String
        Dim intResult As Short
        Dim sngBbhLocal As Single
        webClient = New System.Net.WebClient()
        Try
            streamFile = webClient.OpenRead(strDicWeb & "/data/bbh.txt")
        Catch ex As Exception
            webClient.Dispose()
            MessageBox.Show(ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
        streamReader = New StreamReader(streamFile)
        strBbhLocal = streamReader.ReadLine
        ' strBbhLocal and sngBbhLocal hold the value read from the server file, not the local one.
        sngBbhLocal = CSng(Val(strBbhLocal))
        streamFile.Close()
        streamReader.Close()
        webClient.Dispose()
        ' The test is strictly greater. An equal number, or a server line that does not start with
        ' a number (Val gives 0), leads to the "already latest" branch. For example, 2.6 against
        ' 2.5 offers the download.
        If Val(sngBbhLocal) > Val(sngBbh) Then
            intResult = MsgBox("发现新版本，是否马上下载新版本？", MsgBoxStyle.YesNo, "友情提示")
            If intResult = MsgBoxResult.Yes Then
                Call System.Diagnostics.Process.Start("xdg-open", "http://www.onlinedown.net/soft/69601.htm")
            End If
        Else
            ' The hint image is loaded from the image folder under strDicAppl each time this
            ' branch runs.
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            myQcmd.提示Status.Text = "当前版本已是最新版的！"
            intCdlTime = 0
        End If

    End Sub

    Private Sub 复制ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制ToolStripMenuItem.Click
        ' With no cell selected there is no content, and the clipboard is left as it is.
        Dim objContent As DataObject = DataGridView1.GetClipboardContent()
        ' The grid's clipboard content includes a tab-separated text form, which is exactly the
        ' form 粘贴ToolStripMenuItem_Click reads back.
        If objContent IsNot Nothing Then Clipboard.SetDataObject(objContent)
    End Sub

    ''' <summary>
    ''' Pastes text from the clipboard as a block starting at the current cell. Lines become rows
    ''' and tabs separate cells. For example, "a&lt;Tab&gt;b" and "c&lt;Tab&gt;d" pasted at row 1,
    ''' column 5 fill (1,5)=a, (1,6)=b, (2,5)=c and (2,6)=d.
    ''' </summary>
    Private Sub 粘贴ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 粘贴ToolStripMenuItem.Click
        If DataGridView1.CurrentCell Is Nothing Then Return
        ' The right click opens the current cell's editor under Mono; it is closed first, so
        ' that its old text is not written back over the pasted value.
        DataGridView1.EndEdit()
        Dim txt As String = Clipboard.GetText()
        If String.IsNullOrEmpty(txt) Then Return
        ' CRLF is replaced before a lone CR. Replacing CR first would turn each CRLF into two LFs
        ' and insert blank rows.
        txt = txt.Replace(vbCrLf, vbLf)
        txt = txt.Replace(vbCr, vbLf)
        ' Trailing line feeds are removed, so a copied block ending in a newline does not
        ' overwrite an extra row with an empty line.
        txt = txt.TrimEnd(CChar(vbLf))
        Dim lines As String() = txt.Split(CChar(vbLf))
        Dim row As Short = myQcmd.DataGridView1.CurrentCell.RowIndex
        Dim col As Short = myQcmd.DataGridView1.CurrentCell.ColumnIndex
        ' Values past the grid's last row or column are left out.
        For Each line As String In lines
            ' The grid is never grown; lines beyond the last row are dropped.
            If row >= myQcmd.DataGridView1.RowCount Then Exit For
            Dim vals As String() = line.Split(CChar(vbTab))
            ' UBound gives the number of values minus one. For three values at column 5 in the
            ' seven-column grid, the loop runs from 5 to Min(7, 6) = 6, so the third value is left
            ' out.
            For i As Integer = col To Math.Min(col + UBound(vals), myQcmd.DataGridView1.ColumnCount - 1)
                myQcmd.DataGridView1.Rows(row).Cells(i).Value = vals(i - col)
            Next
            row = row + 1
        Next
    End Sub

    Private Sub TreeView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeView1.Click

    End Sub

    ''' <summary>
    ''' Running background work is cancelled through subThreCancel before treeViewSelect loads the
    ''' newly chosen node.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Me.Cursor = Cursors.WaitCursor
        subThreCancel()
        treeViewSelect()
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Clicking empty space, or to the right of a node's label, clears the selection. AfterSelect
    ''' fires only when the selection changes, so clearing it lets the same node raise AfterSelect
    ''' again on its next click. Bounds is checked because GetNodeAt can return a node for a point
    ''' beyond its label.
    ''' </summary>
    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        Dim myTreeNode As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)
        If myTreeNode Is Nothing OrElse myTreeNode.Bounds.Right < e.X Then
            TreeView1.SelectedNode = Nothing
        End If
    End Sub

    ''' <summary>
    ''' In Chinese mode, loading a new data source into the list disables the 近义 and 反义 menus.
    ''' </summary>
    Private Sub ListBoxLb_DataSourceChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxLb.DataSourceChanged
        If strDoType = "文件-汉语词句" Then
            近义Menu.Enabled = False
            反义Menu.Enabled = False
        End If
    End Sub
    Private Sub ListBoxLb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxLb.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Shows the entry picked in the word list. Running work is cancelled first, then a 50 ms
    ''' pause, a progress bar reset and a stop of the status timer follow. An empty list or no
    ''' selection ends the handler with the cursor restored.
    ''' </summary>
    Private Sub ListBoxLb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxLb.Click
        Dim intIndex As Integer
        If Me.ListBoxLb.Items.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor  '给用户一个提示，告诉他我正在工作
        intMcTime = 0
        subThreCancel()
        System.Threading.Thread.Sleep(50)
        myQcmd.ToolStripProgressBar1.Value = 0
        myQcmd.Timer状态栏.Enabled = False
        If ListBoxLb.Items.Count = 0 Then
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End If
        intIndex = ListBoxLb.SelectedIndex
        If intIndex < 0 Then
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End If
        ' SelectedIndex is zero-based, so unregistered users can open indexes 0 to 16 (17
        ' entries); index 17 and later are refused with a sound.
        If intIndex > 16 Then
            If booReg = False Then
                提示Status.Text = "抱歉！未注册用户第16项以后的内容受到限制。"
                intCdlTime = 0
                subSoundPlay("SZ扑的一声.wav")
                Me.Cursor = Cursors.Arrow
                Exit Sub
            End If
        End If
        ' The list stays disabled while subShowListData runs, so clicks made during loading do not
        ' start a second load.
        ListBoxLb.Enabled = False
        subShowListData(intIndex)
        ListBoxLb.Enabled = True
        Me.Cursor = Cursors.Arrow  '设置鼠标指针显示形状
    End Sub

    Private Sub PictureBoxBj1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxBj1.Click
    End Sub
    ''' <summary>
    ''' Reads picCtrl's geometry and the grid's current cell. When there is no current cell, the
    ''' Catch leaves the handler.
    ''' </summary>
    Private Sub PictureBoxBj1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxBj1.MouseDown
        Dim lngPicLeft As Integer = Me.picCtrl.Left
        Dim lngPicTop As Integer = Me.picCtrl.Top
        Dim intWidth As Integer = Me.picCtrl.Width
        Dim intHeight As Integer = Me.picCtrl.Height
        Dim myRow As Integer
        Dim myColumn As Integer
        Try
            myRow = Me.DataGridView1.CurrentCell.RowIndex
            myColumn = Me.DataGridView1.CurrentCell.ColumnIndex
        Catch myExcep As Exception
            Exit Sub
        End Try

        Exit Sub
    End Sub
    ''' <summary>
    ''' Draws only while bolShowPictureStop is set. The image of layer intBjLayer is scaled to
    ''' WIDTH0 by HEIGHT0 at the origin, and any failure, such as a missing image or a bad layer
    ''' index, ends the paint silently.
    ''' </summary>
    Friend Sub PictureBoxBj1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBoxBj1.Paint
        Dim ua, ub As Short

        If bolShowPictureStop Then
            Try
                '前面一组为显示的位置及大小，后面一组为图源的大小，显示为图源的全部
                e.Graphics.DrawImage(arrBackPz(intBjLayer).image, 0, 0, WIDTH0, HEIGHT0)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
    End Sub
    Private Sub picCtrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCtrl.Click
    End Sub

    ''' <summary>
    ''' Draws drawCtrl.myBitmap unscaled at the origin; this is where the crop rectangle drawn in
    ''' picCtrl_MouseMove becomes visible. Errors are swallowed.
    ''' </summary>
    Private Sub picCtrl_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picCtrl.Paint
        If picCtrl.Visible Then
            Try
                e.Graphics.DrawImage(drawCtrl.myBitmap, 0, 0)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Leaving the box clears the resize mode and the cursor, so no edge cursor or stale drag mode
    ''' carries over to the next move.
    ''' </summary>
    Private Sub picCtrl_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCtrl.MouseLeave
        m_MousePointPosition = EnumMousePointPosition.MouseSizeNone
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Starts a move, resize or crop of picCtrl. All three reference points take the press
    ''' location, any old crop rectangle is cleared, and MousePointPosition decides from
    ''' picCtrl.Size which edge, corner or whole-box drag the following moves will change.
    ''' </summary>
    Private Sub picCtrl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCtrl.MouseDown
        ' 打字识记中picCtrl只作装饰
        If strDoType = "学习-打字识记" Then Exit Sub
        ' mouseLeftKey is never reset on release, so picCtrl_MouseMove also checks e.Button before
        ' treating a move as a drag.
        mouseLeftKey = (e.Button = MouseButtons.Left)
        point0 = e.Location
        point1 = e.Location
        pointMouseStart = e.Location
        recDrawRect = Rectangle.Empty
        m_MousePointPosition = MousePointPosition(picCtrl.Size, e)
    End Sub

    ''' <summary>
    ''' Has three paths. With no left-button drag, it only sets the cursor for the edge under the
    ''' pointer. In crop mode it draws a rectangle. Otherwise it moves or resizes picCtrl by the
    ''' mouse offset.
    ''' </summary>
    Private Sub picCtrl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCtrl.MouseMove
        If strDoType = "学习-打字识记" Then Exit Sub
        Dim bolCrop As Boolean = False
        ' Crop mode applies only in modes whose name starts with "编辑" while the current grid
        ' column is named "souArea".
        If Mid(strDoType, 1, 2) = "编辑" And DataGridView1.CurrentCell IsNot Nothing Then
            bolCrop = (DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).Name = "souArea")
        End If
        ' 没有MouseUp事件复位mouseLeftKey，所以同时检查按键
        If Not (mouseLeftKey And e.Button = MouseButtons.Left) Then
            ' The position is recomputed on every hover move, so the cursor shape follows the
            ' pointer across edges and corners before a press.
            m_MousePointPosition = MousePointPosition(picCtrl.Size, e)
            Select Case m_MousePointPosition
                Case EnumMousePointPosition.MouseSizeLeft, EnumMousePointPosition.MouseSizeRight
                    Me.Cursor = Cursors.SizeWE
                Case EnumMousePointPosition.MouseSizeTop, EnumMousePointPosition.MouseSizeBottom
                    Me.Cursor = Cursors.SizeNS
                Case EnumMousePointPosition.MouseSizeTopLeft, EnumMousePointPosition.MouseSizeBottomRight
                    Me.Cursor = Cursors.SizeNWSE
                Case EnumMousePointPosition.MouseSizeTopRight, EnumMousePointPosition.MouseSizeBottomLeft
                    Me.Cursor = Cursors.SizeNESW
                Case EnumMousePointPosition.MouseDrag
                    Me.Cursor = Cursors.SizeAll
                Case Else
                    Me.Cursor = Cursors.Arrow
            End Select
            If bolCrop Then Me.Cursor = Cursors.Cross
            Exit Sub
        End If
        If bolCrop Then
            ' 裁切：从按下点到当前点的矩形画在drawCtrl上，由picCtrl_Paint显示
            recDrawRect = New Rectangle(Math.Min(pointMouseStart.X, e.X), Math.Min(pointMouseStart.Y, e.Y), Math.Abs(e.X - pointMouseStart.X), Math.Abs(e.Y - pointMouseStart.Y))
            ' Intersect clips the rectangle to picCtrl's client area, so a pointer dragged outside
            ' still gives a rectangle ending at the box edge.
            recDrawRect.Intersect(New Rectangle(0, 0, picCtrl.Width, picCtrl.Height))
            ' The bitmap is cleared to fully transparent before each draw, so only the latest
            ' rectangle remains.
            drawCtrl.bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
            drawCtrl.bitmapGraphics.DrawRectangle(Pens.Red, recDrawRect)
            picCtrl.Invalidate()
            Exit Sub
        End If
        ' 左、上边缘移动后鼠标相对位置回到按下点point0；右、下边缘按上一点point1计算
        With picCtrl
            ' Example of a drag: pressed at x=5, the mouse moves 3 px right, so e.X is 8 and Left
            ' grows by 3. The box moves under the pointer, which is again at x=5. Example of the
            ' right edge: width 100, point1.X 98 and e.X 103 give width 105, then point1 moves to
            ' 103.
            Select Case m_MousePointPosition
                Case EnumMousePointPosition.MouseDrag
                    .Left = .Left + e.X - point0.X
                    .Top = .Top + e.Y - point0.Y
                Case EnumMousePointPosition.MouseSizeRight
                    .Width = .Width + e.X - point1.X
                Case EnumMousePointPosition.MouseSizeBottom
                    .Height = .Height + e.Y - point1.Y
                Case EnumMousePointPosition.MouseSizeBottomRight
                    .Width = .Width + e.X - point1.X
                    .Height = .Height + e.Y - point1.Y
                Case EnumMousePointPosition.MouseSizeLeft
                    .Left = .Left + e.X - point0.X
                    ' Left and Width change by opposite amounts so the right edge stays put. For
                    ' example, Left 200, Width 100 and an offset of -4 give Left 196 and Width
                    ' 104, with the right edge still at 300.
                    .Width = .Width - (e.X - point0.X)
                Case EnumMousePointPosition.MouseSizeTop
                    .Top = .Top + e.Y - point0.Y
                    .Height = .Height - (e.Y - point0.Y)
                Case EnumMousePointPosition.MouseSizeTopLeft
                    .Left = .Left + e.X - point0.X
                    .Width = .Width - (e.X - point0.X)
                    .Top = .Top + e.Y - point0.Y
                    .Height = .Height - (e.Y - point0.Y)
                Case EnumMousePointPosition.MouseSizeTopRight
                    .Width = .Width + e.X - point1.X
                    .Top = .Top + e.Y - point0.Y
                    .Height = .Height - (e.Y - point0.Y)
                Case EnumMousePointPosition.MouseSizeBottomLeft
                    .Left = .Left + e.X - point0.X
                    .Width = .Width - (e.X - point0.X)
                    .Height = .Height + e.Y - point1.Y
            End Select
            ' Width and height are held at a minimum of 10 pixels.
            If .Width < 10 Then .Width = 10
            If .Height < 10 Then .Height = 10
        End With
        ' point1 advances only on this move-and-resize path, so each right or bottom change uses
        ' the step since the previous move.
        point1 = e.Location
        ' 调整壁纸布局：小树位置"x,y"由保存写入config.ini第5行
        If strDoType = "学习-调整壁纸布局" Then TextBox1.Text = picCtrl.Left & "," & picCtrl.Top
    End Sub

    ''' <summary>
    ''' In 编辑-文字 mode, pressing Enter reads the current cell as "width,height", stores it as the
    ''' size of that row's arrWordPz entry, resizes picCtrl to match and redraws the word. A value
    ''' without a comma changes nothing.
    ''' </summary>
    Private Sub DataGridView1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        Dim intRow As Integer
        Dim strItem, strValue As String
        Dim intNo As Byte
        If e.KeyCode = Keys.Enter Then
            If strDoType = "编辑-文字" Then
                intRow = myQcmd.DataGridView1.CurrentCell.RowIndex
                strItem = DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).Name
                strValue = CStr(myQcmd.DataGridView1.CurrentCell.Value)
                intNo = InStr(strValue, ",")
                If intNo = 0 Then Exit Sub
                ' The text is split at the first comma and each part goes through Val, which reads
                ' leading digits and gives 0 for non-numeric text. For example, "120,40" gives a
                ' comma at position 4, width 120 and height 40.
                arrWordPz(intRow).size = New Size(CInt(Val(Mid(strValue, 1, intNo - 1))), CInt(Val(Mid(strValue, intNo + 1))))
                myQcmd.picCtrl.Size = New Size(CInt(arrWordPz(intRow).size.Width), CInt(arrWordPz(intRow).size.Height))
                subDrawWord(intRow)
            End If

        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
    End Sub

    Private Sub DataGridView1_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
    End Sub
End Class
