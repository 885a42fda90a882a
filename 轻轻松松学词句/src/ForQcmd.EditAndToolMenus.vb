' Menu handlers on the main form switch it between working modes. Each mode handler except the
' schedule one copies the current strDoType into Label1 before overwriting it. Each mode handler
' then calls subEnabledMenu, refills TreeView1 or DataGridView1 with the new mode's categories or
' rows, shows its buttons and status hint, and resets intCdlTime. The background and foreground
' editors build a ten-column lyric grid with one row per arrSoundPz entry, matching saved
' arrBackPz or arrFronPz settings against the combo lists. The playback and album handlers cancel
' a worker and save data before discarding the shared configuration arrays. Two handlers are
' simpler: one copies a "bak_" lyric file back over the current one, and one loads eight
' date-and-item rows into a schedule grid.
Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

#Region "菜单事件"
    ''' <summary>
    ''' 菜单“音乐背景”的事件过程
    ''' </summary>
    Private Sub 音乐背景MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 音乐背景Menu.Click
        ' Label1 keeps the mode that was active before this one, so it must be set before
        ' strDoType is overwritten.
        Label1.Text = strDoType
        strDoType = "编辑-歌词-音乐背景"
        Timer状态栏.Enabled = False
        '1.设置状态、禁用菜单
        subSetCxfsStatus("音乐背景")
        subEnabledMenu(False, strDoType)
        '2.初始化界面控件，加入栏目，设置：树视图、表格
        Dim strChalei(4) As String
        strChalei(0) = "场景，山地，湖海，原野，建筑，太空，纹理，"
        strChalei(1) = "图案，符号，花纹，花叶，"
        strChalei(2) = "用户图片，"
        strChalei(3) = "背景颜色，"
        strChalei(4) = "清除图片，"
        subShowTreeview(strChalei)
        '
        subGridInitialization(9 * 5)
        '3.停止音乐，加入和改变列，名称和宽度、可读性。
        labelStop_Click(sender, e)
        '
        Dim imgName As DataGridViewImageColumn = New DataGridViewImageColumn()
        Dim inWayCbc As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
        Dim effectCbc As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn
        Dim speedEffect As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn
        Dim speedInCbc As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn
        Dim jbfsCbc As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn
        Dim wlfsCbc As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn
        Dim st As String
        'inWay 进出方式
        imgName = createImageColumn("image", "背景图")
        ' Every option here is exactly four characters, as are all effect options, which is why
        ' the row loop can match them with Mid(…, 1, 4); the speed options are all two characters,
        ' matched with Mid(…, 6, 2).
        st = ",瞬间进出,平面扫描,由近到远,由远到近,中心扩展,图片淡入,图片渐隐,水帘洞开,孔雀开屏,"
        inWayCbc = CreateComboBoxColumn("inWay", "进出方式", st)
        'effect 场景效果
        st = ",正常显示,左进循环,右进循环,上进循环,下进循环,倾盆大雨,漫天飞雪,气球飘泊,落英缤纷,火树银花,场景中止,"
        effectCbc = CreateComboBoxColumn("effect", "场景效果", st)
        '渐变方式 jbfs
        st = ",左右对半,左少右多,上下对半,上少下多,左上到右下,右上到左下,"
        jbfsCbc = CreateComboBoxColumn("jbfs", "渐变方式", st)
        '平铺方式 wlfs
        st = ",均匀平铺,斜角平铺,棱形平铺,随机平铺,规则粒子,随机粒子,"
        wlfsCbc = CreateComboBoxColumn("wlfs", "平铺方式", st)
        '进出速度 speedIn
        st = ",特快,快速,中速,慢速,特慢,"
        ' st is not reassigned after this, so the scene-speed column below gets the same five
        ' speeds.
        speedInCbc = CreateComboBoxColumn("speedIn", "进出速度", st)
        '场景速度 speedEff
        speedEffect = CreateComboBoxColumn("speedEff", "场景速度", st)
        '
        DataGridView1.Columns.Add("text", "歌词")
        ' The Add/Insert order fixes column indexes 0 to 9 as text, image, inWay, speedIn, effect,
        ' speedEff, colorBack, colorFron, jbfs, wlfs; the row loop addresses cells 1–9 and 6–9 by
        ' these numbers.
        DataGridView1.Columns(0).Width = 100
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns.Insert(1, imgName)
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns.Insert(2, inWayCbc)
        DataGridView1.Columns(2).Width = 65
        DataGridView1.Columns.Insert(3, speedInCbc)
        DataGridView1.Columns(3).Width = 50
        DataGridView1.Columns.Insert(4, effectCbc)
        DataGridView1.Columns(4).Width = 65
        DataGridView1.Columns.Insert(5, speedEffect)
        DataGridView1.Columns(5).Width = 50
        DataGridView1.Columns.Add("colorBack", "颜色1")
        DataGridView1.Columns(6).Width = 60
        DataGridView1.Columns.Add("colorFron", "颜色2")
        DataGridView1.Columns(7).Width = 60
        DataGridView1.Columns.Insert(8, jbfsCbc)
        DataGridView1.Columns(8).Width = 70
        DataGridView1.Columns.Insert(9, wlfsCbc)
        DataGridView1.Columns(9).Width = 90
        '
        Dim i, iCells As Short
        Dim nMax As Integer
        '
        '4.循环加入行，设置：行高、行标题、各列的值。
        Try
            ' If arrSoundPz is Nothing, UBound throws and nMax is set to -1, so this loop adds
            ' no rows.
            nMax = UBound(arrSoundPz, 1)
        Catch ex As Exception
            nMax = -1
        End Try
        ' This loop covers indices 0 to nMax. An upper bound of 5, for example, fills rows
        ' 0–5.
        For i = 0 To nMax
            ' Rows(i) is used right after Rows.Add, which only lines up if the grid had no rows
            ' before this loop.
            DataGridView1.Rows.Add()
            DataGridView1.Rows(i).Height = 18
            DataGridView1.Rows(i).HeaderCell.Value = i.ToString
            DataGridView1.Rows(i).Cells(0).Value = arrSoundPz(i).name
            DataGridView1.Rows(i).Cells(0).Style.BackColor = colorReadOnly
            ' All nine non-text cells start with the read-only colour; configured rows below then
            ' recolour only the two colour cells.
            For iCells = 1 To 9
                DataGridView1.Rows(i).Cells(iCells).Style.BackColor = colorReadOnly
            Next
            '5.fill in 背、色、键、度、与预图。
            Dim curAdjust As Short
            ' arrBackPz is indexed by the same i, so it needs at least nMax + 1 elements. For a
            ' String, <> Nothing is False for both Nothing and "", so either counts as an
            ' unconfigured row.
            If arrBackPz(i).name <> Nothing Then
                DataGridView1.Rows(i).Cells("image").Value = arrBackPz(i).image
                '
                For iCells = 6 To 9
                    ' In configured rows the two colour cells and both pattern cells are locked,
                    ' while the image, entry and effect cells stay editable.
                    DataGridView1.Rows(i).Cells(iCells).ReadOnly = True
                    DataGridView1.Rows(i).Cells(iCells).Style.BackColor = colorReadOnly
                Next
                '
                curAdjust = inWayCbc.Items.IndexOf(Mid(arrBackPz(i).inWay, 1, 4))
                ' IndexOf gives -1 when the text is not an item, and the cell is then left empty.
                ' Example: inWay "平面扫描" followed by one separator and "中速" fills inWay with 平面扫描
                ' and speedIn with 中速.
                If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("inWay").Value = inWayCbc.Items(curAdjust)
                curAdjust = speedInCbc.Items.IndexOf(Mid(arrBackPz(i).inWay, 6, 2))
                If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("speedIn").Value = speedInCbc.Items(curAdjust)
                '
                curAdjust = effectCbc.Items.IndexOf(Mid(arrBackPz(i).Effect, 1, 4))
                If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("effect").Value = effectCbc.Items(curAdjust)
                curAdjust = speedEffect.Items.IndexOf(Mid(arrBackPz(i).Effect, 6, 2))
                If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("speedEff").Value = speedEffect.Items(curAdjust)
                '
                If arrBackPz(i).color1.A = 0 Then
                    arrBackPz(i).color1 = Color.Black
                    DataGridView1.Rows(i).Cells("colorBack").Style.BackColor = arrBackPz(i).color1
                Else
                    DataGridView1.Rows(i).Cells("colorBack").Style.BackColor = arrBackPz(i).color1
                End If
                '
                If arrBackPz(i).color2.A = 0 Then
                    arrBackPz(i).color2 = Color.Black
                    DataGridView1.Rows(i).Cells("colorFron").Style.BackColor = arrBackPz(i).color2
                Else
                    DataGridView1.Rows(i).Cells("colorFron").Style.BackColor = arrBackPz(i).color2
                End If
                '
                If arrBackPz(i).jbWay <> Nothing Then
                    curAdjust = jbfsCbc.Items.IndexOf(arrBackPz(i).jbWay)
                    If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("jbfs").Value = jbfsCbc.Items(curAdjust)
                End If
                '
                If arrBackPz(i).tcWay <> Nothing Then
                    curAdjust = wlfsCbc.Items.IndexOf(arrBackPz(i).tcWay)
                    If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("wlfs").Value = wlfsCbc.Items(curAdjust)
                End If
            Else
                '设置背景图片为黑色---左上角是透明色，要全画黑色
                drawBack.bitmapGraphics.Clear(Color.FromArgb(255, 42, 43, 63))
                drawBack.bitmapGraphics.DrawImage(drawBack.myBitmap, 0, 0)
                ' Clone gives each empty row its own bitmap copy, so later drawing on
                ' drawBack.myBitmap does not alter cells already filled.
                DataGridView1.Rows(i).Cells("image").Value = drawBack.myBitmap.Clone
                ' Column names go in as one comma-wrapped list, applied to row i only.
                subGridColumnEditCancel(i, ",inWay,speedIn,effect,speedEff,colorBack,colorFron,jbfs,wlfs,")
            End If
        Next i
        '
        '6.禁用新建行，显示背景图片。
        DataGridView1.AllowUserToAddRows = False
        subShowNearImage("B", 0)
        ForPic.Itself.Show()
        ' The picture window's X is the main form's right edge (Left + Width), and it shares the
        ' form's Top.
        ForPic.Itself.Location = New System.Drawing.Point(Me.Left + Me.Width, Me.Top)  '起始位置在主窗体的右面
        '
        '7.显示按钮，提示信息，初始时间。
        subShowButton(",保存,返回,")
        subCancelButton(",播放,停止,")
        提示Status.Text = "选择单元格为某句歌词配置背景"
        intCdlTime = 0.0#
    End Sub
    ''' <summary>
    ''' 菜单“音乐前景”的事件过程
    ''' </summary>
    Private Sub 音乐前景MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 音乐前景Menu.Click
        '1.切换工作区和控件的显示。
        Label1.Text = strDoType
        strDoType = "编辑-歌词-音乐前景"
        Timer状态栏.Enabled = False
        ' Unlike the background handler, this one calls subSaveData before the grid is rebuilt.
        subSaveData()
        subSetCxfsStatus("音乐背景")
        subEnabledMenu(False, strDoType)
        '2.initialization treeview, dataGrid, label，移动音乐歌词到ＤＧＶ。
        Dim strFile As String = strDicAppl & "\data\qjtpfl.txt"
        Dim strChalei() As String = Nothing
        strChalei = funReadFileToArray(strFile, strChalei)
        subShowTreeview(strChalei)

        '
        subGridInitialization(9 * 5)
        '3.停止音乐，加入和改变列，名称和宽度、可读性。
        labelStop_Click(sender, e)
        '进出方式 inWay
        Dim imgName As DataGridViewImageColumn = New DataGridViewImageColumn()
        imgName = createImageColumn("image", "前景图")
        Dim cbcW As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
        Dim cbcP As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
        Dim cbcI As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
        Dim cbcT As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
        Dim st As String
        'inWay 进出方式
        st = ",瞬间进出,自左飞入,向左飞出,自右飞入,向右飞出,自顶飞入,向上飞出,自底飞入,向下飞出,由小放大,渐大飞入,图片淡入,图片淡出,左进循环,右进循环,顶进循环,底进循环,"
        ' All seventeen entry options are four characters, matching the Mid(…, 1, 4) lookup in the
        ' row loop.
        cbcW = CreateComboBoxColumn("inWay", "进出方式", st)
        '旋转 angle
        st = ",没有旋转,左右翻转,右倾45度,左倾45度,30,45,60,90,120,135,150,180,210,225,240,270,300,315,330,"
        ' Angle options mix named turns with plain degree numbers; the loop matches rotAngle
        ' against them as a whole value.
        cbcP = CreateComboBoxColumn("angle", "旋转", st)
        '透明度 transparency
        st = ",不透明,30%透明,50%透明,70%透明,80%透明,"
        cbcT = CreateComboBoxColumn("transparency", "透明度", st)
        '进出速度 speedIn
        st = ",特快,快速,中速,慢速,特慢,"
        cbcI = CreateComboBoxColumn("speedIn", "进出速度", st)

        '
        DataGridView1.Columns.Add("text", "歌词")
        DataGridView1.Columns(0).Width = 100
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns.Insert(1, imgName)
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(0).ReadOnly = False
        ' Resulting order: 0 text, 1 image, 2 inTime, 3 inWay, 4 speedIn, 5 location, 6 souArea, 7
        ' size, 8 angle, 9 transparency.
        DataGridView1.Columns.Add("inTime", "显示到")
        DataGridView1.Columns(2).Width = 55
        DataGridView1.Columns.Insert(3, cbcW)
        DataGridView1.Columns(3).Width = 65
        DataGridView1.Columns.Insert(4, cbcI)
        DataGridView1.Columns(4).Width = 50
        DataGridView1.Columns.Add("location", "位置")
        DataGridView1.Columns(5).Width = 50
        DataGridView1.Columns.Add("souArea", "裁剪范围")
        DataGridView1.Columns(6).Width = 90
        DataGridView1.Columns.Add("size", "大小")
        DataGridView1.Columns(7).Width = 50
        DataGridView1.Columns.Insert(8, cbcP)
        DataGridView1.Columns(8).Width = 65
        DataGridView1.Columns.Insert(9, cbcT)
        DataGridView1.Columns(9).Width = 70
        '
        Dim i As Integer
        '4.循环加入行，设置：行高、行标题、各列的值。
        Dim iCells, nMax As Integer
        Try
            nMax = UBound(arrSoundPz, 1)
        Catch ex As Exception
            nMax = -1
        End Try
        ' This loop includes index nMax. With an upper bound of 5 it fills rows 0–5, and when
        ' UBound failed it adds no rows.
        For i = 0 To nMax
            DataGridView1.Rows.Add()
            DataGridView1.Rows(i).Height = 18
            DataGridView1.Rows(i).HeaderCell.Value = i.ToString
            DataGridView1.Rows(i).Cells("text").Value = arrSoundPz(i).name
            DataGridView1.Rows(i).Cells("text").Style.BackColor = colorReadOnly
            For iCells = 1 To 9
                ' Foreground rows use colorReadCan for the nine editable cells, where the
                ' background editor uses colorReadOnly.
                DataGridView1.Rows(i).Cells(iCells).Style.BackColor = colorReadCan
            Next
            '5.fill in 前景图片列表
            Dim curAdjust As Short
            If arrFronPz(i).name <> Nothing Then
                DataGridView1.Rows(i).Cells("image").Value = arrFronPz(i).image
                DataGridView1.Rows(i).Cells("inTime").Value = arrFronPz(i).inTime
                '
                curAdjust = cbcW.Items.IndexOf(Mid(arrFronPz(i).inWay, 1, 4))
                If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("inWay").Value = cbcW.Items(curAdjust)
                curAdjust = cbcI.Items.IndexOf(Mid(arrFronPz(i).inWay, 6, 2))
                If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("speedIn").Value = cbcI.Items(curAdjust)
                '
                '字符，如：afP .location = int,int  afP .souArea = single,single,single,single  afP .size = int,int

                st = arrFronPz(i).location.X.ToString & "," & arrFronPz(i).location.Y.ToString
                DataGridView1.Rows(i).Cells("location").Value = st
                st = arrFronPz(i).souRect.Left.ToString & "," & arrFronPz(i).souRect.Top.ToString & "," & arrFronPz(i).souRect.Width.ToString & "," & arrFronPz(i).souRect.Height.ToString
                DataGridView1.Rows(i).Cells("souArea").Value = st
                st = arrFronPz(i).size.Width.ToString & "," & arrFronPz(i).size.Height.ToString
                DataGridView1.Rows(i).Cells("size").Value = st
                '
                curAdjust = cbcP.Items.IndexOf(arrFronPz(i).rotAngle)
                If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("angle").Value = cbcP.Items(curAdjust)
                curAdjust = cbcT.Items.IndexOf(arrFronPz(i).transparency)
                If curAdjust >= 0 Then DataGridView1.Rows(i).Cells("transparency").Value = cbcT.Items(curAdjust)
            Else
                '设置背景图片为黑色---左上角是透明色，要全画黑色
                drawBack.bitmapGraphics.Clear(Color.FromArgb(255, 42, 43, 63))
                drawBack.bitmapGraphics.DrawImage(drawBack.myBitmap, 0, 0)
                DataGridView1.Rows(i).Cells("image").Value = drawBack.myBitmap.Clone
                ' Every editable cell is set to Nothing explicitly, so no value from an earlier
                ' row survives in an unconfigured row.
                DataGridView1.Rows(i).Cells("inTime").Value = Nothing
                DataGridView1.Rows(i).Cells("inWay").Value = Nothing
                DataGridView1.Rows(i).Cells("speedIn").Value = Nothing
                DataGridView1.Rows(i).Cells("location").Value = Nothing
                DataGridView1.Rows(i).Cells("souArea").Value = Nothing
                DataGridView1.Rows(i).Cells("size").Value = Nothing
                DataGridView1.Rows(i).Cells("angle").Value = Nothing
                DataGridView1.Rows(i).Cells("transparency").Value = Nothing
                '
                subGridColumnEditCancel(i, ",inTime,inWay,speedIn,location,souArea,size,angle,transparency,")
            End If
            ' This runs after either branch, so row 0 always has editing cancelled on all nine
            ' columns, the image included, even when it is configured.
            If i = 0 Then subGridColumnEditCancel(0, ",image,inTime,inWay,speedIn,location,souArea,size,angle,transparency,")
        Next i
        '
        '6.设置当前单元格，显示背景图片。
        If DataGridView1.RowCount > 0 Then DataGridView1.CurrentCell = DataGridView1(1, 0)
        subShowNearImage("B", 0)
        myQcmd.ListBoxLb.Enabled = False
        '
        '7.显示图片窗体，显示按钮，提示信息，初始时间。
        ForPic.Itself.Show()
        ForPic.Itself.Location = New System.Drawing.Point(Me.Left + Me.Width, Me.Top)  '起始位置在主窗体的右面
        ' Only this editor also offers the add and delete buttons.
        subShowButton(",保存,返回,添加,删除,")
        subCancelButton(",播放,停止,")
        提示Status.Text = "您要先从表格中选择要修改的单元格！"
        intCdlTime = 0.0#
    End Sub
    '
    '菜单“歌词”的各项事件过程，其它菜单的仅为提示及其他功能
#Region "''''歌词/恢复歌词MenuItem---恢复原来的歌词文件---即“'”加文件名"
    ''======================================================================
    ''方法名：恢复歌词MenuItem_Click
    ''作用：恢复原来的歌词文件---即“bak_”加文件名
    ''备注：1-询问、2-读写取字符串函数、
    '      3-处理文字文件
    '      4-是文件是否存在，
    '      5- 复制文件覆盖，
    ''======================================================================
    Private Sub 恢复歌词MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 恢复歌词MenuItem.Click
        Dim i As Byte
        Dim word, FileName, FilePath As String

        ' i is a Byte holding the MsgBoxResult, where No is 7.
        i = MsgBox("真的要使用原来的歌词文件吗？", MsgBoxStyle.YesNo, "友情提示")
        If i = MsgBoxResult.No Then Exit Sub
        word = myQcmd.Label1.Text
        ' Only a path ending in TXT, in any letter case, is considered.
        If UCase(Microsoft.VisualBasic.Right(word, 3)) = "TXT" Then
            ' i is the split point. Example: for "C:\lrc\a.txt" with i = 7, FilePath is "C:\lrc\",
            ' FileName is "a.txt", and the backup looked for is "C:\lrc\bak_a.txt".
            i = funRat(word, "\")
            FileName = Mid(word, i + 1)
            FilePath = Mid(word, 1, i)
            FileName = FilePath & "bak_" & FileName
            ' When no backup exists, or the name does not end in TXT, nothing is copied, yet the
            ' status lines after the If still run.
            If System.IO.File.Exists(FileName) Then

                ''复制文件覆盖
                System.IO.File.Copy(FileName, word, True)
            End If
        End If
        '
        提示Status.Text = "提示：数据恢复成功！"
        intCdlTime = 0.0#
    End Sub

#End Region
    ''' <summary>
    ''' “书简”菜单的事件过程
    ''' </summary>
    Private Sub 书简Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 书简Menu.Click

    End Sub

    '菜单“照片”的各项事件过程
#Region "'''照片/表述、背景、配景"
    '
    Private Sub 照片文字MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 照片文字MenuItem.Click
        ' These three photo handlers only show an information box and change no state.
        MsgBox("对不起，此项功能还在建设中！", MsgBoxStyle.Information, "友情提示")
    End Sub
    '
    Private Sub 照片背景MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 照片背景MenuItem.Click
        MsgBox("对不起，此项功能还在建设中！", MsgBoxStyle.Information, "友情提示")
    End Sub
    '
    Private Sub 照片配景MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 照片配景MenuItem.Click
        MsgBox("对不起，此项功能还在建设中！", MsgBoxStyle.Information, "友情提示")
    End Sub
#End Region
    ''' <summary>
    ''' “音乐播放”的事件过程，播放音乐并显示歌词。
    ''' </summary>
    Private Sub 音乐播放Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 音乐播放Menu.Click
        '1.更改状态、禁用有关菜单（歌词菜单在编辑菜单下）
        Label1.Text = strDoType
        strDoType = "工具-音乐播放"
        ' subSaveData runs only after subThreCancel and a 50 ms pause on the UI thread.
        subThreCancel()
        Threading.Thread.Sleep(50) '毫秒
        subSaveData()
        subSetDoTypeStatus(strDoType)
        subEnabledMenu(False, strDoType)
        编辑Menu.Enabled = True
        '2.停止播放，清除歌词配置，显示舞台。
        Me.AWMP.Ctlcontrols.stop()
        ' ReDim without Preserve drops all contents and leaves one empty element, so later UBound
        ' checks on these arrays return 0.
        ReDim arrSoundPz(0)
        ReDim arrFronPz(0)
        bolLrc = False
        strSql = Nothing
        ' arrBackPz is not re-dimensioned here, so element 0 must already exist. The Bitmap
        ' constructor raises an exception if the stage image file is missing.
        arrBackPz(0).image = New Bitmap(strDicAppl & "/image/CJ红幕舞台.jpg")
        PictureBoxBj1.BackgroundImage = arrBackPz(0).image
        '3.音乐类型的树视图（编辑歌词返回时再显示）。
        ReDim arrMusicTree(4)
        arrMusicTree(0) = "歌曲，颂歌，军旅，情歌，悲伤，励志，生活，"
        arrMusicTree(1) = "伴奏，颂歌，军旅，情歌，悲伤，励志，生活，"
        arrMusicTree(2) = "器乐，颂歌，军旅，情歌，励志，悲伤，喜庆，节奏，生活，"
        arrMusicTree(3) = "声效，人物，动物，自然，"
        arrMusicTree(4) = "本机歌曲，"
        subShowTreeview(arrMusicTree)
        TreeView1.Enabled = True
        ListBoxLb.Enabled = True
        TreeView1.SelectedNode = Nothing
        ' The flag is cleared before RunWorkerAsync, so a second click does not restart the
        ' worker; RunWorkerAsync raises InvalidOperationException while the worker is still busy.
        If bolShowPictureStop = True Then
            bolShowPictureStop = False
            myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        End If
        '
        subShowButton(",返回,")
        subCancelButton(",播放,停止,")
        提示Status.Text = "提示：请先在树视图中选择音乐类型！"
        intCdlTime = 0.0#
    End Sub
    ''' <summary>
    ''' “家庭影集”的事件过程，作为多媒体播放功能。
    ''' </summary>
    Private Sub 家庭影集Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 家庭影集Menu.Click
        '1.图像工作区（图像封面、歌词），设置作为像册的界面
        '1.更改状态、禁用有关菜单
        Label1.Text = strDoType
        strDoType = "工具-家庭影集"
        subThreCancel()
        Threading.Thread.Sleep(50) '毫秒
        subSaveData()
        subSetDoTypeStatus(strDoType)
        '
        subEnabledMenu(False, strDoType)
        '
        subSaveData()
        '2.停止播放，清除配置和树视图。
        Me.AWMP.Ctlcontrols.stop()
        '
        ReDim arrBackPz(0)
        ReDim arrWordPz(0)
        ReDim arrFronPz(0)
        PictureBoxBj1.Refresh()
        ' Any exception from clearing the nodes is swallowed, and the tree is refilled right
        ' after.
        Try
            TreeView1.Nodes.Clear()
        Catch ex As Exception

        End Try
        '3.重新设置树视图的照片目录。
        Dim strChalei(7) As String
        strChalei(0) = "视频，"
        strChalei(1) = "长辈，"
        strChalei(2) = "亲属，"
        strChalei(3) = "朋友，"
        strChalei(4) = "丈夫，"
        strChalei(5) = "妻子，"
        strChalei(6) = "子女，"
        strChalei(7) = "合影，"
        subShowTreeview(strChalei)
        '
        ListBoxLb.DataSource = Nothing
        ListBoxLb.Items.Clear()
        ListBoxLb.Enabled = True
        TreeView1.SelectedNode = Nothing
        '
        subShowButton(",返回,")
        提示Status.Text = "提示：请先在树视图中选择照片类别！"
        intCdlTime = 0.0#
    End Sub
    '
    Private Sub 日程表MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 日程表MenuItem.Click
        '1.更改状态条内容、禁用有关菜单
        strDoType = "工具-日程表"
        TreeView1.Enabled = False
        ListBoxLb.Enabled = False
        subSaveData()
        subSetDoTypeStatus(strDoType)
        '
        subEnabledMenu(False, strDoType)
        '
        myQcmd.DataGridView1.Columns.Clear()
        myQcmd.DataGridView1.Rows.Clear()
        '2.view define
        Dim isEditB As Boolean
        With myQcmd.DataGridView1
            .GridColor = Color.Blue
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .Font = New Font("宋体", 9, FontStyle.Regular)
            .ForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightSeaGreen
            .RowHeadersDefaultCellStyle.BackColor = Color.LightSeaGreen
            .AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            .RowHeadersWidth = 50
            .ImeMode = ImeMode.[On]
            ' The grid takes the WIDTH0 × HEIGHT0 size and sits at PictureBoxBj1's location,
            ' covering the picture area.
            .Size = New Size(WIDTH0, HEIGHT0)
            .Location = PictureBoxBj1.Location
            .Enabled = True
            .Visible = True
            .Focus()   'Mono 中表格若已是 ActiveControl（如编辑-声音之后），单击不再取回键盘焦点
        End With

        '
        Dim Column0 As ClassData.CalendarColumn = CType(createDataColumn("data", "日期"), ClassData.CalendarColumn)
        DataGridView1.Columns.Insert(0, Column0)
        DataGridView1.Columns(0).Width = 150
        DataGridView1.Columns.Add("thing", "事项")
        DataGridView1.Columns(1).Width = 255
        '
        Dim strData, strThing As String
        Dim i, lePo As Integer
        strThing = Nothing
        ' subReadDataTable is handed isEditB, still False, and an empty strThing to fill.
        subReadDataTable(isEditB, strThing)
        ' Exactly eight rows are built whatever strThing holds; the loop never reads entries
        ' beyond the eighth.
        For i = 0 To 7
            DataGridView1.Rows.Add()
            DataGridView1.Rows(i).HeaderCell.Value = i.ToString
            DataGridView1.Rows(i).Height = 50
            DataGridView1.Rows(i).Cells(1).Style.WrapMode = DataGridViewTriState.True
            DataGridView1.Rows(i).Cells(1).Style.Alignment = DataGridViewContentAlignment.TopLeft
            DataGridView1.Rows(i).Cells(1).Style.BackColor = Color.FromArgb(255, 42, 43, 63)
            '
            strData = funGetString(strThing, "#", i + 1)
            If strData <> Nothing Then
                ' Text before the full-width colon goes to the date cell, and the item starts two
                ' characters after it. Example: colon at 11 gives date characters 1–10 and item
                ' text from 13. With no colon, lePo is 0, and Mid then gets length -1 and raises
                ' an exception.
                lePo = InStr(strData, "：")
                DataGridView1.Rows(i).Cells(0).Value = Mid(strData, 1, lePo - 1)
                DataGridView1.Rows(i).Cells(1).Value = Mid(strData, lePo + 2)
            End If
        Next i
        '
        DataGridView1.CurrentCell = Nothing
        '7.显示按钮，提示信息，初始时间。
        subShowButton(",保存,返回,取消,")
        提示Status.Text = "提示：请选择日期和输入事项！"
        intCdlTime = 0.0#
    End Sub
#End Region

End Class
