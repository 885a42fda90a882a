' Click handlers for the ForQcmd toolbar labels, which act as buttons and branch on strDoType, the
' current operation name such as 编辑-文字 or 工具-日程表. Most of the click handlers first return when the
' label, or for two of them the form, has Cursors.No, and then call subAnDtxg with the label. The
' editing handlers keep DataGridView1 rows and the arrays arrWordPz, arrFronPz, arrBackPz and
' arrSoundPz aligned, one grid row per array element: adding or deleting a layer changes both, and
' confirming copies the current cell or the picCtrl drag box into the matching element before
' redrawing. While labelOk has the Arrow cursor, adding and deleting layers are refused. Returning
' undoes the mode-specific state and picks a new strDoType from funGetFileSelect.
Imports System.Data.OleDb
Imports WMPLib.WMPPlayState
Imports System.IO
Imports System.Management

Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

   '单击停止标签
    Private Sub labelStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelStop.Click
        ' A label whose cursor is Cursors.No counts as disabled, so the click does nothing; the
        ' other handlers here follow the same rule.
        If labelStop.Cursor = Cursors.No Then Exit Sub
        Call subAnDtxg(myQcmd.labelStop)
        ' Both the playing and the paused states take the stop path. Any other state, such as
        ' stopped, only resets edit-time state and then jumps to the end without touching the
        ' player.
        If AWMP.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            GoTo subZxplayStop 'subZxplayStop是结束在播放的音乐，比如中文歌词播放和英文歌词播放
        ElseIf AWMP.playState = WMPLib.WMPPlayState.wmppsPaused Then
            GoTo subZxplayStop 'subZxplayStop是结束在播放的音乐，比如中文歌词播放和英文歌词播放
        Else
            Dim strGGL As String
                ' Testing only the last character matches every operation ending in 景, such as
                ' 编辑-背景, 编辑-前景 or 编辑-歌词-音乐背景, and each of these cancels the thread.
                strGGL = Strings.Right(strDoType, 1)
                If strGGL = "景" Then 'strGGL是Right(strDoType, 1)的结果
                    subThreCancel() ' subThreCancel()线程无效化
                End If
                If strDoType = "编辑-文字" Then 'strDoType是操作类型，比如 学习-汉语词句
                    ' Clears the move flag of every text layer from index 0 to UBound, so none is
                    ' left marked as moving.
                    For j% = 0 To UBound(arrWordPz) ' arrWordPz是文字配置数组
                        arrWordPz(j%).move = False
                    Next
                End If
            GoTo subHlZt
        End If
subZxplayStop:   '结束在播放的音乐，比如中文歌词播放和英文歌词播放
        ' Reached only from the playing or paused branch. The player is stopped first, and then
        ' the buttons and the status label are reset.
        AWMP.Ctlcontrols.stop() 'AWMP是播放器控件的名字
        Call subShowButton(",停止播放,") 'subShowButton(",停止播放,")是显示按钮子
        文件Status.Text = 0 '文件Status是状态栏标签，文字变成【0】
        Call subCancelButton(",停止,") 'subCancelButton(",停止,")是按钮无效子
        ' Only the lyric order editors and the music player tool repaint the stage. Every other
        ' mode exits here, which ends the same way as falling through to subHlZt.
        If strDoType = "编辑-歌词-行序" Or strDoType = "编辑-歌词-字序" Or strDoType = "工具-音乐播放" Then  'strDoType是操作类型，比如 学习-汉语词句
            Try
                ' Clearing to a fully transparent colour wipes the earlier drawing. Any exception
                ' here is ignored, and the stage image is still drawn below.
                drawBack.bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
            Catch ex As Exception
            End Try
            Dim imgStage As Image
            ' The stage picture is loaded from the image folder under strDicAppl and stretched
            ' from the top-left corner to WIDTH0 by HEIGHT0.
            imgStage = New Bitmap(strDicAppl & "/image/CJ红幕舞台.jpg") 'strDicAppl是程序安装路径
            drawBack.bitmapGraphics.DrawImage(imgStage, 0, 0, WIDTH0, HEIGHT0)
        Else
            Exit Sub
        End If
subHlZt: '回落状态停止
    End Sub
    '单击前景标签
    Private Sub labelFront_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelFront.Click
        ' Checks the form's cursor rather than this label's own cursor, and does nothing else.
        If Me.Cursor = Cursors.No Then Exit Sub
    End Sub

    '单击下一个标签
    Private Sub labelNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelNext.Click
        If Me.Cursor = Cursors.No Then Exit Sub
    End Sub

    '单击保存标签
    Private Sub labelSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelSave.Click
        If labelSave.Cursor = Cursors.No Then Exit Sub
        ' After subAnDtxg, saving is handed entirely to subSaveEdit.
        Call subAnDtxg(myQcmd.labelSave)
        Call subSaveEdit()
    End Sub

    '清空表格的列和行
    Private Sub subClearGrid()
        ' Mono 的表格清除列时不复位横向滚动的首列，重画时越界；先回到第一列，再取消当前单元格
        If myQcmd.DataGridView1.RowCount > 0 Then myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1(0, 0)
        ' Moving to cell (0,0) needs at least one row, hence the RowCount test. The current cell
        ' is then cleared so that no cell refers to the columns about to be removed.
        myQcmd.DataGridView1.CurrentCell = Nothing
        ' Columns are removed before rows. The callers afterwards either hide the grid or build it
        ' again.
        myQcmd.DataGridView1.Columns.Clear()
        myQcmd.DataGridView1.Rows.Clear()
    End Sub

    '单击返回标签
    Private Sub labelBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelBack.Click
        If labelBack.Cursor = Cursors.No Then Exit Sub
        Call subAnDtxg(myQcmd.labelBack)
        ' Threads, the operation picture, all buttons and the player are reset before the
        ' mode-specific cleanup, whatever the mode.
        subThreCancel() '线程无效化
        subDoTypeImageNo()  '操作类型图形否
        subCancelButton("All") '按钮无效化
        AWMP.Ctlcontrols.stop()
        ' The first two characters pick the family of operation. strDoType is reassigned inside
        ' the blocks below, so each later block tests the new value.
        If Mid(strDoType, 1, 2) = "工具" Then  'strDoType是操作类型，比如 学习-汉语词句
            Call subEnabledMenu(True, strDoType) '子菜单项有效化
            Select Case strDoType
                Case "工具-音乐播放"
                    subThreCancel()
                    Timer状态栏.Enabled = False
                    ListBoxLb.DataSource = Nothing
                    ListBoxLb.Items.Clear()
                    ' The sound list is dropped, and the sound, foreground and background arrays
                    ' shrink back to one element each.
                    arrSoundZx = Nothing
                    ReDim arrSoundPz(0)
                    ReDim arrFronPz(0)
                    ReDim arrBackPz(0)
                    myQcmd.PictureBoxBj1.BackgroundImage = Nothing
                    myQcmd.文字Menu.Enabled = True
                    myQcmd.声音Menu.Enabled = True
                    myQcmd.背景Menu.Enabled = True
                    myQcmd.前景Menu.Enabled = True
                    myQcmd.歌词Menu.Enabled = False
                    myQcmd.文件Status.Text = ""  ' 文件Status是状态栏标签
                    subCancelButton(",停止,播放,") ' subCancelButton(",停止,播放,")是按钮无效子
                    myQcmd.ToolStripProgressBar1.ForeColor = Color.SpringGreen
                Case "工具-家庭影集"
                    PictureBoxBj1.BackgroundImage = Nothing
                Case "工具-课程表", "工具-日程表"
                    ' Both table tools share the grid, so it is emptied and hidden.
                    subClearGrid()
                    myQcmd.DataGridView1.Visible = False
            End Select
            Call subUnData() '无数据窗体单击工具栏返回按钮
            ' The new mode comes from funGetFileSelect after subUnData has reset the form for the
            ' no-data state.
            strDoType = funGetFileSelect() 'strDoType是操作类型
            编辑Menu.Enabled = False
            myQcmd.查询方式Menu.Enabled = True
            myQcmd.学习Menu.Enabled = True
        End If
        If Mid(strDoType, 1, 2) = "编辑" Then  'strDoType是操作类型，比如 学习-汉语词句
            ' 拖动框未经确认就返回：如同取消，收起拖动框和裁切框，它代替的图层照旧显示
            If picCtrl.Visible And DataGridView1.CurrentCell IsNot Nothing Then
                If strDoType = "编辑-文字" Then
                    arrWordPz(DataGridView1.CurrentCell.RowIndex).show = True
                Else
                    arrFronPz(DataGridView1.CurrentCell.RowIndex).show = True
                End If
            End If
            ' Dropping the crop bitmap and the rectangle leaves no pending crop for a later
            ' souArea confirm.
            drawCtrl.myBitmap = Nothing
            recDrawRect = Rectangle.Empty
            picCtrl.Visible = False
            subClearGrid()
            myQcmd.Height = 450
            intPageNo = 200
            ' Characters 4 and 5 read 歌词 for every lyric editor, for example 编辑-歌词-行序. These
            ' return to the music player tool instead of a file selection.
            If Mid(strDoType, 4, 2) = "歌词" Then 'strDoType是操作类型，比如 编辑-歌词-声音
                subShowButton(",返回,播放,") ' subShowButton(",返回,播放,")是显示按钮子
                ' The last two characters catch 编辑-歌词-音乐背景 and 编辑-歌词-音乐前景, and both show
                ' arrMusicTree again.
                Select Case Strings.Right(strDoType, 2) 'strDoType是操作类型，比如 编辑-歌词-声音
                    Case Is = "背景", "前景"  'strDoType是操作类型，比如 编辑-歌词-声音
                        Call subShowTreeview(arrMusicTree)  '子显示TreeView
                End Select
                strDoType = "工具-音乐播放" 'strDoType是操作类型，比如 学习-汉语词句
                Call subSetDoTypeStatus(strDoType) ' subSetDoTypeStatus(strDoType)是设置操作类型状态栏子
                Timer状态栏.Enabled = True
                编辑Menu.Enabled = True
            Else
                If strDoType = "编辑-声音" Then 'strDoType是操作类型，比如 编辑-歌词-行序
                    subUnData() '无数据窗体单击工具栏返回按钮
                    Dim intSerialNo As Short
                    ' Reselects the list item whose text equals the first text layer's word. If
                    ' nothing matches, IndexOf gives -1 and the list is left with no selection.
                    intSerialNo = Array.IndexOf(arrListSave, arrWordPz(0).word)
                    ListBoxLb.SelectedIndex = intSerialNo
                Else
                    Call subShowTreeview(arrTreeSave) ' subShowTreeview(TVS)是显示TreeView控件子，TVS是一个字符串数组
                End If
                strDoType = funGetFileSelect()
                Call subEnabledMenu(True, strDoType) ' subEnabledMenu(True, strDoType)是菜单项开关子
                编辑Menu.Enabled = True
                查询方式Menu.Enabled = True
                学习Menu.Enabled = True
            End If
            ' When bolShowPictureStop is set, it is cleared first and BackgroundWorkerShow is then
            ' started again.
            If bolShowPictureStop = True Then
                bolShowPictureStop = False
                myQcmd.BackgroundWorkerShow.RunWorkerAsync()
            End If
            ' ForPic.Itself is closed whichever edit mode is being left.
            ForPic.Itself.Close()
        End If

        ' Because this check runs after the earlier blocks, it also sees a 学习 value that
        ' funGetFileSelect has just returned.
        If Mid(strDoType, 1, 2) = "学习" Then 'strDoType是操作类型，比如 学习-汉语词句
            Timer状态栏.Enabled = False
            Label1.Visible = False
            显示方式Menu.Checked = True
            ' The drag box gets its bordered style back, and its image is released before it is
            ' hidden.
            picCtrl.BorderStyle = BorderStyle.FixedSingle
            picCtrl.Image = Nothing
            picCtrl.Visible = False
            Call subUnData() '无数据窗体单击工具栏返回按钮
            strDoType = funGetFileSelect() 'strDoType是操作类型，比如 学习-汉语词句
            TextBox1.Visible = False
            Call subEnabledMenu(True, strDoType)
            If bolShowPictureStop = True Then
                bolShowPictureStop = False
                myQcmd.BackgroundWorkerShow.RunWorkerAsync()
            End If
            subDefaultBack()
            myQcmd.Label2.Visible = False
            查询方式Menu.Enabled = True
            学习Menu.Enabled = True
            编辑Menu.Enabled = False
        End If
        汉语词句Menu.Enabled = True
        英语词句Menu.Enabled = True
        工具Menu.Enabled = True
        ' Whatever the mode, the main menus, the tree and the list are enabled again, and the
        ' picture box is repainted.
        TreeView1.Enabled = True
        ListBoxLb.Enabled = True
        PictureBoxBj1.Refresh()
    End Sub
 
    '鼠标在追加图层标签上
    Private Sub labelAddLayer_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelAddLayer.MouseEnter
        ' The hint appears only while the label has the Arrow cursor. intCdlTime is reset to 0, as
        ' it is after the other status hints in this file.
        If labelAddLayer.Cursor = Cursors.Arrow Then
            提示Status.Text = "提示：若是要追加图层，请先选择任意一行。"
            intCdlTime = 0 '控制时长
        End If
    End Sub
 
    '鼠标在删除图层标签上
    Private Sub labelDelLayer_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelDelLayer.MouseEnter

    End Sub

    '单击删除图层标签
    Private Sub labelDelLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelDelLayer.Click
        If labelDelLayer.Cursor = Cursors.No Then Exit Sub
        Dim i%, j%, IntRow%, intCol%, K%, L%
        Dim Qls$
        Call subAnDtxg(myQcmd.labelDelLayer)
        Qls = funGetDoTypeName()
        ' While labelOk has the Arrow cursor, an earlier edit is still waiting for confirmation,
        ' so deleting is refused.
        If myQcmd.labelOk.Cursor = Cursors.Arrow Then MsgBox("必须先确认此前的操作才能做下一步！", vbInformation, "友情提示") : Exit Sub
        Try
            ' With no current cell, reading RowIndex throws, and the Catch turns that into a
            ' message and leaves.
            IntRow = DataGridView1.CurrentCell.RowIndex
            intCol = DataGridView1.CurrentCell.ColumnIndex
        Catch ex As Exception
            MsgBox("必须选定一行或欲删除行所在的任一单元格！", vbOKOnly + vbInformation, "友情提示")
            Exit Sub
        End Try
        ' The schedule never loses rows. After a Yes, columns 0 and 1 of rows 0 to 7 are blanked,
        ' which needs at least eight rows. The saved data file under strDicAppl is then deleted,
        ' and any delete error is ignored.
        If strDoType = "工具-日程表" Then 'strDoType是操作类型，比如 工具-日程表
            K = MsgBox("真的要清除数据吗？", vbYesNo + vbQuestion, "友情提示")
            If K = vbYes Then
                For i = 0 To 7
                    DataGridView1.Rows(i).Cells(0).Value = Nothing
                    DataGridView1.Rows(i).Cells(1).Value = Nothing
                Next
                DataGridView1.Refresh()
                Try
                    File.Delete(strDicAppl & "\data\dataTable.txt")
                Catch ex As Exception

                End Try
             End If
            ' The schedule's rows stay; only their data was cleared.
            Exit Sub
        End If
        ' L is the row count before removal and so also the layer array length. A one-row grid
        ' keeps its last layer, and text editing never goes below three rows.
        L% = DataGridView1.RowCount
        If L% = 1 Then MsgBox("只有一层了，不能删除！", vbOKOnly + vbExclamation, "友情提示") : Exit Sub
        If L% <= 3 And strDoType = "编辑-文字" Then MsgBox("基本文字层不能删除！", vbOKOnly + vbExclamation, "友情提示") : Exit Sub
        ' The header is cleared and the row removed first. The arrays below are then brought back
        ' to the grid's new length.
        DataGridView1.Rows(IntRow%).HeaderCell.Value = Nothing
        DataGridView1.Rows.RemoveAt(IntRow%)
        Select Case strDoType
            Case "编辑-文字"
                ' Each later text layer moves up one place, field by field, and then the array is
                ' cut to L-1 elements. Example: with L=5, deleting row 1 moves entries 2, 3 and 4
                ' to 1, 2 and 3, leaving indexes 0 to 3.
                For i = IntRow% To L% - 2
                    arrWordPz(i).image = arrWordPz(i + 1).image
                    arrWordPz(i).move = arrWordPz(i + 1).move
                    arrWordPz(i).show = arrWordPz(i + 1).show
                    arrWordPz(i).wzfx = arrWordPz(i + 1).wzfx
                    arrWordPz(i).word = arrWordPz(i + 1).word
                    arrWordPz(i).style = arrWordPz(i + 1).style
                    arrWordPz(i).size = arrWordPz(i + 1).size
                    arrWordPz(i).location = arrWordPz(i + 1).location
                    arrWordPz(i).inway = arrWordPz(i + 1).inway
                    arrWordPz(i).fronColor = arrWordPz(i + 1).fronColor
                    arrWordPz(i).font = arrWordPz(i + 1).font
                    arrWordPz(i).backColor = arrWordPz(i + 1).backColor
                Next
                ReDim Preserve arrWordPz(L% - 2)
            Case "编辑-声音"
                ' For sound, the array is rebuilt from scratch from the grid rows left after
                ' RemoveAt. Name, start time and play count are read from columns 0, 1 and 2,
                ' start is reset, and moving CurrentCell is only how each value is read.
                ReDim arrSoundPz(L% - 2)
                For i = 0 To L% - 2
                    DataGridView1.CurrentCell = DataGridView1(0, i)
                    arrSoundPz(i).name = DataGridView1.CurrentCell.Value
                    DataGridView1.CurrentCell = DataGridView1(1, i)
                    arrSoundPz(i).startTime = DataGridView1.CurrentCell.Value
                    DataGridView1.CurrentCell = DataGridView1(2, i)

                    arrSoundPz(i).number = DataGridView1.CurrentCell.Value
                    arrSoundPz(i).start = False
                Next
                DataGridView1.CurrentCell = Nothing
            Case "编辑-前景"
                ' Foreground layers shift up over the same range as text layers, and the array is
                ' trimmed to L-1 elements.
                For i = IntRow% To L% - 1 - 1
                    arrFronPz(i).move = arrFronPz(i + 1).move
                    arrFronPz(i).show = arrFronPz(i + 1).show
                    arrFronPz(i).gifShow = arrFronPz(i + 1).gifShow
                    arrFronPz(i).inTime = arrFronPz(i + 1).inTime
                    arrFronPz(i).inWay = arrFronPz(i + 1).inWay
                    arrFronPz(i).location = arrFronPz(i + 1).location
                    arrFronPz(i).name = arrFronPz(i + 1).name
                    arrFronPz(i).rotAngle = arrFronPz(i + 1).rotAngle
                    arrFronPz(i).size = arrFronPz(i + 1).size
                    arrFronPz(i).souRect = arrFronPz(i + 1).souRect
                    arrFronPz(i).transparency = arrFronPz(i + 1).transparency
                    arrFronPz(i).image = arrFronPz(i + 1).image
                Next
                ReDim Preserve arrFronPz(L% - 2)

            ' In background and topic modes only the grid row is removed, and no array changes.
            Case "编辑-背景"
            Case "编辑-专题"
        End Select
        DataGridView1.CurrentCell = Nothing
    End Sub

    '单击追加图层标签
    Private Sub labelAddLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelAddLayer.Click
        If labelAddLayer.Cursor = Cursors.No Then Exit Sub
        Dim i%, IntRow%, L%
        Call subAnDtxg(myQcmd.labelAddLayer)
        If myQcmd.labelOk.Cursor = Cursors.Arrow Then MsgBox("必须先确认此前的操作才能做下一步！", vbInformation, "友情提示") : Exit Sub
        Try
            ' Only the row index is needed here: it picks the text layer the new one copies.
            IntRow = DataGridView1.CurrentCell.RowIndex
        Catch ex As Exception
            MsgBox("必须选定一行或任一单元格！", vbOKOnly + vbInformation, "友情提示")
            Exit Sub
        End Try
        Select Case strDoType
            Case "编辑-文字"
                ' 新的辅助层以选定行的字体、颜色和位置为底
                L% = UBound(arrWordPz) + 1
                ReDim Preserve arrWordPz(L%)
                arrWordPz(L%) = arrWordPz(IntRow%)
                arrWordPz(L%).word = ""
                arrWordPz(L%).image = Nothing
                ' This is the same dash-joined form that labelOk builds from the inWay and speedIn
                ' cells, so the two cells set below show its two parts.
                arrWordPz(L%).inway = "瞬间进出-中速"
                arrWordPz(L%).style = "普通"
                arrWordPz(L%).wzfx = "横向"
                arrWordPz(L%).move = False
                arrWordPz(L%).show = True
                DataGridView1.Rows.Add()
                DataGridView1.Rows(L%).Height = 18
                DataGridView1.Rows(L%).HeaderCell.Value = "辅助"
                ' Only the text cell of an added row is editable, and cells 0 to 9 get the
                ' colorReadCan background.
                DataGridView1.Rows(L%).Cells("text").ReadOnly = False
                For i = 0 To 9
                    DataGridView1.Rows(L%).Cells(i).Style.BackColor = colorReadCan
                Next
                ' Font is shown as name and size joined by a comma, and location and size as X,Y
                ' and Width,Height, the same formats that labelOk writes back.
                DataGridView1.Rows(L%).Cells("font").Value = arrWordPz(L%).font.Name + "," + arrWordPz(L%).font.Size.ToString
                DataGridView1.Rows(L%).Cells("colorBack").Style.BackColor = arrWordPz(L%).backColor
                DataGridView1.Rows(L%).Cells("colorFron").Style.BackColor = arrWordPz(L%).fronColor
                DataGridView1.Rows(L%).Cells("location").Value = arrWordPz(L%).location.X & "," & arrWordPz(L%).location.Y
                DataGridView1.Rows(L%).Cells("inWay").Value = "瞬间进出"
                DataGridView1.Rows(L%).Cells("speedIn").Value = "中速"
                DataGridView1.Rows(L%).Cells("wordEffect").Value = "普通"
                DataGridView1.Rows(L%).Cells("wzfx").Value = "横向"
                DataGridView1.Rows(L%).Cells("size").Value = arrWordPz(L%).size.Width & "," & arrWordPz(L%).size.Height
                subShowButton(",删除,")
            Case "编辑-前景"
                ' 新的前景层在图片浏览框中选图后才显示
                L% = UBound(arrFronPz) + 1
                ReDim Preserve arrFronPz(L%)
                arrFronPz(L%).inTime = 0
                arrFronPz(L%).inWay = "瞬间进出-中速"
                DataGridView1.Rows.Add()
                DataGridView1.Rows(L%).HeaderCell.Value = "前景 " & L%.ToString
                DataGridView1.Rows(L%).Cells("inTime").Value = "0 秒后"
                DataGridView1.Rows(L%).Cells("inWay").Value = "瞬间进出"
                DataGridView1.Rows(L%).Cells("speedIn").Value = "中速"
                For i = 0 To 8
                    DataGridView1.Rows(L%).Cells(i).Style.BackColor = colorReadCan
                Next
                subShowButton(",删除,")
            Case Else
                ' 歌词各行的图层与歌词行一一对应，不能追加
                Exit Sub
        End Select
        ' Clearing the current cell means the next add or delete needs a fresh selection.
        DataGridView1.CurrentCell = Nothing
        提示Status.Text = "提示：已追加一个图层，请编辑新行。"
        intCdlTime = 0
    End Sub

    '单击确认标签
    Private Sub labelOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelOk.Click
        If labelOk.Cursor = Cursors.No Then Exit Sub
        Dim intRow As Integer = -1
        Dim strColName As String = Nothing
        Dim strValue As String = Nothing
        Call subAnDtxg(myQcmd.labelOk)
        ' 结束单元格编辑，使下拉列表中选定或输入的内容写入单元格
        DataGridView1.EndEdit()
        Try
            ' With no current cell, the Catch leaves intRow at -1 and the column name as Nothing.
            ' No column case then matches, and the intRow >= 0 guards skip the grid updates.
            intRow = DataGridView1.CurrentCell.RowIndex
            strColName = DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).Name
            strValue = CStr(DataGridView1.CurrentCell.Value)
        Catch ex As Exception
        End Try
        Select Case strDoType
            Case "编辑-文字"
                Select Case strColName
                    Case "inWay", "speedIn"
                        ' Either column rebuilds inway from both cells, for example 瞬间进出 and 中速
                        ' give 瞬间进出-中速.
                        arrWordPz(intRow).inway = DataGridView1.Rows(intRow).Cells("inWay").Value & "-" & DataGridView1.Rows(intRow).Cells("speedIn").Value
                    Case "wordEffect"
                        arrWordPz(intRow).style = strValue
                    Case "wzfx"
                        arrWordPz(intRow).wzfx = strValue
                    Case "text"
                        arrWordPz(intRow).word = strValue
                        If Len(strValue) > 0 Then
                            Dim arrWordSize(3) As Single
                            ' subGetWordSize fills arrWordSize for the new text, and elements 1
                            ' and 2 become the layer's width and height. Empty text keeps the
                            ' previous size.
                            subGetWordSize(arrWordPz(intRow).font, strValue, arrWordSize)
                            arrWordPz(intRow).size = New SizeF(arrWordSize(1), arrWordSize(2))
                        End If
                    Case "location", "size"
                        ' Location and size come from where the picCtrl drag box was left, not
                        ' from the cell text.
                        arrWordPz(intRow).location = picCtrl.Location
                        arrWordPz(intRow).size = New SizeF(picCtrl.Width, picCtrl.Height)
                End Select
                If intRow >= 0 Then
                    ' The cells are rewritten from the array so that they show the stored values,
                    ' and then the layer is redrawn and made visible.
                    DataGridView1.Rows(intRow).Cells("location").Value = arrWordPz(intRow).location.X & "," & arrWordPz(intRow).location.Y
                    DataGridView1.Rows(intRow).Cells("size").Value = arrWordPz(intRow).size.Width & "," & arrWordPz(intRow).size.Height
                    subDrawWord(intRow)
                    arrWordPz(intRow).show = True
                End If
            Case "编辑-声音"
                ' "3 秒后"取3，"100 次"取100
                Select Case strColName
                    Case "timeStart"
                        arrSoundPz(intRow).startTime = Val(strValue)
                    Case "playNum"
                        arrSoundPz(intRow).number = Val(strValue)
                End Select
            Case "编辑-背景", "编辑-歌词-音乐背景"
                Select Case strColName
                    Case "inWay", "speedIn"
                        arrBackPz(intRow).inWay = DataGridView1.Rows(intRow).Cells("inWay").Value & "-" & DataGridView1.Rows(intRow).Cells("speedIn").Value
                    Case "effect", "speedEff"
                        arrBackPz(intRow).Effect = DataGridView1.Rows(intRow).Cells("effect").Value & "-" & DataGridView1.Rows(intRow).Cells("speedEff").Value
                    Case "jbfs"
                        arrBackPz(intRow).jbWay = strValue
                        ' Only backgrounds named color get their image regenerated by
                        ' funDrawJbImage, from color1, color2 and the chosen value, at WIDTH0 by
                        ' HEIGHT0.
                        If arrBackPz(intRow).name = "color" Then
                            arrBackPz(intRow).image = funDrawJbImage(arrBackPz(intRow).color1, arrBackPz(intRow).color2, strValue, New Size(WIDTH0, HEIGHT0))
                            DataGridView1.Rows(intRow).Cells("image").Value = arrBackPz(intRow).image
                        End If
                    Case "wlfs"
                        ' After tcWay is stored, subBackShow produces the row's image, and the
                        ' cell then shows it.
                        arrBackPz(intRow).tcWay = strValue
                        subBackShow(intRow)
                        DataGridView1.Rows(intRow).Cells("image").Value = arrBackPz(intRow).image
                End Select
            Case "编辑-前景", "编辑-歌词-音乐前景"
                Select Case strColName
                    Case "inTime"
                        arrFronPz(intRow).inTime = Val(strValue)
                    Case "inWay", "speedIn"
                        arrFronPz(intRow).inWay = DataGridView1.Rows(intRow).Cells("inWay").Value & "-" & DataGridView1.Rows(intRow).Cells("speedIn").Value
                    Case "location", "size"
                        arrFronPz(intRow).location = picCtrl.Location
                        arrFronPz(intRow).size = picCtrl.Size
                    Case "souArea"
                        ' 裁切框在图层显示大小的坐标中，按比例换算到原图的源矩形；裁下部分留在原处
                        If Not recDrawRect.IsEmpty Then
                            Dim rectSou As RectangleF = arrFronPz(intRow).souRect
                            ' Example: souRect 0,0,800,600 shown at 400 by 300 gives a scale of 2
                            ' on both axes. A crop box at 50,40 sized 100 by 80 becomes source
                            ' 100,80,200,160, and the layer moves by 50,40 and is sized 100 by 80.
                            Dim sngX As Single = rectSou.Width / arrFronPz(intRow).size.Width
                            Dim sngY As Single = rectSou.Height / arrFronPz(intRow).size.Height
                            arrFronPz(intRow).souRect = New RectangleF(rectSou.X + recDrawRect.X * sngX, rectSou.Y + recDrawRect.Y * sngY, recDrawRect.Width * sngX, recDrawRect.Height * sngY)
                            arrFronPz(intRow).location = New Point(arrFronPz(intRow).location.X + recDrawRect.X, arrFronPz(intRow).location.Y + recDrawRect.Y)
                            arrFronPz(intRow).size = recDrawRect.Size
                        End If
                        ' The crop state is cleared whether or not a crop was drawn.
                        drawCtrl.myBitmap = Nothing
                        recDrawRect = Rectangle.Empty
                    Case "angle"
                        arrFronPz(intRow).rotAngle = strValue
                    Case "transparency"
                        arrFronPz(intRow).transparency = strValue
                End Select
                If intRow >= 0 Then
                    ' intQjLayer is set to the edited row just before subDrawFronImage runs. The
                    ' row's image, location, size and source cells are then refreshed from
                    ' arrFronPz.
                    intQjLayer = intRow
                    subDrawFronImage()
                    arrFronPz(intRow).show = True
                    DataGridView1.Rows(intRow).Cells("image").Value = arrFronPz(intRow).image
                    DataGridView1.Rows(intRow).Cells("location").Value = arrFronPz(intRow).location.X & "," & arrFronPz(intRow).location.Y
                    DataGridView1.Rows(intRow).Cells("size").Value = arrFronPz(intRow).size.Width & "," & arrFronPz(intRow).size.Height
                    DataGridView1.Rows(intRow).Cells("souArea").Value = arrFronPz(intRow).souRect.Left & "," & arrFronPz(intRow).souRect.Top & "," & arrFronPz(intRow).souRect.Width & "," & arrFronPz(intRow).souRect.Height
                End If
        End Select
        ' Every confirm ends the same way: the drag box is hidden, the listed buttons are
        ' disabled, the text box is emptied and the selection is cleared.
        picCtrl.Visible = False
        subCancelButton(",确认,取消,搜索,停止,")
        TextBox1.Text = ""
        DataGridView1.CurrentCell = Nothing
        PictureBoxBj1.Refresh()
        提示Status.Text = "提示：修改已确认！"
        intCdlTime = 0
    End Sub

    '单击取消标签
    Private Sub labelCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelCancel.Click
        If labelCancel.Cursor = Cursors.No Then Exit Sub
        Call subAnDtxg(myQcmd.labelCancel)
        Select Case strDoType
            Case "工具-课程表"
                ' 放弃未保存的修改，按课程表文件重建表格
                DataGridView1.CancelEdit()
                课程表MenuItem_Click(sender, e)
            ' The schedule is rebuilt the same way, through its own menu handler.
            Case "工具-日程表"
                DataGridView1.CancelEdit()
                日程表MenuItem_Click(sender, e)
            Case Else
                ' 放弃裁切
                Try
                    ' Shows the current row's foreground layer again. With no current cell, the
                    ' exception is ignored and the rest of the cleanup still runs.
                    arrFronPz(DataGridView1.CurrentCell.RowIndex).show = True
                Catch ex As Exception
                End Try
                drawCtrl.myBitmap = Nothing
                recDrawRect = Rectangle.Empty
                picCtrl.Visible = False
                subCancelButton(",确认,取消,")
                TextBox1.Text = ""
                DataGridView1.CurrentCell = Nothing
                PictureBoxBj1.Refresh()
        End Select
        提示Status.Text = "提示：已撤消此前的操作！"
        intCdlTime = 0
    End Sub
End Class
