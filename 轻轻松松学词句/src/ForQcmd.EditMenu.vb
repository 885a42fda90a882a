' Each menu handler here switches the form into one editing mode and rebuilds DataGridView1 from
' shared configuration arrays: arrSoundPz for sounds and for lyric line and word timing,
' arrBackPz(0) for the background, and arrFronPz for foregrounds. Every handler copies the old
' strDoType into Label1, sets the new mode, stops playback and calls subEnabledMenu(False, ...).
' It then builds the grid columns and fills rows from the array. It finishes with subShowButton, a
' status prompt and intCdlTime = 0. The media handlers also fill the category tree through
' subShowTreeview, and the background and foreground handlers show ForPic beside the form.
Imports System.IO
Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sound editing lists each arrSoundPz entry as a row: a file name, a start time and a play
    ''' count, the last two chosen from drop-down columns.
    ''' </summary>
    Private Sub 声音Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 声音Menu.Click

        ' With no image on 汉语词句Menu, the sound item is disabled and the handler stops here, so the
        ' mode and the grid stay as they were.
        If 汉语词句Menu.Image Is Nothing Then
            声音Menu.Enabled = False
            Exit Sub
        End If
        ' Label1 receives the previous mode before strDoType is overwritten; the other handlers
        ' keep the same order.
        Label1.Text = strDoType
        strDoType = "编辑-声音"
        myQcmd.AWMP.Ctlcontrols.stop()
        ' Of these handlers, only this one calls subSaveData, after playback stops and before the
        ' grid is rebuilt.
        subSaveData()
        subSetDoTypeStatus(strDoType)
        subEnabledMenu(False, strDoType)
        ' Each string is one category group for subShowTreeview, with items separated by
        ' full-width commas and a trailing comma.
        Dim strChalei(0 To 5) As String
        strChalei(0) = "歌曲，颂歌，军旅，情歌，悲伤，励志，生活，"
        strChalei(1) = "伴奏，颂歌，军旅，情歌，悲伤，励志，生活，"
        strChalei(2) = "器乐，颂歌，军旅，情歌，励志，悲伤，喜庆，节奏，生活，"
        strChalei(3) = "声效，人物，动物，自然，"
        strChalei(4) = "本机歌曲，"
        strChalei(5) = "无声音，"
        subShowTreeview(strChalei)
        Dim i As Integer, st As String, timeStart As Integer, numberPlay As Integer
        subGridInitialization(60)
        Dim c0 As New DataGridViewComboBoxColumn
        Dim c1 As New DataGridViewComboBoxColumn
        ' Option lists are comma-delimited with a leading and a trailing comma. The lookups below
        ' take index k to mean "k 秒后", so the order of the entries must match the stored numbers.
        st = ",0 秒后,1 秒后,2 秒后,3 秒后,4 秒后,5 秒后,6 秒后,7 秒后,8 秒后,9 秒后,"
        c0 = CreateComboBoxColumn("timeStart", "声音播放时刻", st)
        st = ",1 次,2 次,3 次,4 次,5 次,100 次,"
        c1 = CreateComboBoxColumn("playNum", "声音播放次数", st)
        DataGridView1.Columns.Add("soundName", "声音文件名")
        DataGridView1.Columns(0).Width = 320
        DataGridView1.Columns.Insert(1, c0)
        DataGridView1.Columns(1).Width = 100
        DataGridView1.Columns.Insert(2, c1)
        DataGridView1.Columns(2).Width = 100
        For i = 0 To UBound(arrSoundPz)
            DataGridView1.Rows.Add()
            DataGridView1.RowHeadersWidth = 90
            DataGridView1.Rows(i).HeaderCell.Value = "声音 " & i.ToString
            DataGridView1.Rows(i).Height = 18
            DataGridView1.Rows(i).Cells("soundName").Value = arrSoundPz(i).name
            DataGridView1.Rows(i).Cells("soundName").Style.BackColor = colorReadCan
            ' startTime is used directly as the item index, so 3 picks the entry at index 3; a
            ' negative time leaves the cell empty.
            timeStart = CInt(arrSoundPz(i).startTime)
            If timeStart >= 0 Then
                DataGridView1.Rows(i).Cells("timeStart").Value = c0.Items(timeStart)
            End If
            DataGridView1.Rows(i).Cells("timeStart").Style.BackColor = colorReadCan
            numberPlay = CInt(arrSoundPz(i).number)
            ' A count of 1 to 5 maps to index count − 1. A stored 100 is first turned into 6, so
            ' it picks index 5, the sixth listed entry "100 次".
            If numberPlay = 100 Then numberPlay = 6
            DataGridView1.Rows(i).Cells("playNum").Value = c1.Items(numberPlay - 1)
            DataGridView1.Rows(i).Cells("playNum").Style.BackColor = colorReadCan
        Next
        DataGridView1.CurrentCell = Nothing
        subShowButton(",保存,返回,")
        提示Status.Text = "单击单元格后即可进行选择！"
        intCdlTime = 0
    End Sub

    ''' <summary>
    ''' Background editing uses a single grid row for arrBackPz(0): five editable columns followed
    ''' by four read-only ones.
    ''' </summary>
    Private Sub 背景MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 背景Menu.Click
        Dim strChalei() As String
        Dim cWaytm As DataGridViewComboBoxColumn, cEffect As DataGridViewComboBoxColumn
        Dim cSpeedjb As DataGridViewComboBoxColumn, cSpeedcg As DataGridViewComboBoxColumn
        Dim cTcWay As DataGridViewComboBoxColumn, cJbWay As DataGridViewComboBoxColumn
        Dim posNumber As Byte
        Label1.Text = strDoType
        strDoType = "编辑-背景"
        intBjLayer = 0
        myQcmd.AWMP.Ctlcontrols.stop()
        subSetDoTypeStatus(strDoType)
        subEnabledMenu(False, strDoType)
        Dim intCol As Byte, intNum As Integer, st As String
        Dim columnImage As DataGridViewImageColumn
        ReDim strChalei(0 To 2)
        strChalei(0) = "场景，山地，湖海，原野，建筑，太空，纹理，"
        strChalei(1) = "用户图片，"
        strChalei(2) = "背景颜色，"
        subShowTreeview(strChalei)
        strChalei = Nothing
        subGridInitialization(20)
        columnImage = New DataGridViewImageColumn
        columnImage = createImageColumn("image", "背景图")
        cWaytm = New DataGridViewComboBoxColumn
        cEffect = New DataGridViewComboBoxColumn
        cSpeedcg = New DataGridViewComboBoxColumn
        cSpeedjb = New DataGridViewComboBoxColumn
        cJbWay = New DataGridViewComboBoxColumn
        cTcWay = New DataGridViewComboBoxColumn
        st = ",瞬间进出,平面扫描,由近到远,由远到近,中心扩展,图片淡入,图片渐隐,水帘洞开,孔雀开屏,"
        cWaytm = CreateComboBoxColumn("inWay", "进出方式", st)
        st = ",正常显示,左进循环,右进循环,上进循环,下进循环,倾盆大雨,漫天飞雪,气球飘泊,落英缤纷,火树银花,"
        cEffect = CreateComboBoxColumn("effect", "场景效果", st)
        st = ",左右对半,左少右多,上下对半,上少下多,左上到右下,右上到左下,"
        cJbWay = CreateComboBoxColumn("jbfs", "渐变方式", st)
        st = ",均匀平铺,斜角平铺,棱形平铺,随机平铺,规则粒子,随机粒子,"
        cTcWay = CreateComboBoxColumn("wlfs", "平铺方式", st)
        ' One speed list feeds both the entry-speed column and the scene-speed column.
        st = ",特快,快速,中速,慢速,特慢,"
        cSpeedjb = CreateComboBoxColumn("speedIn", "进出速度", st)
        cSpeedcg = CreateComboBoxColumn("speedEff", "场景速度", st)
        DataGridView1.Columns.Insert(0, columnImage)
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns.Insert(1, cWaytm)
        DataGridView1.Columns(1).Width = 75
        DataGridView1.Columns.Insert(2, cSpeedjb)
        DataGridView1.Columns(2).Width = 60
        DataGridView1.Columns.Insert(3, cEffect)
        DataGridView1.Columns(3).Width = 75
        DataGridView1.Columns.Insert(4, cSpeedcg)
        DataGridView1.Columns(4).Width = 60
        DataGridView1.Columns.Add("colorBack", "颜色1")
        DataGridView1.Columns(5).Width = 60
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns.Add("colorFron", "颜色2")
        DataGridView1.Columns(6).Width = 60
        DataGridView1.Columns(6).ReadOnly = True
        DataGridView1.Columns.Insert(7, cJbWay)
        DataGridView1.Columns(7).Width = 75
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns.Insert(8, cTcWay)
        DataGridView1.Columns(8).Width = 75
        DataGridView1.Columns(8).ReadOnly = True
        DataGridView1.Rows.Add()
        DataGridView1.Rows(0).Height = 20
        ' The first five cells get colorReadCan and the last four get colorReadOnly, matching the
        ' ReadOnly flags set on columns 5 to 8.
        For intCol = 0 To 4
            DataGridView1.Rows(0).Cells(intCol).Style.BackColor = colorReadCan
        Next
        For intCol = 5 To 8
            DataGridView1.Rows(0).Cells(intCol).Style.BackColor = colorReadOnly
        Next
        ' The cell is touched only when funRat returns 0 and the name is exactly "color". In that
        ' case subGridColumnEditOk is called for row 0 with the jbfs column; any other name
        ' changes nothing here.
        posNumber = funRat(arrBackPz(0).name, "\")
        If posNumber = 0 Then
            If arrBackPz(0).name = "color" Then
                subGridColumnEditOk(0, ",jbfs,")
            End If
        Else
        End If
        DataGridView1.Rows(0).Cells("image").Value = arrBackPz(0).image
        ' inWay packs two values. Characters 1–4 give the way, character 5 is skipped, and
        ' characters 6–7 give the speed, so a value starting with 平面扫描 and holding 中速 at positions
        ' 6–7 fills both cells. IndexOf returns −1 for text not in a list, which leaves the cell
        ' blank. Effect is split the same way below.
        intNum = cWaytm.Items.IndexOf(Mid(arrBackPz(0).inWay, 1, 4))
        If intNum >= 0 Then DataGridView1.Rows(0).Cells("inWay").Value = cWaytm.Items(intNum)
        intNum = cSpeedjb.Items.IndexOf(Mid(arrBackPz(0).inWay, 6, 2))
        If intNum >= 0 Then DataGridView1.Rows(0).Cells("speedIn").Value = cSpeedjb.Items(intNum)
        intNum = cEffect.Items.IndexOf(Mid(arrBackPz(0).Effect, 1, 4))
        If intNum >= 0 Then DataGridView1.Rows(0).Cells("effect").Value = cEffect.Items(intNum)
        intNum = cSpeedcg.Items.IndexOf(Mid(arrBackPz(0).Effect, 6, 2))
        If intNum >= 0 Then DataGridView1.Rows(0).Cells("speedEff").Value = cSpeedcg.Items(intNum)
        ' The two colours appear only as cell background colours; these cells hold no value.
        DataGridView1.Rows(0).Cells("colorBack").Style.BackColor = arrBackPz(0).color1
        DataGridView1.Rows(0).Cells("colorFron").Style.BackColor = arrBackPz(0).color2
        intNum = cJbWay.Items.IndexOf(arrBackPz(0).jbWay)
        If intNum >= 0 Then DataGridView1.Rows(0).Cells("jbfs").Value = cJbWay.Items(intNum)
        intNum = cTcWay.Items.IndexOf(arrBackPz(0).tcWay)
        If intNum >= 0 Then DataGridView1.Rows(0).Cells("wlfs").Value = cTcWay.Items(intNum)
        DataGridView1.CurrentCell = Nothing
        myQcmd.ToolStripProgressBar1.Value = 80
        ForPic.Itself.Show()
        ' ForPic is placed flush against this form's right edge, with its top aligned to this
        ' form's top.
        ForPic.Itself.Location = New Point(Me.Left + Me.Width, Me.Top)
        subShowButton(",保存,返回,")
        提示Status.Text = "需要单击文件名后才能选择图片类型"
        intCdlTime = 0
    End Sub

    ''' <summary>
    ''' Foreground editing gives one row per arrFronPz entry across nine columns, and the tree
    ''' categories are read from qjtpfl.txt.
    ''' </summary>
    Private Sub 前景MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 前景Menu.Click
        Dim PathFlqj As String, KcwjFlqj As String
        Dim st As String, px As Integer, i As Short, intNum As Short
        Dim c0 As DataGridViewComboBoxColumn, c1 As DataGridViewComboBoxColumn
        Dim c2 As DataGridViewComboBoxColumn, c3 As DataGridViewComboBoxColumn
        Dim c4 As DataGridViewComboBoxColumn
        Dim columnImage As DataGridViewImageColumn
        Dim strChalei As String()
        Label1.Text = strDoType
        strDoType = "编辑-前景"
        myQcmd.AWMP.Ctlcontrols.stop()
        subSetDoTypeStatus(strDoType)
        subEnabledMenu(False, strDoType)
        PictureBoxBj1.BackgroundImage = arrBackPz(0).image
        ' The category file is looked for in the temp data folder first. It is downloaded from
        ' strDicWeb only when bolNet is set; offline with no local copy, error 021 is shown and
        ' the handler stops.
        PathFlqj = strDicTemp & "\data\qjtpfl.txt"
        If Not IO.File.Exists(PathFlqj) Then
            KcwjFlqj = strDicWeb & "\data\qjtpfl.txt"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                subDownFile(KcwjFlqj, PathFlqj)
            Else
                LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误021，网络故障!"
                intCdlTime = 0
                Exit Sub
            End If
        End If
        ' This second check catches a download that left no file behind, which is reported as
        ' error 022.
        If Not IO.File.Exists(PathFlqj) Then
            LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
            subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误022，文件不存在!"
            intCdlTime = 0
            Exit Sub
        End If
        strChalei = Nothing
        ' strChalei is cleared, passed in, and replaced by the returned array.
        strChalei = funReadFileToArray(PathFlqj, strChalei)
        subShowTreeview(strChalei)
        strChalei = Nothing
        subGridInitialization(75)
        columnImage = New DataGridViewImageColumn
        columnImage = createImageColumn("image", "前景图")
        c0 = New DataGridViewComboBoxColumn
        c1 = New DataGridViewComboBoxColumn
        c2 = New DataGridViewComboBoxColumn
        c3 = New DataGridViewComboBoxColumn
        c4 = New DataGridViewComboBoxColumn
        st = ",0 秒后,1 秒后,2 秒后,3 秒后,4 秒后,5 秒后,6 秒后,7 秒后,8 秒后,9 秒后,10 秒后,"
        c0 = CreateComboBoxColumn("inTime", "进出时刻", st)
        st = ",瞬间进出,自左飞入,自右飞入,自顶飞入,自底飞入,由小放大,渐大飞入,图片淡入,左进循环,右进循环,顶进循环,底进循环,"
        c1 = CreateComboBoxColumn("inWay", "进出方式", st)
        ' The angle list mixes named entries with plain degree numbers; the cell is set only when
        ' rotAngle equals one entry's text.
        st = ",没有旋转,左右翻转,右倾45度,右倾45度,30,45,60,90,120,135,150,180,210,225,240,270,300,315,330,"
        c2 = CreateComboBoxColumn("angle", "旋转", st)
        st = ",不透明,30%透明,50%透明,70%透明,80%透明,"
        c4 = CreateComboBoxColumn("transparency", "透明度", st)
        st = ",特快,快速,中速,慢速,特慢,"
        c3 = CreateComboBoxColumn("speedIn", "进出速度", st)
        DataGridView1.Columns.Insert(0, columnImage)
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns.Insert(1, c0)
        DataGridView1.Columns(1).Width = 60
        DataGridView1.Columns.Insert(2, c1)
        DataGridView1.Columns(2).Width = 70
        DataGridView1.Columns.Insert(3, c3)
        DataGridView1.Columns(3).Width = 50
        DataGridView1.Columns.Add("location", "位置")
        DataGridView1.Columns(4).Width = 50
        DataGridView1.Columns.Add("souArea", "裁剪范围")
        DataGridView1.Columns(5).Width = 90
        DataGridView1.Columns.Add("size", "大小")
        DataGridView1.Columns(6).Width = 50
        DataGridView1.Columns.Insert(7, c2)
        DataGridView1.Columns(7).Width = 70
        DataGridView1.Columns.Insert(8, c4)
        DataGridView1.Columns(8).Width = 70
        For i = 0 To UBound(arrFronPz)
            ' Each row is wrapped on its own, so a failing entry shows its message and the loop
            ' moves on to the next entry. A row that was already added stays, with whatever cells
            ' had been filled.
            Try
                DataGridView1.Rows.Add()
                DataGridView1.Rows(i).HeaderCell.Value = "前景 " & i.ToString
                DataGridView1.Rows(i).Cells("image").Value = arrFronPz(i).image
                ' An inTime of 3 becomes "3 秒后" to match the list; a time above 10 leaves the cell
                ' empty.
                intNum = c0.Items.IndexOf(arrFronPz(i).inTime.ToString & " 秒后")
                If intNum >= 0 Then
                    DataGridView1.Rows(i).Cells("inTime").Value = c0.Items(intNum)
                End If
                intNum = c1.Items.IndexOf(Mid(arrFronPz(i).inWay, 1, 4))
                If intNum >= 0 Then
                    DataGridView1.Rows(i).Cells("inWay").Value = c1.Items(intNum)
                End If
                intNum = c3.Items.IndexOf(Mid(arrFronPz(i).inWay, 6, 2))
                If intNum >= 0 Then
                    DataGridView1.Rows(i).Cells("speedIn").Value = c3.Items(intNum)
                End If
                ' The location is shown as "X,Y" and the size below as "Width,Height", for example
                ' "120,45".
                st = arrFronPz(i).location.X.ToString & "," & arrFronPz(i).location.Y.ToString
                DataGridView1.Rows(i).Cells("location").Value = st
                ' The crop cell reads as "Left,Top,Width,Height", for example "10,20,100,80".
                st = (arrFronPz(i).souRect.Left.ToString & "," & arrFronPz(i).souRect.Top.ToString & "," & arrFronPz(i).souRect.Width.ToString & "," & arrFronPz(i).souRect.Height.ToString)
                DataGridView1.Rows(i).Cells("souArea").Value = st
                st = arrFronPz(i).size.Width.ToString & "," & arrFronPz(i).size.Height.ToString
                DataGridView1.Rows(i).Cells("size").Value = st
                intNum = c2.Items.IndexOf(arrFronPz(i).rotAngle)
                If intNum >= 0 Then
                    DataGridView1.Rows(i).Cells("angle").Value = c2.Items(intNum)
                End If
                intNum = c4.Items.IndexOf(arrFronPz(i).transparency)
                If intNum >= 0 Then
                    DataGridView1.Rows(i).Cells("transparency").Value = c4.Items(intNum)
                End If
                ' px 0 to 8 covers all nine columns built above.
                For px = 0 To 8
                    DataGridView1.Rows(i).Cells(px).Style.BackColor = colorReadCan
                Next
            Catch Ex As Exception
                MessageBox.Show(Ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        Next
        DataGridView1.CurrentCell = Nothing
        ForPic.Itself.Show()
        ForPic.Itself.Location = New Point(Me.Left + Me.Width, Me.Top)
        subShowButton(",保存,返回,添加,删除,")
        提示Status.Text = "您要先从表格中选择要修改的单元格！"
        intCdlTime = 0
    End Sub

    ''' <summary>
    ''' Line-order editing shows each arrSoundPz start time, indented three spaces, in an editable
    ''' column, with the lyric text from name in a read-only column.
    ''' </summary>
    Private Sub 行序MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 行序Menu.Click
        Dim nMax As Integer
        Label1.Text = strDoType
        strDoType = "编辑-歌词-行序"
        ' Playback is halted through labelStop_Click after the picture stop flag is set and the
        ' status timer is disabled.
        bolShowPictureStop = True
        subSetCxfsStatus("行序")
        subEnabledMenu(False, strDoType)
        subGridInitialization(65)
        Timer状态栏.Enabled = False
        labelStop_Click(sender, e)
        DataGridView1.Columns.Add("lineTime", "行序")
        DataGridView1.Columns(0).Width = 130
        DataGridView1.Columns.Add("text", "歌词")
        DataGridView1.Columns(1).Width = 400
        DataGridView1.Columns(1).ReadOnly = True
        ' If arrSoundPz holds no array, UBound throws and nMax is set to -1: no rows.
        Try
            nMax = UBound(arrSoundPz)
        Catch ex As Exception
            nMax = -1
        End Try
        For i As Integer = 0 To nMax
            DataGridView1.Rows.Add()
            DataGridView1.Rows(i).Height = 18
            DataGridView1.Rows(i).HeaderCell.Value = i.ToString
            DataGridView1.Rows(i).Cells(0).Value = Space(3) & arrSoundPz(i).startTime
            DataGridView1.Rows(i).Cells(0).Style.BackColor = colorReadCan
            DataGridView1.Rows(i).Cells(1).Value = arrSoundPz(i).name
        Next
        If DataGridView1.RowCount > 0 Then DataGridView1.CurrentCell = DataGridView1.Item(0, 0)
        DataGridView1.CurrentCell = Nothing
        subShowButton(",保存,返回,")
        提示Status.Text = "当听到某句歌词开唱时就单击左方的行序单元格！"
        intCdlTime = 0
    End Sub

    ''' <summary>
    ''' Word-order editing lays out each lyric line as item cells, each followed by a cell for a
    ''' one-digit length.
    ''' </summary>
    Private Sub 字序MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 字序Menu.Click
        Dim nMax As Integer, intCount As Integer, word As String, number As String
        Dim fullLenth As Boolean, justWord As Integer, j As Integer
        Label1.Text = strDoType
        strDoType = "编辑-歌词-字序"
        文件Status.Text = strDoType
        bolShowPictureStop = True
        Timer状态栏.Enabled = False
        labelStop_Click(sender, e)
        subSetCxfsStatus("字序")
        subEnabledMenu(False, strDoType)
        subGridInitialization(40)
        DataGridView1.Columns.Add("layerTime", "行序")
        DataGridView1.Columns(0).Width = 80
        DataGridView1.Columns(0).ReadOnly = True
        ' After column 0, the columns alternate. Each odd column (read-only, 18 wide) holds one
        ' item, and the even column to its right (13 wide, editable) holds that item's digit, so
        ' 40 columns give 20 pairs.
        For intCol As Integer = 1 To 40
            If intCol Mod 2 = 1 Then
                DataGridView1.Columns.Add("text", "")
                DataGridView1.Columns(intCol).Width = 18
                DataGridView1.Columns(intCol).ReadOnly = True
            Else
                DataGridView1.Columns.Add("num", "")
                DataGridView1.Columns(intCol).Width = 13
            End If
        Next
        ' nMax is set to -1, no rows, when UBound throws on a missing arrSoundPz.
        Try
            nMax = UBound(arrSoundPz)
        Catch ex As Exception
            nMax = -1
        End Try
        For i As Integer = 0 To nMax
            DataGridView1.Rows.Add()
            DataGridView1.Rows(i).Height = 18
            DataGridView1.Rows(i).HeaderCell.Value = i.ToString
            DataGridView1.Rows(i).Cells(0).Value = Space(1) & arrSoundPz(i).startTime
            DataGridView1.Rows(i).Cells(0).Style.BackColor = colorReadCan
            word = arrSoundPz(i).name
            ' A line containing a space is split into words, with intCount one more than what
            ' funCountString returns. Otherwise each character is an item, so "你好吗" gives 3.
            If InStr(word, " ") > 0 Then
                intCount = funCountString(word, " ") + 1
                fullLenth = True
            Else
                intCount = Len(word)
                fullLenth = False
            End If
            For justWord = 1 To intCount
                ' A line of more than 20 items (40 columns) stops the whole load with a message
                ' asking for it to be split into two lines.
                If justWord > 20 Then
                    MsgBox("一句太长，请缩成二句", MsgBoxStyle.OkOnly, "友情提示")
                    Exit Sub
                End If
                If fullLenth Then
                    ' Wrapping the line in spaces gives the first and last words a separator on
                    ' both sides, like the inner words.
                    DataGridView1.Rows(i).Cells((justWord - 1) * 2 + 1).Value = funGetString(" " & word & " ", " ", justWord)
                Else
                    DataGridView1.Rows(i).Cells((justWord - 1) * 2 + 1).Value = Mid(word, justWord, 1)
                End If
                ' Item k goes in column 2k − 1 and its digit in column 2k, so the third item uses
                ' columns 5 and 6.
                DataGridView1.Rows(i).Cells((justWord - 1) * 2 + 1).Style.BackColor = colorReadCan
                DataGridView1.Rows(i).Cells((justWord - 1) * 2 + 2).Style.ForeColor = Color.Aqua
            Next justWord
            ' WordTime keeps one digit per item before its first comma, so "3214,…" puts 3, 2, 1
            ' and 4 into columns 2, 4, 6 and 8. Comparing a String to Nothing is also True for "",
            ' so an empty WordTime is skipped. Items beyond the last digit get "" from Mid and
            ' stay empty.
            number = arrSoundPz(i).WordTime
            If Not number = Nothing Then
                number = Mid(number, 1, InStr(number, ",") - 1)
                For j = 1 To intCount
                    DataGridView1.Rows(i).Cells(j * 2).Value = Mid(number, j, 1)
                Next
            End If
        Next
        If DataGridView1.RowCount > 0 Then DataGridView1.CurrentCell = DataGridView1.Item(0, 0)
        DataGridView1.CurrentCell = Nothing
        subShowButton(",保存,返回,")
        提示Status.Text = "在每个字后的空格中输入0－9之间表示发音长短的数字"
        intCdlTime = 0
    End Sub
End Class
