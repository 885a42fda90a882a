' Keeps the main form myQcmd's menus, action-button labels and worker flags in step with the
' current work mode held in strDoType. subEnabledMenu turns menus on or off for a mode. While
' doing so it calls subThreCancel to raise the cancel flags and subCancelButton to grey the action
' labels, which subShowButton later restores. subSaveData and subUnData form a pair: the first
' snapshots the background bitmap and the list items into imgPicture and arrListSave, and the
' second puts them back. Icons on menus act as state: subSetBookMark, subSetDoTypeStatus and
' subSetCxfsStatus give one menu an icon and clear the rest, and funGetCxfsName reads those icons
' back to find the active query mode. The remaining routines cover resize hit-testing, the
' settings line written to config, loading the English dictionary database, and a network probe
' that sets bolNet.
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Net
Imports System.IO
Module ModStateCtrl

    '停止相关线程函数
    Friend Sub subThreCancel()
        ' Only raises the four shared module-level flags and returns at once without waiting for
        ' anything; nothing in this module sets them back to False.
        bolBjthreCancel = True
        bolQjthreCancel = True
        bolCjthreCancel = True
        bolGifthreCancel = True
    End Sub


    '菜单敏感控制函数
    Friend Sub subEnabledMenu(ByVal bolState As Boolean, ByVal strWorkType As String)
        ' With bolState True, menus are re-enabled according to the chosen dictionary and query
        ' mode, then exceptions for strWorkType are applied. With False, the main menus are
        ' switched off, background work is flagged to stop, and the layout is reset according to
        ' the prefix of strDoType. The form height is part of the state: 450 when enabling, 575
        ' for edit modes, and 541 for the individual layer editors.
        Dim strCxfs As String
        If bolState = True Then
            myQcmd.Height = 450
            ' subSetBookMark gives the chosen dictionary menu an icon, so a non-Nothing image on
            ' either language menu means a dictionary has been selected.
            If myQcmd.汉语词句Menu.Image IsNot Nothing Or myQcmd.英语词句Menu.Image IsNot Nothing Then
                strCxfs = funGetCxfsName()
                ' funGetCxfsName returns Nothing when no query-mode menu carries its flag icon,
                ' and in that case nothing changes here. A dictionary and a query mode must
                ' therefore both be chosen before the query, study, edit, copy and export menus
                ' are enabled.
                If strCxfs <> Nothing Then
                    myQcmd.查询方式Menu.Enabled = True
                    myQcmd.学习Menu.Enabled = True
                    myQcmd.编辑Menu.Enabled = True
                    myQcmd.复制词目Menu.Enabled = True
                    myQcmd.导出图片Menu.Enabled = True
                Else
                End If
            Else
                ' Without a dictionary, the edit and study menus are forced off even on the
                ' enabling path.
                myQcmd.编辑Menu.Enabled = False
                myQcmd.学习Menu.Enabled = False
            End If
            '单特殊情况操作处理
            Select Case strWorkType
                Case "工具-家庭影集"
                    myQcmd.影集Menu.Enabled = False
                    myQcmd.文字Menu.Enabled = True
                    myQcmd.声音Menu.Enabled = True
                    myQcmd.背景Menu.Enabled = True
                    myQcmd.前景Menu.Enabled = True
                Case "工具-音乐播放"
                    myQcmd.汉语词句Menu.Enabled = False
                    myQcmd.英语词句Menu.Enabled = False
            End Select
        Else '设置主菜单
            ' Disabling path: menus go off first, then subThreCancel flags background work to
            ' stop, the status-bar timer is halted and the search text is emptied.
            myQcmd.编辑Menu.Enabled = False
            myQcmd.工具Menu.Enabled = False
            myQcmd.学习Menu.Enabled = False
            myQcmd.查询方式Menu.Enabled = False
            myQcmd.汉语词句Menu.Enabled = False
            myQcmd.英语词句Menu.Enabled = False
            myQcmd.复制词目Menu.Enabled = False
            myQcmd.复制例句Menu.Enabled = False
            myQcmd.导出图片Menu.Enabled = False
            subThreCancel() '停止相关线程函数
            myQcmd.Timer状态栏.Enabled = False
            myQcmd.搜索Text.Text = ""
            ' Mid(strDoType, 1, 2) takes the two-character mode prefix, so "学习-打字识记" gives "学习".
            ' Study modes also untick the display-mode menu, grey every action label and stop the
            ' player if it is playing.
            If Mid(strDoType, 1, 2) = "学习" Then
                myQcmd.编辑Menu.Enabled = False
                myQcmd.显示方式Menu.Checked = False
                subCancelButton("All")
                If myQcmd.AWMP.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                    myQcmd.AWMP.Ctlcontrols.stop()
                End If
            End If
            ' Edit modes enlarge the form to 575. Mid(strDoType, 4, 2) reads the two characters
            ' after the first dash, so "编辑-歌词-行序" gives "歌词". Lyric editing only disables the tree
            ' and the list and leaves the action labels untouched.
            If Mid(strDoType, 1, 2) = "编辑" Then
                myQcmd.Height = 575
                If Mid(strDoType, 4, 2) = "歌词" Then
                    myQcmd.TreeView1.Enabled = False
                    myQcmd.ListBoxLb.Enabled = False
                Else
                    subCancelButton("All")
                    myQcmd.TreeView1.Enabled = False  '效果预览默认关闭
                    myQcmd.ListBoxLb.Enabled = False
                    ' DataSource is set to Nothing before Items.Clear because a data-bound ListBox
                    ' does not allow its Items collection to be changed directly.
                    If strDoType = "编辑-声音" Then
                        myQcmd.ListBoxLb.DataSource = Nothing
                        myQcmd.ListBoxLb.Items.Clear()
                    End If
                End If
                ' Repaints the background picture box after the layout change.
                myQcmd.PictureBoxBj1.Refresh()
            End If
            If Mid(strDoType, 1, 2) = "工具" Then
                ' Only music playback needs extra work here: its list is unbound and cleared, and
                ' the four layer menus are turned off.
                Select Case strDoType
                    Case "工具-音乐播放"

                        myQcmd.ListBoxLb.DataSource = Nothing
                        myQcmd.ListBoxLb.Items.Clear()
                        myQcmd.文字Menu.Enabled = False
                        myQcmd.声音Menu.Enabled = False
                        myQcmd.背景Menu.Enabled = False
                        myQcmd.前景Menu.Enabled = False
                End Select
            End If
            Select Case strWorkType & "22"
                Case "工具-日程表", _
                     "工具-课程表"
                    myQcmd.汉语词句Menu.Enabled = False
                    myQcmd.英语词句Menu.Enabled = False
                    myQcmd.TreeView1.Enabled = False
                    myQcmd.ListBoxLb.Enabled = False
                    myQcmd.搜索Text.Enabled = False
                Case "工具-家庭影集"
                    myQcmd.影集Menu.Enabled = True
                    myQcmd.文字Menu.Enabled = False
                    myQcmd.声音Menu.Enabled = False
                    myQcmd.背景Menu.Enabled = False
                    myQcmd.前景Menu.Enabled = False

                Case "工具-音乐播放"
                    myQcmd.ListBoxLb.DataSource = Nothing
                    myQcmd.ListBoxLb.Items.Clear()
                    myQcmd.文字Menu.Enabled = False
                    myQcmd.声音Menu.Enabled = False
                    myQcmd.背景Menu.Enabled = False
                    myQcmd.前景Menu.Enabled = False
                    myQcmd.搜索Text.Enabled = False
                Case "编辑-文字"
                    subCancelButton("All")
                    myQcmd.TreeView1.Enabled = False  '效果预览默认关闭
                    myQcmd.ListBoxLb.Enabled = False
                    myQcmd.搜索Text.Enabled = False
                    ' 541 is the height used for the text, sound, background and foreground
                    ' editors, compared with the 575 set for edit modes in general.
                    myQcmd.Height = 541
                Case "编辑-声音"
                    subCancelButton("All")
                    myQcmd.TreeView1.Enabled = False  '效果预览默认关闭
                    myQcmd.ListBoxLb.Enabled = False
                    myQcmd.搜索Text.Enabled = False
                    myQcmd.Height = 541
                Case "编辑-背景"
                    subCancelButton("All")
                    myQcmd.TreeView1.Enabled = False  '效果预览默认关闭
                    myQcmd.ListBoxLb.Enabled = False
                    myQcmd.搜索Text.Enabled = False
                    myQcmd.Height = 541
                    If myQcmd.AWMP.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                        myQcmd.AWMP.Ctlcontrols.stop()
                    End If
                Case "编辑-前景"
                    subCancelButton("All")
                    myQcmd.TreeView1.Enabled = False  '效果预览默认关闭
                    myQcmd.ListBoxLb.Enabled = False
                    myQcmd.搜索Text.Enabled = False
                    myQcmd.Height = 541
                    If myQcmd.AWMP.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                        myQcmd.AWMP.Ctlcontrols.stop()
                    End If
                Case "学习-打字识记"
                    myQcmd.显示方式Menu.Checked = False
                    subCancelButton("All")
                    If myQcmd.AWMP.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                        myQcmd.AWMP.Ctlcontrols.stop()
                    End If
            End Select
        End If
    End Sub

    '***********清除所有底图******************
    Friend Sub subClearBj()
        Dim strMsg As String
        ' Stops the workers and any playback, greys every action label and the synonym and antonym
        ' query menus, then wipes the shared background bitmap.
        subThreCancel()
        If myQcmd.AWMP.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            myQcmd.AWMP.Ctlcontrols.stop()
        End If
        If myQcmd.搜索Text.Enabled = True Then
            subCancelButton("All")  '取消相应按钮效果
        Else
            subCancelButton("All")  '取消相应按钮效果
        End If
        myQcmd.反义Menu.Enabled = False
        myQcmd.近义Menu.Enabled = False  '取消相应菜单效果
        Try
            ' Color.FromArgb(0, 0, 0, 0) has zero alpha, so the bitmap becomes fully transparent
            ' rather than black. Any exception from the drawing object is swallowed.
            drawBack.bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
        Catch ex As Exception
        End Try
    End Sub

    '***********保存所有数据图片******************
    Friend Sub subSaveData()
        Dim intRow As Integer
        ' Mid(strDoType, 1, 5) gives "编辑-歌词" for every lyric mode such as "编辑-歌词-字序". Those modes
        ' take no snapshot, so a later subUnData restores whatever an earlier save left.
        If Mid(strDoType, 1, 5) = "编辑-歌词" Then Exit Sub
        ' Clone makes an independent copy, so later drawing on drawBack.myBitmap does not change
        ' the snapshot.
        imgPicture = CType(drawBack.myBitmap.Clone, Image)
        intRow = myQcmd.ListBoxLb.Items.Count
        ' Redimensioning to Count - 1 gives exactly Count slots. With an empty list this is ReDim
        ' arrListSave(-1), which makes a zero-length array.
        ReDim arrListSave(intRow - 1)
        myQcmd.ListBoxLb.Items.CopyTo(arrListSave, 0) '拷贝新数组
    End Sub
    '**********恢复所有数据图片*******************************
    Friend Sub subUnData()
        Dim bytLoop As Byte
        ' Reverses subSaveData. It rebuilds the tree from arrTreeSave, rebinds the list to
        ' arrListSave, blanks every word layer and puts the saved background back as layer 0. In
        ' this module imgPicture and arrListSave are filled only by subSaveData, so that must have
        ' run first.
        subShowTreeview(arrTreeSave)
        myQcmd.TreeView1.Enabled = True
        ' Unbinding comes before Items.Clear because a bound ListBox rejects direct changes to
        ' Items. Rebinding to the array then shows the saved items.
        myQcmd.ListBoxLb.DataSource = Nothing
        myQcmd.ListBoxLb.Items.Clear()
        myQcmd.ListBoxLb.DataSource = arrListSave
        ' Setting SelectedIndex to -1 leaves nothing selected after rebinding, so no stale
        ' selection is shown.
        myQcmd.ListBoxLb.SelectedIndex = -1
        myQcmd.ListBoxLb.Enabled = True
        Try
            ' If arrWordPz has not been allocated, UBound throws and the Try swallows the error,
            ' leaving the word layers as they were.
            For bytLoop = 0 To UBound(arrWordPz, 1)
                arrWordPz(bytLoop).image = Nothing
            Next

        Catch ex As Exception

        End Try
        ' The snapshot becomes the base background layer, and the layer resize control is hidden.
        arrBackPz(0).image = imgPicture
        myQcmd.picCtrl.Visible = False
        ' The paused display worker is restarted only when the flag says it was stopped.
        ' BackgroundWorker.RunWorkerAsync raises InvalidOperationException if the worker is still
        ' busy.
        If bolShowPictureStop = True Then
            bolShowPictureStop = False
            myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        End If

    End Sub

    '*******学习类型图片删除*****************
    Friend Sub subDoTypeImageNo()
        ' Removes the lamp icon from every mode menu so that subSetDoTypeStatus can then mark
        ' exactly one.
        myQcmd.打字识记Menu.Image = Nothing
        myQcmd.词语接龙Menu.Image = Nothing
        myQcmd.词句联播Menu.Image = Nothing
        myQcmd.电子书简Menu.Image = Nothing
        myQcmd.单词配对Menu.Image = Nothing
        myQcmd.调整壁纸布局Menu.Image = Nothing
        myQcmd.壁纸识记预览Menu.Image = Nothing
        myQcmd.文字Menu.Image = Nothing
        myQcmd.声音Menu.Image = Nothing
        myQcmd.背景Menu.Image = Nothing
        myQcmd.前景Menu.Image = Nothing
        myQcmd.行序Menu.Image = Nothing
        myQcmd.字序Menu.Image = Nothing
        myQcmd.音乐背景Menu.Image = Nothing
        myQcmd.音乐前景Menu.Image = Nothing
        myQcmd.音乐播放Menu.Image = Nothing
        myQcmd.家庭影集Menu.Image = Nothing
        myQcmd.课程表MenuItem.Image = Nothing
        myQcmd.日程表MenuItem.Image = Nothing
    End Sub

    ''' <summary>
    ''' Gives objMenu the book icon and clears the icon on the other dictionary and grade menus. The
    ''' match uses Is, a reference comparison, so the menu item object itself must be passed. If
    ''' objMenu is none of the 25, every icon is cleared.
    ''' </summary>
    Friend Sub subSetBookMark(ByVal objMenu)
        ' Untyped array of 25 slots (indices 0 to 24); late binding lets .image work on each menu
        ' item.
        Dim arrMenu(24) '综合菜单数组
        Dim i As Short
        arrMenu(0) = myQcmd.汉语词句Menu
        arrMenu(1) = myQcmd.英语词句Menu
        arrMenu(2) = myQcmd.综合词汇Menu
        arrMenu(3) = myQcmd.一年级Menu
        arrMenu(4) = myQcmd.二年级Menu
        arrMenu(5) = myQcmd.三年级Menu
        arrMenu(6) = myQcmd.四年级Menu
        arrMenu(7) = myQcmd.五年级Menu
        arrMenu(8) = myQcmd.六年级Menu
        arrMenu(9) = myQcmd.七年级上Menu
        arrMenu(10) = myQcmd.七年级下Menu
        arrMenu(11) = myQcmd.八年级上Menu
        arrMenu(12) = myQcmd.八年级下Menu
        arrMenu(13) = myQcmd.九年级上Menu
        arrMenu(14) = myQcmd.九年级下Menu
        arrMenu(15) = myQcmd.高一上Menu
        arrMenu(16) = myQcmd.高一下Menu
        arrMenu(17) = myQcmd.高二上Menu
        arrMenu(18) = myQcmd.高二下Menu
        arrMenu(19) = myQcmd.高三上Menu
        arrMenu(20) = myQcmd.高三下Menu
        arrMenu(21) = myQcmd.高考词汇Menu
        arrMenu(22) = myQcmd.考研词汇Menu
        arrMenu(23) = myQcmd.考研词组Menu
        arrMenu(24) = myQcmd.GRE词汇Menu
        For i = 0 To UBound(arrMenu, 1)
            If arrMenu(i) Is objMenu Then
                ' A new Bitmap is loaded from strDicAppl for the match. If book.gif is missing,
                ' the constructor throws, and there is no handler here.
                arrMenu(i).image = New Bitmap(strDicAppl & "/image/Icon/book.gif")
            Else
                arrMenu(i).image = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Switches to the English dictionary named by the global strDictBook; strBookMenu only appears
    ''' in the status text. A local .mdb under strDicTemp\data is used when it exists and holds at
    ''' least 10 bytes. Otherwise it is fetched from strDicWeb, but only when bolNet is True.
    ''' </summary>
    Friend Sub subSetEngBook(ByVal strBookMenu As String)
        Dim strUrl As String
        Dim strUrlFileName As String
        Dim info As FileInfo
        strDoType = "文件-英语词句"
        strUrlFileName = strDicTemp & "\data\" & strDictBook & ".mdb"
        ' OrElse short-circuits, so FileInfo is built only for an existing file. A file under 10
        ' bytes is downloaded again as if it were missing.
        If System.IO.File.Exists(strUrlFileName) = False OrElse New FileInfo(strUrlFileName).Length < 10 Then
            strUrl = strDicWeb & "/data/" & strDictBook & ".mdb"
            ' bolNet is set by subLink. When it is False the method stops with error 023 and
            ' leaves the menus unchanged.
            If bolNet = True Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                ' intCdlTime is set to 0 on each branch through this method.
                intCdlTime = 0
                subDownFile(strUrl, strUrlFileName)
            Else
                myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误023，所选词库加载失败，网络故障!"
                intCdlTime = 0
                Exit Sub
            End If
        End If
        ' Existence is checked again after subDownFile, so a download that wrote no file gives
        ' error 024. A file that exists but is still under 10 bytes passes this check.
        If System.IO.File.Exists(strUrlFileName) = True Then
            myQcmd.提示Status.Text = "《" & strBookMenu & "》词库加载成功！"
            intCdlTime = 0
        Else
            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
            subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误024，本次下载故障！"
            intCdlTime = 0
            Exit Sub
        End If
        ' On success the query, study, wallpaper and tool menus are enabled and word-chain study
        ' is disabled. The word list is then unbound and emptied for the new dictionary.
        myQcmd.查询方式Menu.Enabled = True
        myQcmd.查询方式Menu.Select()
        myQcmd.学习Menu.Enabled = True
        myQcmd.壁纸识记Menu.Enabled = True
        myQcmd.词语接龙Menu.Enabled = False
        myQcmd.工具Menu.Enabled = True
        myQcmd.ListBoxLb.DataSource = Nothing
        myQcmd.ListBoxLb.Items.Clear()
    End Sub

    '*******设置学习类型状态*****************
    Friend Sub subSetDoTypeStatus(ByVal strMenuName As String)
        Dim imgIcon As Image
        ' Loads lamp.gif on each call, clears every mode icon, then sets the icon on the one menu
        ' matching strMenuName. An unmatched name gets no icon: 电子书简Menu, for example, is cleared
        ' but has no case, so every mode menu ends up bare.
        imgIcon = New Bitmap(strDicAppl & "/image/Icon/lamp.gif")
        subDoTypeImageNo()
        Select Case strMenuName
            Case "学习-打字识记"
                myQcmd.打字识记Menu.Image = imgIcon
            Case "学习-词语接龙"
                myQcmd.词语接龙Menu.Image = imgIcon
            Case "学习-词句联播"
                myQcmd.词句联播Menu.Image = imgIcon
            Case "学习-单词配对"
                myQcmd.单词配对Menu.Image = imgIcon
            Case "学习-调整壁纸布局"
                myQcmd.调整壁纸布局Menu.Image = imgIcon
            Case "学习-壁纸识记预览"
                myQcmd.壁纸识记预览Menu.Image = imgIcon
            Case "编辑-文字"
                myQcmd.文字Menu.Image = imgIcon
            Case "编辑-声音"
                myQcmd.声音Menu.Image = imgIcon
            Case "编辑-背景"
                myQcmd.背景Menu.Image = imgIcon
            Case "编辑-前景"
                myQcmd.前景Menu.Image = imgIcon
            Case "编辑-歌词-行序"
                myQcmd.行序Menu.Image = imgIcon
            Case "编辑-歌词-字序"
                myQcmd.字序Menu.Image = imgIcon
            Case "编辑-歌词-音乐背景"
                myQcmd.音乐背景Menu.Image = imgIcon
            Case "编辑-歌词-音乐前景"
                myQcmd.音乐前景Menu.Image = imgIcon
            Case "工具-音乐播放"
                myQcmd.音乐播放Menu.Image = imgIcon
            Case "工具-家庭影集"
                myQcmd.家庭影集Menu.Image = imgIcon
            Case "工具-课程表"
                myQcmd.课程表MenuItem.Image = imgIcon
            Case "工具-日程表"
                myQcmd.日程表MenuItem.Image = imgIcon
            Case Else
        End Select
    End Sub

    '*******设置学习单词查询方式状态*****************
    Friend Sub subSetCxfsStatus(ByVal objMenu)
        ' Fourteen query-mode menus, handled in the same way as subSetBookMark but with flag.gif.
        ' A failed image load is shown in a message box instead of propagating. The flag set here
        ' is what funGetCxfsName reads back.
        Dim arrCxfsMenu(13)
        Dim i As Short
        arrCxfsMenu(0) = myQcmd.音码Menu
        arrCxfsMenu(1) = myQcmd.词目Menu
        arrCxfsMenu(2) = myQcmd.前缀Menu
        arrCxfsMenu(3) = myQcmd.词根Menu
        arrCxfsMenu(4) = myQcmd.后缀Menu
        arrCxfsMenu(5) = myQcmd.词义Menu
        arrCxfsMenu(6) = myQcmd.字数Menu
        arrCxfsMenu(7) = myQcmd.句子Menu
        arrCxfsMenu(8) = myQcmd.叠字Menu
        arrCxfsMenu(9) = myQcmd.词性Menu
        arrCxfsMenu(10) = myQcmd.分类Menu
        arrCxfsMenu(11) = myQcmd.词类Menu
        arrCxfsMenu(12) = myQcmd.近义Menu
        arrCxfsMenu(13) = myQcmd.反义Menu
        For i = 0 To UBound(arrCxfsMenu)
            If arrCxfsMenu(i) Is objMenu Then
                Try
                    arrCxfsMenu(i).image = New Bitmap(strDicAppl & "/image/Icon/flag.gif")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            Else
                ' Every other query menu loses its icon, so at most one mode stays flagged after
                ' this loop.
                arrCxfsMenu(i).image = Nothing
            End If
        Next
    End Sub
    '******取得当前查询方式名称*
    Public Function funGetCxfsName() As String
        ' The names are in a fixed priority order. Each entry whose menu has no image is blanked,
        ' and the first remaining entry is returned. If two menus were ever flagged, the earlier
        ' one wins, for example 音码 over 词目. Each blanking line checks the menu that matches its
        ' name, so 后缀 at index 3 pairs with 后缀Menu.
        Dim strCxfsName() As String = {"方式-音码", "方式-词目", "方式-前缀", "方式-后缀", _
                    "方式-词根", "方式-词义", "方式-字数", "方式-句子", _
                    "方式-叠字", "方式-分类", "方式-词性", "方式-词类", _
                    "方式-近义", "方式-反义"}
        Dim i As Integer
        If myQcmd.音码Menu.Image Is Nothing Then strCxfsName(0) = Nothing
        If myQcmd.词目Menu.Image Is Nothing Then strCxfsName(1) = Nothing
        If myQcmd.前缀Menu.Image Is Nothing Then strCxfsName(2) = Nothing
        If myQcmd.后缀Menu.Image Is Nothing Then strCxfsName(3) = Nothing
        If myQcmd.词根Menu.Image Is Nothing Then strCxfsName(4) = Nothing
        If myQcmd.词义Menu.Image Is Nothing Then strCxfsName(5) = Nothing
        If myQcmd.字数Menu.Image Is Nothing Then strCxfsName(6) = Nothing
        If myQcmd.句子Menu.Image Is Nothing Then strCxfsName(7) = Nothing
        If myQcmd.叠字Menu.Image Is Nothing Then strCxfsName(8) = Nothing
        If myQcmd.分类Menu.Image Is Nothing Then strCxfsName(9) = Nothing
        If myQcmd.词性Menu.Image Is Nothing Then strCxfsName(10) = Nothing
        If myQcmd.词类Menu.Image Is Nothing Then strCxfsName(11) = Nothing
        If myQcmd.近义Menu.Image Is Nothing Then strCxfsName(12) = Nothing
        If myQcmd.反义Menu.Image Is Nothing Then strCxfsName(13) = Nothing
        ' Returns Nothing when no menu carries an image. Callers test the result with <> Nothing,
        ' which in VB also treats an empty string as Nothing.
        For i = 0 To 13
            If strCxfsName(i) <> Nothing Then
                Return (strCxfsName(i))
            Else
                Continue For
            End If
        Next
        Return Nothing
    End Function
    '设置动作按钮
    Friend Sub subShowButton(ByVal strButtonList As String)
        Dim ValueLine As Integer
        Dim strButtonName As String
        Dim ii As Integer
        ' strButtonList is a comma-separated list of button names. Each matching label gets its
        ' active image (the name without _a), an arrow cursor and a tooltip. This loop runs from 1
        ' to one less than the count from funCountString, while subCancelButton runs to the full
        ' count.
        ValueLine = funCountString(strButtonList, ",")
        For ii = 1 To ValueLine - 1
            strButtonName = funGetString(strButtonList, ",", ii)
            Select Case strButtonName
                Case "搜索"
                    myQcmd.labelSeek.ImageKey = "seek.gif"
                    myQcmd.labelSeek.Cursor = Cursors.Arrow  '小手状
                    ' In edit modes the search label acts as a preview button, so its tooltip
                    ' changes and the search box stays disabled.
                    If Mid(strDoType, 1, 2) = "编辑" Then
                        myQcmd.ToolTip1.SetToolTip(myQcmd.labelSeek, "效果预览")
                    Else
                        myQcmd.搜索Text.Enabled = True
                        myQcmd.ToolTip1.SetToolTip(myQcmd.labelSeek, "搜索")
                    End If
                Case "暂停播放"
                    myQcmd.labelPlay.ImageKey = "pause.gif"
                    myQcmd.labelPlay.Cursor = Cursors.Arrow  '小手状
                    myQcmd.labelStop.ImageKey = "stop.gif"
                    myQcmd.labelStop.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "暂停")
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelStop, "停止")
                Case "播放"
                    myQcmd.labelPlay.ImageKey = "play.gif"
                    myQcmd.labelPlay.Cursor = Cursors.Arrow  '小手状
                    ' The Chinese dictionary menu's image picks the wording: 播放 when it is set,
                    ' otherwise 朗读.
                    If myQcmd.汉语词句Menu.Image IsNot Nothing Then
                        myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "播放")
                    Else
                        myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "朗读")
                    End If
                ' 暂停 shows the play image and greys labelStop. This is the reverse of 暂停播放, which
                ' offers both pause and stop.
                Case "暂停"
                    myQcmd.labelPlay.ImageKey = "play.gif"
                    myQcmd.labelPlay.Cursor = Cursors.Arrow  '小手状
                    myQcmd.labelStop.ImageKey = "stop_a.gif"
                    myQcmd.labelStop.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "播放")
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelStop, "停止")
                Case "停止"
                    myQcmd.labelStop.ImageKey = "stop.gif"
                    myQcmd.labelStop.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelStop, "停止")
                Case "停止播放"
                    myQcmd.labelStop.ImageKey = "stop_a.gif"
                    myQcmd.labelStop.Cursor = Cursors.No  '无效状
                    myQcmd.labelPlay.ImageKey = "play.gif"
                    myQcmd.labelPlay.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "播放")
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelStop, "停止")
                Case "保存"
                    myQcmd.labelSave.ImageKey = "save.gif"
                    myQcmd.labelSave.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelSave, "保存")
                Case "返回"
                    myQcmd.labelBack.ImageKey = "back.gif"
                    myQcmd.labelBack.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelBack, "返回")
                Case "添加"
                    myQcmd.labelAddLayer.ImageKey = "add.gif"
                    myQcmd.labelAddLayer.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelAddLayer, "添加")
                Case "删除"
                    myQcmd.labelDelLayer.ImageKey = "delete.gif"
                    myQcmd.labelDelLayer.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelDelLayer, "删除")
                Case "确认"
                    myQcmd.labelOk.ImageKey = "ok.gif"
                    myQcmd.labelOk.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelOk, "确认")
                Case "取消"
                    myQcmd.labelCancel.ImageKey = "cancel.gif"
                    myQcmd.labelCancel.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelCancel, "撤消")
                Case "造句"
                    myQcmd.labelShowZj.ImageKey = "zj.gif"
                    myQcmd.labelShowZj.Cursor = Cursors.Arrow  '小手状
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelShowZj, "显示例句")
                Case "出处"
                    myQcmd.labelShowCc.ImageKey = "cc.gif"
                    myQcmd.labelShowCc.Cursor = Cursors.Arrow  '小手状
                    ' The same image test switches the source label to a word-breakdown view when
                    ' the Chinese dictionary is not marked.
                    If myQcmd.汉语词句Menu.Image IsNot Nothing Then
                        myQcmd.ToolTip1.SetToolTip(myQcmd.labelShowCc, "显示出处")
                    Else
                        myQcmd.ToolTip1.SetToolTip(myQcmd.labelShowCc, "查看单词分解")
                    End If
                Case "评析"
                    myQcmd.labelShowPx.ImageKey = "px.gif"
                    myQcmd.labelShowPx.Cursor = Cursors.Arrow  '小手状
                    If myQcmd.汉语词句Menu.Image IsNot Nothing Then
                        ' Chinese entries offer a Baidu Baike search, and otherwise a Google
                        ' search.
                        myQcmd.ToolTip1.SetToolTip(myQcmd.labelShowPx, "百度百科搜索")
                    Else
                        myQcmd.ToolTip1.SetToolTip(myQcmd.labelShowPx, "谷歌搜索")
                    End If
                Case Else
            End Select
        Next
    End Sub

    '设置动作按钮
    Friend Sub subCancelButton(ByVal strButtonList As String)
        Dim ValueLine As Integer
        Dim strButtonName As String
        Dim ii As Integer
        ' "All" expands to every action name, including 上一页 and 下一页, which subShowButton has no
        ' case for. Each matched label gets its _a image, a No cursor and an empty tooltip.
        If strButtonList = "All" Then strButtonList = ",搜索,播放,停止,保存,返回,添加,删除,确认,取消,造句,出处,评析,上一页,下一页,"
        ValueLine = funCountString(strButtonList, ",")
        For ii = 1 To ValueLine
            strButtonName = funGetString(strButtonList, ",", ii)
            Select Case strButtonName
                Case "搜索"
                    myQcmd.labelSeek.ImageKey = "seek_a.gif"
                    myQcmd.labelSeek.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelSeek, "")
                Case "播放"
                    myQcmd.labelPlay.ImageKey = "play_a.gif"
                    myQcmd.labelPlay.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "")
                Case "停止"
                    myQcmd.labelStop.ImageKey = "stop_a.gif"
                    myQcmd.labelStop.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelStop, "")
                Case "保存"
                    myQcmd.labelSave.ImageKey = "save_a.gif"
                    myQcmd.labelSave.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelSave, "")
                Case "返回"
                    myQcmd.labelBack.ImageKey = "back_a.gif"
                    myQcmd.labelBack.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelBack, "")
                Case "添加"
                    myQcmd.labelAddLayer.ImageKey = "add_a.gif"
                    myQcmd.labelAddLayer.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelAddLayer, "")
                Case "删除"
                    myQcmd.labelDelLayer.ImageKey = "delete_a.gif"
                    myQcmd.labelDelLayer.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelDelLayer, "")
                Case "确认"
                    ' The No cursor is the state that subOkButton reads: it acts only while
                    ' labelOk shows the Arrow cursor.
                    myQcmd.labelOk.ImageKey = "ok_a.gif"
                    myQcmd.labelOk.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelOk, "")
                Case "取消"
                    myQcmd.labelCancel.ImageKey = "cancel_a.gif"
                    myQcmd.labelCancel.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelCancel, "")
                Case "造句"
                    myQcmd.labelShowZj.ImageKey = "zj_a.gif"
                    myQcmd.labelShowZj.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelShowZj, "")
                Case "出处"
                    myQcmd.labelShowCc.ImageKey = "cc_a.gif"
                    myQcmd.labelShowCc.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelShowCc, "")
                Case "评析"
                    myQcmd.labelShowPx.ImageKey = "px_a.gif"
                    myQcmd.labelShowPx.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelShowPx, "")
                Case "上一页"
                    myQcmd.labelFront.ImageKey = "front_a.gif"
                    myQcmd.labelFront.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelFront, "")
                Case "下一页"
                    myQcmd.labelNext.ImageKey = "next_a.gif"
                    myQcmd.labelNext.Cursor = Cursors.No  '禁符
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelNext, "")
                Case Else

            End Select
        Next
    End Sub

    '显示当前层控制器
    Friend Sub subShowCtrl(ByVal intLayerNo As Integer)
        ' Puts picCtrl exactly over foreground layer intLayerNo by copying that layer's size and
        ' location, then shows it. intLayerNo must be a valid index into arrFronPz. subUnData
        ' hides the control again.
        With myQcmd.picCtrl
            .Size = arrFronPz(intLayerNo).size
            .Location = arrFronPz(intLayerNo).location
            .Visible = True
        End With
    End Sub

    '按钮特效
    Friend Sub subAnDtxg(ByVal objBut)
        ' Late-bound objBut is shifted 2 pixels right and down, a click sound plays, the thread
        ' waits 1 ms, and the button moves back. The sleep runs on the calling thread and blocks
        ' it.
        objBut.left = objBut.left + 2
        objBut.Top = objBut.Top + 2
        subSoundPlay("SZ敲金属声.wav")
        Thread.Sleep(1)
        objBut.Left = objBut.Left - 2
        objBut.Top = objBut.Top - 2
    End Sub

    '存取所有默认设置
    Friend Sub subWritCszm()
        Dim strWriteLine As String
        Dim strUseZSBJ As String
        Dim strUseCys As String
        Dim strUseKcb As String
        Dim strUseRcb As String
        Dim strUseDcb As String
        strUseZSBJ = myQcmd.使用壁纸识记Menu.Checked.ToString
        strUseCys = myQcmd.显示成语树Menu.Checked.ToString
        strUseKcb = myQcmd.显示课程表Menu.Checked.ToString
        strUseRcb = myQcmd.显示日程表Menu.Checked.ToString
        strUseDcb = myQcmd.显示单词表Menu.Checked.ToString
        ' Builds one line such as "cszm-True,Cys-False,Kcb-False,Rcb-True,Dcb-False," from five
        ' menu check states, using Boolean.ToString and ending in a comma.
        strWriteLine = "cszm-" & strUseZSBJ & ",Cys-" & _
                       strUseCys & ",Kcb-" & strUseKcb & _
                       ",Rcb-" & strUseRcb & ",Dcb-" & _
                       strUseDcb & ","
        subModifConfig(strWriteLine, 4)
    End Sub

    '取得鼠标点击位置的函数
    Friend Function MousePointPosition(ByVal Size As Size, ByVal e As System.Windows.Forms.MouseEventArgs) As EnumMousePointPosition
        ' Hit-tests a point against a control of the given Size using a 5-pixel band. Below 5 is
        ' the left or top edge, above Width-5 or Height-5 is the right or bottom edge, both
        ' together make a corner, and the rest inside means drag. Because the outer test starts at
        ' -5, points slightly left of or above the control still count. For 100x50: (2,2) gives
        ' TopLeft, (98,25) Right, (50,48) Bottom, (50,25) Drag, and (101,25) None.
        If e.X >= -5 And e.X <= Size.Width And e.Y >= -5 And e.Y <= Size.Height Then
            If e.X < 5 Then
                If e.Y < 5 Then
                    Return EnumMousePointPosition.MouseSizeTopLeft
                ElseIf e.Y > Size.Height - 5 Then
                    Return EnumMousePointPosition.MouseSizeBottomLeft
                Else
                    Return EnumMousePointPosition.MouseSizeLeft
                End If
            ElseIf e.X > Size.Width - 5 Then
                If e.Y < 5 Then
                    Return EnumMousePointPosition.MouseSizeTopRight
                ElseIf e.Y > Size.Height - 5 Then
                    Return EnumMousePointPosition.MouseSizeBottomRight
                Else
                    Return EnumMousePointPosition.MouseSizeRight
                End If
            Else
                If e.Y < 5 Then
                    Return EnumMousePointPosition.MouseSizeTop
                ElseIf e.Y > Size.Height - 5 Then
                    Return EnumMousePointPosition.MouseSizeBottom
                Else
                    Return EnumMousePointPosition.MouseDrag
                End If
            End If
        Else
            Return EnumMousePointPosition.MouseSizeNone
        End If
    End Function

    '单元格位置超出允许空间
    Friend Sub subOkButton(ByVal intCellrow As Integer, ByVal intCellCol As Integer)
        Dim intRow, intCol As Integer
        Dim strValue As String
        ' Acts only while labelOk is active. The search box then holds the pending cell as
        ' "row,col". If the user moves to a different cell, a message asks for 确认 first and the
        ' grid's current cell is moved back.
        If myQcmd.labelOk.Cursor = Cursors.Arrow Then
            strValue = myQcmd.搜索Text.Text
            intRow = Val(funGetString(strValue, ",", 1))
            intCol = Val(funGetString(strValue, ",", 2))
            ' A negative product means exactly one of row and col is negative. "-1,3" gives -3 and
            ' exits, but "-1,-1" gives 1 and continues.
            If intRow * intCol < 0 Then Exit Sub
            If intCellrow <> intRow Or _
                   intCellCol <> intCol Then
                MsgBox("请先单击'确认'按钮。", MsgBoxStyle.Information, "友情提示")
                ' The DataGridView indexer takes the column first and the row second, hence
                ' (intCol, intRow).
                myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1(intCol, intRow)
            End If
        End If
    End Sub
    '判断网络
    Friend Sub subLink()
        Dim myUpload As WebClient
        Dim strRevTxt As String
        Dim strUrl As String
        Dim myDownload As Stream
        Dim myStreamReader As StreamReader
        '重连检查网络连接
        If My.Computer.Network.IsAvailable = True Then
            Try
                myUpload = New WebClient
                strUrl = strDicWeb & "/data/test.txt"
                myDownload = myUpload.OpenRead(strUrl)
                myStreamReader = New StreamReader(myDownload)
                strRevTxt = myStreamReader.ReadLine

                myDownload.Close()
                myStreamReader.Close()
                If strRevTxt = "123" Then
                    bolNet = True
                Else
                    bolNet = False
                End If
            Catch ex As Exception
                bolNet = False
            End Try
        Else
            bolNet = False
        End If

    End Sub

End Module
