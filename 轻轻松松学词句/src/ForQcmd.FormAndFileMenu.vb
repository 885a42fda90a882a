' Handles the main window's life cycle and its File menu. Load reads the first four lines of
' data\config.ini into the title and the menu checks. Closing stops the picture loop and renews
' the wallpaper once a day. The Chinese and English menu items make sure their dictionary files
' exist in the temp folder, downloading any that are missing, and then switch the menus to that
' language. The two language handlers share strDoType, strDictBook, bolShowPictureStop and the
' word collections with the rest of the class.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form
    Private Sub ForQcmd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Arrow keys nudge picCtrl by one pixel, but only while the foreground-edit mode is active
        ' and the control is shown. Load sets KeyPreview to False, so this fires only when no
        ' child control takes the key first.
        If strDoType = "编辑-前景" Then
            If picCtrl.Visible = True Then
                Select Case e.KeyCode

                    Case Keys.Down
                        picCtrl.Top = picCtrl.Top + 1
                    Case Keys.Up
                        picCtrl.Top = picCtrl.Top - 1
                    Case Keys.Left
                        picCtrl.Left = picCtrl.Left - 1
                    Case Keys.Right
                        picCtrl.Left = picCtrl.Left + 1

                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the config file line by line in a fixed order, so the file's line layout must match
    ''' the reads below.
    ''' </summary>
    Private Sub ForQcmd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = False
        Me.Size = New System.Drawing.Size(600, 450)
        Me.FormBorderStyle = FormBorderStyle.Fixed3D
        ' Reparenting puts picCtrl and TextBox1 inside the background picture box, so their
        ' positions are measured from that box and they draw over it.
        picCtrl.Parent = PictureBoxBj1
        TextBox1.Parent = PictureBoxBj1
        ' When funImageRegRead returns False, a registration check is tried. Any exception it
        ' throws is swallowed so that loading still finishes.
        booReg = funImageRegRead()
        If booReg = False Then
            Try
                threCheckReg()
            Catch ex As Exception

            End Try
        End If
        ' The off-screen bitmap is sized WIDTH0 by HEIGHT0, and its Graphics is created from it,
        ' so the drawing code draws into this bitmap.
        drawBack.myBitmap = New Bitmap(WIDTH0, HEIGHT0)
        drawBack.bitmapGraphics = Graphics.FromImage(drawBack.myBitmap)

        ' The background list starts with a single entry, the cover image, with its display and
        ' entry effects.
        ReDim arrBackPz(0)
        arrBackPz(0).name = "XD学习封面.gif"
        arrBackPz(0).image = New Bitmap(strDicAppl & "/image/Icon/常用图片/" + arrBackPz(0).name)
        arrBackPz(0).Effect = "正常显示-中速"
        arrBackPz(0).inWay = "瞬间进出-中速"


        '读取配置文件
        Dim reader1 As StreamReader = New StreamReader(strDicAppl & "\data\config.ini")
        Dim s1, s2, s3, s4, s5, s6 As String
        Dim I As Int16
        Dim J As Int16
        s1 = reader1.ReadLine
        Me.Text = "轻轻松松学词句" & s1 & "(未注册)"
        s1 = reader1.ReadLine
        I = InStr(s1, "-")
        s2 = Mid(s1, I + 1)
        音效效果Menu.Checked = s2

        s1 = reader1.ReadLine
        If s1 = "multimedia-True" Then
            显示方式Menu.Checked = True
            文字Menu.Enabled = True
            声音Menu.Enabled = True
            背景Menu.Enabled = True
            前景Menu.Enabled = True
        Else
            显示方式Menu.Checked = False
            文字Menu.Enabled = False
            声音Menu.Enabled = False
            背景Menu.Enabled = False
            前景Menu.Enabled = False
        End If
        s1 = reader1.ReadLine
        I = funIndexString(s1, "-", 1)
        J = funIndexString(s1, ",", 1)
        s2 = Mid(s1, I + 1, J - I - 1)

        I = funIndexString(s1, "-", 2)
        J = funIndexString(s1, ",", 2)
        s3 = Mid(s1, I + 1, J - I - 1)

        I = funIndexString(s1, "-", 3)
        J = funIndexString(s1, ",", 3)
        s5 = Mid(s1, I + 1, J - I - 1)

        ' Field 3 goes to the timetable check, field 4 to the schedule and field 5 to the word
        ' list. The order of s5, s6 and s4 follows the fields, not the variable names.
        I = funIndexString(s1, "-", 4)
        J = funIndexString(s1, ",", 4)
        s6 = Mid(s1, I + 1, J - I - 1)

        I = funIndexString(s1, "-", 5)
        J = funIndexString(s1, ",", 5)
        s4 = Mid(s1, I + 1, J - I - 1)
        ' The four display checks are set only when the wallpaper feature is on. When it is off,
        ' they keep their designer values.
        If s2 = "True" Then
            壁纸识记Menu.Visible = True
            使用壁纸识记Menu.Checked = True
            显示成语树Menu.Checked = s3
            显示课程表Menu.Checked = s5
            显示日程表Menu.Checked = s6
            显示单词表Menu.Checked = s4
        Else
            壁纸识记Menu.Visible = False
            使用壁纸识记Menu.Checked = False
        End If
        reader1.Close()
        reader1 = Nothing
        文件Menu.Select()
    End Sub

    ''' <summary>
    ''' Runs in two passes. The first pass only stops the picture loop, and the real shutdown work
    ''' happens when the close comes back with bolShowPictureStop already True.
    ''' </summary>
    Private Sub ForQcmd_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Under Mono a close that comes inside the picture loop's DoEvents loses the message that
        ' ends Application.Run to the DoEvents loops still running. The loop is stopped first, and
        ' the window is closed again from the message loop once the program is idle.
        If Not bolShowPictureStop Then
            bolShowPictureStop = True
            ' Cancelling here and hooking Application.Idle brings Closing back in through
            ' subCloseWhenIdle. The flag set on the line above lets that second pass through.
            e.Cancel = True
            AddHandler Application.Idle, AddressOf subCloseWhenIdle
            Exit Sub
        End If
        ' The media player is released and the status timer stopped before any wallpaper work, so
        ' neither keeps running during shutdown.
        AWMP.Dispose()
        Timer状态栏.Enabled = False
        bolShowPictureStop = True

        Call subThreCancel()
        Dim vbDayDate As DateTime
        vbDayDate = DateTime.Now
        Dim str1 As String
        Dim r1 As System.IO.StreamReader
        Dim I, intLine As Int32
        Dim arrString() As String
        If 使用壁纸识记Menu.Checked Then
            提示Status.Text = "正在生成新的壁纸效果……"

            r1 = New StreamReader(strDicAppl & "\data\config.ini")
            ' The config file must have at least seven lines, because the seventh line, at index
            ' 6, holds the date of the last wallpaper change.
            intLine = 7
            ReDim arrString(intLine - 1)
            For I = 0 To intLine - 1
                arrString(I) = r1.ReadLine
            Next I
            r1.Close()
            r1 = Nothing

            str1 = arrString(6)
            ' The stored seventh line is read back as a date, so that the days compare in order;
            ' a line that is no date counts as earlier.
            If Not IsDate(str1) OrElse vbDayDate.Date > CDate(str1) Then
                '更换壁纸
                壁纸识记预览Menu_Click(sender, e)
            End If
        End If
        ' On days 5, 10, 15, 20, 25 and 30 of the month the temp folder is cleared. Any failure is
        ' ignored so that closing goes on.
        If vbDayDate.Day Mod 5 = 0 Then
            Try
                Call funDeleteFile(strDicTemp)
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' The handler removes itself first so that it runs once only. It then defers Close to a 1 ms
    ''' timer tick, so that the close starts from a timer message, not from inside the Idle event.
    ''' </summary>
    Private Sub subCloseWhenIdle(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler Application.Idle, AddressOf subCloseWhenIdle
        Dim tmrClose As New Timer With {.Interval = 1, .Enabled = True}
        AddHandler tmrClose.Tick, Sub()
                                      ' The timer is stopped before Close so that a second tick
                                      ' cannot close the window again.
                                      tmrClose.Enabled = False
                                      Close()
                                  End Sub
    End Sub

    Private Sub 汉语词句MenuItem_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles 汉语词句Menu.Click
        ' The picture worker is started only when it is stopped. The flag is cleared before
        ' RunWorkerAsync, so a repeated click does not start the worker a second time.
        If bolShowPictureStop Then
            bolShowPictureStop = False
            myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        End If

        If bolNet = False Then subLink() '检查是否上网
        ' Label1 receives the previous strDoType before it is overwritten, and subSetCxfsStatus
        ' then reads that label.
        Me.Label1.Text = strDoType
        strDoType = "文件-汉语词句"
        Call subSetBookMark(myQcmd.汉语词句Menu)
        Call subSetCxfsStatus(myQcmd.Label1)
        查询方式Menu.Enabled = True
        查询方式Menu.Select()
        学习Menu.Enabled = True
        词语接龙Menu.Enabled = True
        壁纸识记Menu.Enabled = True
        单词配对Menu.Enabled = False
        工具Menu.Enabled = True
        myQcmd.文字Menu.Enabled = True
        myQcmd.声音Menu.Enabled = True
        叠字Menu.Enabled = True
        近义Menu.Text = "近义"
        近义Menu.Enabled = False
        反义Menu.Enabled = False
        前缀Menu.Visible = False
        后缀Menu.Visible = False
        词根Menu.Visible = False


        Dim str1, str2 As String
        Try
            TreeView1.Nodes.Clear()
        Catch ex As Exception

        End Try
        ' DataSource is cleared before Items.Clear, because a bound ListBox does not allow its
        ' items to be cleared directly.
        ListBoxLb.DataSource = Nothing
        ListBoxLb.Items.Clear()
        TreeView1.SelectedNode = Nothing
        ' The first database is required. If it is missing and there is no network, the handler
        ' exits with error 001 and the menus stay as already set above.
        str1 = strDicTemp & "\data\hyck0.mdb"
        If File.Exists(str1) = False Then '检查本地文件是否存在
' The label is the retry target. A file under 10 bytes is treated as a failed earlier download and
' fetched again once.
checkCopySer1:
            str2 = strDicWeb & "/data/hyck0.mdb"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                Call subDownFile(str2, str1)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误001，网络未通，请检查后重新启动！"
                intCdlTime = 0
                Exit Sub
            End If
        Else
            Dim fileInfo0 As FileInfo

            fileInfo0 = New FileInfo(str1)

            ' For example, a 0-byte hyck0.mdb left by an interrupted start jumps back to
            ' checkCopySer1 and is downloaded again.
            If fileInfo0.Length < 10 Then '文件已经存在。但大小过小，说明存储失败
                GoTo checkCopySer1  '再重试一次（中途重启者）
            End If
        End If

        ' Checked again after the download. If subDownFile did not produce the file, the handler
        ' stops here.
        If File.Exists(str1) = False Then
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            Call subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误002，本次下载故障，请排除故障后再重新启动！"
            intCdlTime = 0
            Exit Sub
        End If

        ' The pinyin database is optional. When it cannot be fetched, only a warning is shown and
        ' the handler continues.
        str1 = strDicTemp & "\data\hypyb.mdb"
        If File.Exists(str1) = False Then '检查本地文件是否存在
checkCopySer2:
            str2 = strDicWeb + "/data/hypyb.mdb"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                Call subDownFile(str2, str1)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误003，拼音数据不能下载，将不能提供拼音！"
                intCdlTime = 0
            End If
        Else
            Dim fileInfo1 As FileInfo

            fileInfo1 = New FileInfo(str1)

            If fileInfo1.Length < 10 Then '文件已经存在。但大小过小，说明存储失败
                GoTo checkCopySer2  '再重试一次（中途重启者）
            End If
        End If

        If File.Exists(str1) = False Then
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            Call subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误004，拼音数据不能下载，将不能提供拼音！"
            intCdlTime = 0
        End If

        ' The media configuration database follows the same optional pattern as the pinyin file.
        str1 = strDicTemp & "\data\hybj0.mdb"
        If File.Exists(str1) = False Then
checkCopySer3:
            str2 = strDicWeb + "/data/hybj0.mdb"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                Call subDownFile(str2, str1)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误005，媒体配置数据不能下载!"
                intCdlTime = 0
            End If
        Else
            Dim fileInfo2 As FileInfo

            fileInfo2 = New FileInfo(str1)

            If fileInfo2.Length < 10 Then '文件已经存在。但大小过小，说明存储失败
                GoTo checkCopySer3  '再重试一次（中途重启者）
            End If
        End If

        If File.Exists(str1) = False Then
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            Call subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误006，媒体配置数据不能下载！"
            intCdlTime = 0
        End If

        ' The Chinese mode uses three word-setting slots, indices 0 to 2; the English mode uses
        ' four.
        ReDim arrWordPz(2)
        Call subStartBj()

        ' intStart is reset after each language setup; the English handler does the same.
        intStart = 0
    End Sub

    Private Sub 电子书简Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 电子书简Menu.Click

    End Sub

    ''' <summary>
    ''' Each stage of the English setup advances the progress bar, from 10 up to 100.
    ''' </summary>
    Private Sub 英语词句MenuItem_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles 英语词句Menu.Click
        myQcmd.ToolStripProgressBar1.Value = 10
        If bolShowPictureStop Then
            bolShowPictureStop = False
            myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        End If

        ' Unlike the Chinese handler, this one cancels the running thread before it switches mode.
        Call subThreCancel()
        If bolNet = False Then subLink() '检查是否上网
        strDoType = "文件-英语词句"
        Call subSetBookMark(myQcmd.英语词句Menu)
        Call subSetCxfsStatus(myQcmd.Label1)

        词类Menu.Enabled = False
        句子Menu.Enabled = False
        叠字Menu.Enabled = False
        分类Menu.Enabled = False
        近义Menu.Enabled = False

        反义Menu.Enabled = False
        前缀Menu.Visible = True
        后缀Menu.Visible = True
        词根Menu.Visible = True
        复制例句Menu.Enabled = False
        打字识记Menu.Enabled = False


        Dim str1, str2, s3 As String
        Try
            TreeView1.Nodes.Clear()
        Catch ex As Exception

        End Try
        ListBoxLb.DataSource = Nothing
        ListBoxLb.Items.Clear()
        TreeView1.SelectedNode = Nothing

        Call subStartBj()

        ' The phonetic font is copied into the system Fonts folder only when it is not already
        ' there. AddFontResource makes it usable in this session without a restart.
        str1 = Environment.GetEnvironmentVariable("WinDir")
        s3 = "Kingsoft Phonetic Plain.ttf" '字体文件名
        If File.Exists(str1 + "\Fonts\" & s3) = False Then
            If File.Exists(strDicAppl & "\data\" & s3) = True Then
                File.Copy(strDicAppl & "\data\" & s3, str1 & "\Fonts\" & s3)
                AddFontResource(str1 & "\Fonts\" & s3)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误007，字体文件破坏，不能显示音标！"
                intCdlTime = 0
            End If
        End If
        myQcmd.ToolStripProgressBar1.Value = 30
        ' Only the main English database aborts the handler when it cannot be fetched, with error
        ' 008 or 009. The later text files also exit when offline, but only before they are
        ' downloaded.
        str1 = strDicTemp & "\data\yyck0.mdb"
        If File.Exists(str1) = False Then '检查本地文件是否存在
checkCopySer1:
            str2 = strDicWeb & "/data/yyck0.mdb"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                Call subDownFile(str2, str1)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误008，因网络问题不能下载数据，请检查！"
                intCdlTime = 0
                Exit Sub
            End If
        Else
            Dim fileInfo0 As FileInfo

            fileInfo0 = New FileInfo(str1)

            If fileInfo0.Length < 10 Then '文件已经存在。但大小过小，说明存储失败
                GoTo checkCopySer1  '再重试一次（中途重启者）
            End If
        End If

        If File.Exists(str1) = True Then
            ' The collection is filled once. Later clicks reuse it as long as it holds any items.
            If colYyck0.Count = 0 Then '检查集合是否已经存在数据
                strDictBook = "yyck0"
                strSql = "select CM,CY from " + strDictBook
                strCQ = "QT"
                Dim bolJoin0 As Boolean
                ' Rows are read from myTableQt, which this code expects funDataJoin to fill for
                ' the "QT" selector set in strCQ.
                bolJoin0 = funDataJoin(strDictBook + ".mdb", strDictBook, "DB_PASSWORD_PLACEHOLDER" + strDictBook, 0, strCQ)
                If bolJoin0 = True Then
                    Dim I1 As Int32
                    Dim I2 As Int32
                    Dim S1, S2 As String
                    I2 = myTableQt.Rows.Count
                    For I1 = 0 To I2 - 1
                        myRowQt = myTableQt.Rows.Item(I1)
                        S1 = myRowQt(0)
                        S2 = myRowQt(1)
                        ' Each entry is keyed by the word, and its value is the word padded or cut
                        ' to 18 characters followed by the meaning. For example, "apple" gets 13
                        ' spaces before its meaning. A repeated CM value would make Collection.Add
                        ' throw.
                        colYyck0.Add(Mid(S1 + Space(18), 1, 18) & S2, S1)
                    Next I1
                End If
            End If
        Else
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            Call subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误009，因网络问题不能下载数据，请检查！"
            intCdlTime = 0
            Exit Sub
        End If



        ' The root, prefix and suffix text files follow one pattern: download when missing or
        ' under 10 bytes, then load through subReadToColl only while the matching collection is
        ' empty.
        str1 = strDicTemp & "\data\yycg1.txt"
        If File.Exists(str1) = False Then
checkCopySer4:
            str2 = strDicWeb + "/data/yycg1.txt"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                Call subDownFile(str2, str1)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误010，因网络不能不能下载数据，请检查！"
                intCdlTime = 0
                Exit Sub
            End If

        Else
            Dim fileInfo2 As FileInfo
            fileInfo2 = New FileInfo(str1)

            If fileInfo2.Length < 10 Then '文件已经存在。但大小过小，说明存储失败
                GoTo checkCopySer4  '再重试一次（中途重启者）
            End If
        End If
        ' A missing root file after the download only warns, with error 011, and the remaining
        ' files are still processed.
        If File.Exists(str1) = True Then
            If colYycg.Count = 0 Then
                subReadToColl(str1)
            End If
        Else
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            Call subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误011，因网络等不能不能下载词根数据！"
            intCdlTime = 0
        End If
        myQcmd.ToolStripProgressBar1.Value = 50
        str1 = strDicTemp & "\data\yyqz1.txt"
        If File.Exists(str1) = False Then
checkCopySer5:
            str2 = strDicWeb + "/data/yyqz1.txt"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                Call subDownFile(str2, str1)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误012，因网络不能不能下载数据，请检查！"
                intCdlTime = 0
                Exit Sub
            End If

        Else
            Dim fileInfo3 As FileInfo
            fileInfo3 = New FileInfo(str1)

            If fileInfo3.Length < 10 Then '文件已经存在。但大小过小，说明存储失败
                GoTo checkCopySer5  '再重试一次（中途重启者）
            End If
        End If
        If File.Exists(str1) = True Then
            If colYyqz.Count = 0 Then
                subReadToColl(str1)
            End If
        Else
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            Call subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误013，因网络等不能不能下载前缀数据！"
            intCdlTime = 0
        End If
        str1 = strDicTemp & "\data\yyhz1.txt"
        If File.Exists(str1) = False Then
checkCopySer6:
            str2 = strDicWeb + "/data/yyhz1.txt"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                Call subDownFile(str2, str1)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误014，因网络不能不能下载数据，请检查！"
                intCdlTime = 0
                Exit Sub
            End If

        Else
            Dim fileInfo4 As FileInfo
            fileInfo4 = New FileInfo(str1)

            If fileInfo4.Length < 10 Then '文件已经存在。但大小过小，说明存储失败
                GoTo checkCopySer6  '再重试一次（中途重启者）
            End If
        End If
        If File.Exists(str1) = True Then
            If colYyhz.Count = 0 Then
                subReadToColl(str1)
            End If
        Else
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            Call subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误015，因网络等不能不能下载后缀数据！"
            intCdlTime = 0
        End If

        ' The English media configuration database is optional in the same way as the Chinese one.
        str1 = strDicTemp & "\data\yybj0.mdb"
        If File.Exists(str1) = False Then
checkCopySer7:
            str2 = strDicWeb + "/data/yybj0.mdb"
            If bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                Call subDownFile(str2, str1)
            Else
                Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                Call subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误016，媒体配置数据不能下载!"
                intCdlTime = 0
            End If
        Else
            Dim fileInfo5 As FileInfo

            fileInfo5 = New FileInfo(str1)

            If fileInfo5.Length < 10 Then '文件已经存在。但大小过小，说明存储失败
                GoTo checkCopySer7  '再重试一次（中途重启者）
            End If
        End If
        If File.Exists(str1) = False Then
            Me.LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
            Call subSoundPlay("SZ咚的一声.wav")
            myQcmd.提示Status.Text = "错误017，媒体配置数据不能下载！"
            intCdlTime = 0
        End If
        myQcmd.ToolStripProgressBar1.Value = 80
        ' The English mode keeps four word-setting slots, indices 0 to 3.
        ReDim arrWordPz(3)
        myQcmd.结果词库Menu.Enabled = False
        初小英语Menu.Enabled = True
        高中英语Menu.Enabled = True
        大学英语Menu.Enabled = True
        其它英语Menu.Enabled = True
        ' The text and sound menus are disabled for English, and word matching is enabled, which
        ' is the reverse of the Chinese setup.
        myQcmd.文字Menu.Enabled = False
        myQcmd.声音Menu.Enabled = False
        myQcmd.单词配对Menu.Enabled = True

        提示Status.Text = "提示：请再选择子菜单!"
        intCdlTime = 0
        myQcmd.ToolStripProgressBar1.Value = 100
        intStart = 0
    End Sub
    ''' <summary>
    ''' Each grade item sets strDictBook before calling subSetEngBook, so the book name is already
    ''' in place when that call runs. Primary grades map to xxyy1 to xxyy6, and junior-school terms
    ''' to czyy1 to czyy5.
    ''' </summary>
    Private Sub 一年级Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 一年级Menu.Click
        strDictBook = "xxyy1"
        Call subSetBookMark(myQcmd.一年级Menu)
        Call subSetEngBook("小学一年级英语")
    End Sub
    Private Sub 二年级Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 二年级Menu.Click
        strDictBook = "xxyy2"
        Call subSetBookMark(myQcmd.二年级Menu)
        Call subSetEngBook("小学二年级英语")
    End Sub
    Private Sub 三年级Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 三年级Menu.Click
        strDictBook = "xxyy3"
        Call subSetBookMark(myQcmd.三年级Menu)
        Call subSetEngBook("小学三年级英语")
    End Sub
    Private Sub 四年级Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 四年级Menu.Click
        strDictBook = "xxyy4"
        Call subSetBookMark(myQcmd.四年级Menu)
        Call subSetEngBook("小学四年级英语")
    End Sub
    Private Sub 五年级Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 五年级Menu.Click
        strDictBook = "xxyy5"
        Call subSetBookMark(myQcmd.五年级Menu)
        Call subSetEngBook("小学五年级英语")
    End Sub
    Private Sub 六年级Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 六年级Menu.Click
        strDictBook = "xxyy6"
        Call subSetBookMark(myQcmd.六年级Menu)
        Call subSetEngBook("小学六年级英语")
    End Sub
    ''' <summary>
    ''' The junior-school items number their tables by term, not by grade: grade 7 first term is
    ''' czyy1, and grade 9 first term is czyy5.
    ''' </summary>
    Private Sub 七年级上Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 七年级上Menu.Click
        strDictBook = "czyy1"
        Call subSetBookMark(myQcmd.七年级上Menu)
        Call subSetEngBook("初中一年级上英语")
    End Sub
    Private Sub 七年级下Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 七年级下Menu.Click
        strDictBook = "czyy2"
        Call subSetBookMark(myQcmd.七年级下Menu)
        Call subSetEngBook("初中一年级下英语")
    End Sub
    Private Sub 八年级上Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 八年级上Menu.Click
        strDictBook = "czyy3"
        Call subSetBookMark(myQcmd.八年级上Menu)
        Call subSetEngBook("初中二年级上英语")
    End Sub
    Private Sub 八年级下Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 八年级下Menu.Click
        strDictBook = "czyy4"
        Call subSetBookMark(myQcmd.八年级下Menu)
        Call subSetEngBook("初中二年级下英语")
    End Sub
    Private Sub 九年级上Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 九年级上Menu.Click
        strDictBook = "czyy5"
        Call subSetBookMark(myQcmd.九年级上Menu)
        Call subSetEngBook("初中三年级上英语")
    End Sub

End Class
