Imports SpeechLib
''' <summary>
''' Plays event sounds, speaks text through SAPI, and loads a chosen song with its lyric file into
''' the shared sound, background, foreground and word arrays from ModSm.
''' </summary>
Module ModSound

    ''' <summary>
    ''' Text that subSpeakWord reads aloud when the sound-effect menu item is checked.
    ''' </summary>
    Public strSpeachText As String
    ''' <summary>
    ''' Despite its name this is a Byte, used as the SAPI speaking rate.
    ''' </summary>
    Public strSpeachSpeed As Byte
    Public strSpeachLanguage As String

    ''' <summary>
    ''' Resets the sound configuration to one entry, named "nosound", that has not started.
    ''' </summary>
    Friend Sub subDefaulSound()
        ReDim arrSoundPz(0)
        arrSoundPz(0).name = "nosound"
        ' startTime and number are String fields, so these numbers are stored as "0" and "1".
        arrSoundPz(0).startTime = 0
        arrSoundPz(0).number = 1
        arrSoundPz(0).start = False
    End Sub

    ''' <summary>
    ''' The file name comes from entry 0 of arrSoundPz, in the application's music folder; if the
    ''' file is missing, the player is left as it was.
    ''' </summary>
    Friend Sub thrPlayMusic()
        Dim strMFilepath As String = strDicAppl & "\music\" & arrSoundPz(0).name
        If System.IO.File.Exists(strMFilepath) Then
            myQcmd.AWMP.URL = strMFilepath
        End If
    End Sub

    Friend Sub subSoundPlay(ByVal strSoundName As String) '播放各种事件的声音
        ' A new player is made on each call, so each event sound is loaded from disk again.
        Dim myWavPlayer As New System.Media.SoundPlayer
        '定义声音播放器
        Dim strFilepath As String
        strFilepath = strDicAppl & "\music\" & strSoundName
        If System.IO.File.Exists(strFilepath) Then
            myWavPlayer.SoundLocation = strFilepath
            ' Load reads the file synchronously, then Play plays it asynchronously, so the caller
            ' does not wait for the sound to finish.
            myWavPlayer.Load()
            myWavPlayer.Play()
        End If
    End Sub

    Friend Sub subSpeakWord()
        If myQcmd.音效效果Menu.Checked Then
            Try
                ' A new SAPI voice object is made on each call; any failure inside the Try is
                ' swallowed, so speech silently does nothing.
                Dim voice As SpVoice = New SpVoiceClass
                ' Any value but "English", including Nothing, selects a Chinese voice; if none
                ' matches, Item(0) fails and nothing is spoken.
                If strSpeachLanguage = "English" Then
                    voice.Voice = voice.GetVoices("language=409", "").Item(0)
                Else
                    voice.Voice = voice.GetVoices("language=804", "").Item(0)
                End If

                ' SAPI rates run -10 to 10; a Byte reaches only 0 and up, and 0 becomes 5.
                voice.Rate = IIf(strSpeachSpeed = 0, 5, strSpeachSpeed)
                ' With default flags Speak is synchronous, so this call blocks until the text has
                ' been spoken.
                voice.Speak(strSpeachText, SpeechVoiceSpeakFlags.SVSFDefault)
            Catch ex As Exception

            End Try
        End If
    End Sub

    '工具-音乐播放：选中的音乐及其歌词文件（格式见ModSave保存歌词的部分）
    Friend Sub subShowMusicData(ByVal intIndex As Integer)
        Dim strItem, strName, strPath, strLrc, strL, strT, strC As String
        Dim i, j, k, intLine As Integer
        Dim sngStart, sngLast As Single
        Dim geci() As String = Nothing
        Dim arrN() As String
        '1.本机歌曲为“名称+20个空格+-+目录”，否则是声音文件列表中的文件名，在临时目录，没有就从网上下载
        strItem = myQcmd.ListBoxLb.Items(intIndex).ToString
        ' The marker is 20 spaces plus "-", 21 characters; for "a.mp3" + marker + "D:\m\", j = 6,
        ' the name is "a.mp3" and the path is "D:\m\a.mp3", so the stored directory must end with
        ' a separator.
        j = InStr(strItem, Space(20) & "-")
        If j > 0 Then
            strName = Mid(strItem, 1, j - 1)
            strPath = Mid(strItem, j + 21) & strName
        Else
            strName = strItem
            strPath = strDicTemp & "\music\" & strName
        End If
        '歌词文件与音乐同名，扩展名为txt（同ModSave）
        strLrc = Mid(strPath, 1, Len(strPath) - 4) & ".txt"
        ' Only items without a directory marker are fetched, and only when online; files already
        ' in the temp folder are not downloaded again.
        If j = 0 And bolNet Then
            myQcmd.提示Status.Text = "正在搜索资源，请稍候！"
            intCdlTime = 0
            ' Remote folders are grouped by the first character of the name: "song.mp3" is looked
            ' up under music/s_music/.
            strT = strDicWeb & "/music/" & Mid(strName, 1, 1) & "_music/"
            If Not IO.File.Exists(strPath) Then subDownFile(strT & strName, strPath)
            '歌曲（有歌词菜单）的歌词文件放在音乐旁边
            If myQcmd.歌词Menu.Enabled And Not IO.File.Exists(strLrc) Then subDownFile(strT & Mid(strName, 1, Len(strName) - 4) & ".txt", strLrc)
        End If
        myQcmd.AWMP.URL = strPath
        '设置URL即开始播放，停下来等“播放”按钮
        myQcmd.AWMP.Ctlcontrols.stop()
        '2.读歌词：每行 [开始时间](字序)歌词{|背景|}<|前景|>，最后一行可以是“简介”
        geci = funReadFileToArray(strLrc, geci)
        ' strSql carries the introduction text here and is cleared so a previous song's
        ' introduction does not remain.
        strSql = Nothing
        intLine = -1
        If geci IsNot Nothing Then intLine = UBound(geci)
        ' AndAlso stops geci(-1) from being read when there are no lines; a trailing "简介" line is
        ' kept as the introduction and is not parsed as lyrics.
        If intLine >= 0 AndAlso Mid(geci(intLine), 1, 2) = "简介" Then
            strSql = geci(intLine)
            intLine = intLine - 1
        End If
        ' Math.Max keeps at least element 0 even with no lyric lines; ReDim without Preserve
        ' discards the previous song's entries.
        ReDim arrSoundPz(Math.Max(intLine, 0))
        ReDim arrBackPz(Math.Max(intLine, 0))
        ReDim arrFronPz(Math.Max(intLine, 0))
        For i = 0 To intLine
            strL = geci(i)
            '前景 <|名称[-T]|显示到|进出方式|x,y|sx,sy,sw,sh|w,h|旋转|透明度|>
            j = InStr(strL, "<|")
            k = InStr(strL, ">")
            ' j * k > 0 only when both the opening "<|" and a ">" are present.
            If j * k > 0 Then
                strT = Mid(strL, j, k - j + 1)
                ' The segment is removed so the later searches for "{|", "[" and "(" do not see
                ' its contents.
                strL = Replace(strL, strT, "")
                ' Joins fields 4, 5 and 6 into eight numbers, read below as x, y, sx, sy, sw, sh,
                ' w, h by indexes 0 to 7.
                arrN = Split(funGetString(strT, "|", 4) & "," & funGetString(strT, "|", 5) & "," & funGetString(strT, "|", 6), ",")
                With arrFronPz(i)
                    .name = funGetString(strT, "|", 1)
                    ' A "-T" suffix is stripped and sets gifShow, so "dance.gif-T" becomes
                    ' "dance.gif".
                    If Right(.name, 2) = "-T" Then
                        .name = Mid(.name, 1, Len(.name) - 2)
                        .gifShow = True
                    End If
                    .inTime = Val(funGetString(strT, "|", 2))
                    .inWay = funGetString(strT, "|", 3)
                    .location = New Point(Val(arrN(0)), Val(arrN(1)))
                    .souRect = New RectangleF(Val(arrN(2)), Val(arrN(3)), Val(arrN(4)), Val(arrN(5)))
                    .size = New Size(Val(arrN(6)), Val(arrN(7)))
                    .rotAngle = funGetString(strT, "|", 7)
                    .transparency = funGetString(strT, "|", 8)
                End With
            End If
            '背景 {|名称|进出方式|场景效果|r,g,b|r,g,b|渐变方式|平铺方式|}
            j = InStr(strL, "{|")
            k = InStr(strL, "}")
            If j * k > 0 Then
                strT = Mid(strL, j, k - j + 1)
                strL = Replace(strL, strT, "")
                ' Fields 4 and 5 give six numbers, two RGB triples; alpha is fixed at 255, so both
                ' colours are opaque.
                arrN = Split(funGetString(strT, "|", 4) & "," & funGetString(strT, "|", 5), ",")
                With arrBackPz(i)
                    .name = funGetString(strT, "|", 1)
                    .inWay = funGetString(strT, "|", 2)
                    .Effect = funGetString(strT, "|", 3)
                    .color1 = Color.FromArgb(255, Val(arrN(0)), Val(arrN(1)), Val(arrN(2)))
                    .color2 = Color.FromArgb(255, Val(arrN(3)), Val(arrN(4)), Val(arrN(5)))
                    .jbWay = funGetString(strT, "|", 6)
                    .tcWay = funGetString(strT, "|", 7)
                End With
            End If
            '行序 [mm:ss.xx]
            j = InStr(strL, "[")
            k = InStr(strL, "]")
            If j * k > 0 Then
                strT = Mid(strL, j, k - j + 1)
                strL = Replace(strL, strT, "")
                ' Stores the time without brackets, so "[01:23.45]" gives "01:23.45".
                arrSoundPz(i).startTime = Mid(strT, 2, Len(strT) - 2)
            End If
            '字序 (数字串,总数)
            j = InStr(strL, "(")
            k = InStr(strL, ")")
            If j * k > 0 Then
                strT = Mid(strL, j, k - j + 1)
                strL = Replace(strL, strT, "")
                arrSoundPz(i).WordTime = Mid(strT, 2, Len(strT) - 2)
            End If
            ' Whatever text remains after all segments are removed is the lyric itself.
            arrSoundPz(i).name = strL
            '上一行的播放秒数 = 本行开始 - 上一行开始（最后一行只作结束时刻）
            sngStart = 60 * Val(Mid(arrSoundPz(i).startTime, 1, 2)) + Val(Mid(arrSoundPz(i).startTime, 4))
            ' number is a String, so the duration is stored as text: starts of 80 and 83.45 give
            ' "3.45" on the earlier line; the last line's number is not set.
            If i > 0 Then arrSoundPz(i - 1).number = sngStart - sngLast
            sngLast = sngStart
            '只有文件名的图片在临时目录，没有就从网上下载，然后绘制
            For Each strT In New String() {arrBackPz(i).name, arrFronPz(i).name}
                strC = strDicTemp & "\image\" & Mid(strT, 1, 1) & "_image\" & strT
                ' Downloads only bare file names (no slash or backslash) that are not empty and
                ' not "color", and only when online and not already cached.
                If strT <> Nothing And strT <> "color" And InStr(Replace(strT, "/", "\"), "\") = 0 And bolNet And Not IO.File.Exists(strC) Then subDownFile(strDicWeb & "/image/" & Mid(strT, 1, 1) & "_image/" & strT, strC)
            Next
            If arrBackPz(i).name <> Nothing Then subBackShow(i)
            If arrFronPz(i).name <> Nothing Then
                ' intQjLayer is a Byte, so this assignment holds only while i is at most 255.
                intQjLayer = i
                subDrawFronImage()
            End If
        Next
        ' True only when at least one lyric line was parsed.
        bolLrc = (intLine >= 0)
        intBjLayer = 0
        ' With no background from the lyrics, layer 0 falls back to the stage image in the
        ' application folder.
        If arrBackPz(0).image Is Nothing Then arrBackPz(0).image = New Bitmap(strDicAppl & "/image/CJ红幕舞台.jpg")
        '3.歌词文字层：0 彩色的当前行，1 两行白字（当前行和下一行），2 向上滚动的简介
        Dim fontGdi As New Font("隶书", 16, FontStyle.Regular)
        ReDim arrWordPz(2)
        For i = 0 To 2
            arrWordPz(i).size = New SizeF(WIDTH0 - 40, fontGdi.Height + 2)
            arrWordPz(i).location = New Point(20, HEIGHT0 - 2 * fontGdi.Height - 20)
            arrWordPz(i).show = True
        Next
        arrWordPz(1).size = New SizeF(WIDTH0 - 40, 2 * fontGdi.Height + 4)
        If strSql <> Nothing Then
            ' The introduction is measured at the lyric width so it wraps, then drawn once into
            ' its own bitmap, 1 pixel larger in each direction to cover rounding by CInt.
            arrWordPz(2).size = myQcmd.CreateGraphics.MeasureString(strSql, fontGdi, WIDTH0 - 40)
            arrWordPz(2).image = New Bitmap(CInt(arrWordPz(2).size.Width) + 1, CInt(arrWordPz(2).size.Height) + 1)
            Graphics.FromImage(arrWordPz(2).image).DrawString(strSql, fontGdi, Brushes.Yellow, New RectangleF(0, 0, arrWordPz(2).size.Width, arrWordPz(2).size.Height))
            ' It starts 10 pixels above the bottom edge of the area.
            arrWordPz(2).location = New Point(20, HEIGHT0 - 10)
        End If
        '4.恢复原歌词配置要用歌词文件名
        intPageNo = 0
        myQcmd.Label1.Text = strLrc
        subShowButton(",播放,")
    End Sub

    '工具-家庭影集：照片显示在图片区，视频在播放器中播放
    Friend Sub subShowAlbumData(ByVal intIndex As Integer)
        Dim strItem, strPath As String
        Dim j As Integer
        '列表项为“名称+20个空格+-+目录”
        strItem = myQcmd.ListBoxLb.Items(intIndex).ToString
        j = InStr(strItem, Space(20) & "-")
        ' Unlike subShowMusicData, there is no fallback here: the item must contain the directory
        ' marker.
        strPath = Mid(strItem, j + 21) & Mid(strItem, 1, j - 1)
        ' Takes the text after the last dot and upper-cases it, so "Photo.jpg" selects the JPG
        ' branch.
        Select Case UCase(Mid(strPath, InStrRev(strPath, ".") + 1))
            Case "JPG", "JPEG"
                arrBackPz(0).image = Image.FromFile(strPath.Replace("\", "/"))
                myQcmd.PictureBoxBj1.BackgroundImage = arrBackPz(0).image
                myQcmd.PictureBoxBj1.Refresh()
            Case Else 'AVI、WMV、DAT、MPG
                ' Unlike music, a video starts playing at once.
                myQcmd.AWMP.URL = strPath
                myQcmd.AWMP.Ctlcontrols.play()
        End Select
    End Sub

End Module
