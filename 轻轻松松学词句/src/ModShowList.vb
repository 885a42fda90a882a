''' <summary>
''' Routes a clicked list index to the display routine for the current mode, and for dictionary
''' modes builds the whole display of one entry. subShowDictData loads the word, its reading and its
''' meaning, then fetches the entry's saved display row from an Access database through funGetPzRow.
''' It parses that row's slash- and pipe-delimited columns into the shared arrays arrWordPz,
''' arrSoundPz, arrBackPz and arrFronPz, falling back to defaults when the row is missing or bad.
''' Finally it starts the background threads, the timer and the worker that animate the layers.
''' intMcTime stays at -1 while foreground layers load and is set to 0 only afterwards.
''' </summary>
Module ModShowList
    ''' <summary>
    ''' Shows the list item that the user clicked (ListBoxLb_Click), by the mode in strDoType.
    ''' </summary>
    Friend Sub subShowListData(ByVal intIndex As Integer)
        ' Modes are matched as exact strings; any other value matches no case and nothing is
        ' shown.
        Select Case strDoType
            Case "文件-汉语词句", "文件-英语词句"
                Call subShowDictData(intIndex)
            Case "工具-音乐播放"
                Call subShowMusicData(intIndex)
            Case "工具-家庭影集"
                Call subShowAlbumData(intIndex)
            Case "学习-调整壁纸布局"
                Call subShowWallData(intIndex)
            Case "编辑-声音"
                Call subShowSoundData(intIndex)
        End Select
    End Sub

    ''' <summary>
    ''' 文件-汉语词句 / 文件-英语词句：显示所选词目。词目、拼音（音标）、词意放入文字层0-2，再读出该词目保存的
    ''' 显示配置（汉语 hybj0 按 ID，英语 yybj0 按 CM；格式同 ModSave 所写），没有时用预设；然后启动计时器和
    ''' 移动的图层，开放按钮与菜单。
    ''' </summary>
    Friend Sub subShowDictData(ByVal intIndex As Integer)
        Dim bolChinese As Boolean = (strDoType = "文件-汉语词句")
        Dim rowPz As DataRow
        Dim strSeg(), strV As String
        Dim i As Integer
        '1.词目所在行：列表由 setListBoxData 从 myTableCm 按行序生成（形似等查询另填 myTableQt，不改列表）
        myRowCm = myTableCm.Rows(intIndex)
        ' Val gives 0 for a non-numeric key, so such a row looks up ID 0.
        intCmId = Val(myRowCm(0).ToString)
        '2.词目、拼音（音标）、词意
        ReDim arrWordPz(2)
        If bolChinese Then
            ' Chinese takes the word from the list text and its pinyin from a separate table,
            ' while English reads all three fields from the entry row.
            arrWordPz(0).word = myQcmd.ListBoxLb.Items(intIndex)
            rowPz = funGetPzRow("hypyb.mdb", "YOUR_HYPYB_DB_PASSWORD", "select * from hypyb where ID = @ID", "@ID", OleDb.OleDbType.Integer, intCmId)
            ' A missing pinyin row leaves a single space, so layer 1 still has text to draw.
            If rowPz IsNot Nothing Then arrWordPz(1).word = rowPz(1).ToString Else arrWordPz(1).word = " "
            arrWordPz(2).word = myRowCm(8).ToString
            rowPz = funGetPzRow("hybj0.mdb", "YOUR_HYBJ0_DB_PASSWORD", "select * from hybj0 where ID = @ID", "@ID", OleDb.OleDbType.Integer, intCmId)
        Else
            arrWordPz(0).word = myRowCm(1).ToString
            arrWordPz(1).word = myRowCm(2).ToString
            arrWordPz(2).word = funStringJm(2, myRowCm(3).ToString)
            ' 出处按钮拆分的是搜索框中的单词
            myQcmd.搜索Text.Text = arrWordPz(0).word
            ' English display rows are keyed by the word text rather than by the numeric ID.
            rowPz = funGetPzRow("yybj0.mdb", "YOUR_YYBJ0_DB_PASSWORD", "select * from yybj0 where CM = @CM", "@CM", OleDb.OleDbType.Char, myQcmd.ListBoxLb.Items(intIndex))
        End If
        '3.文字配置 WZ（第1列）：/|词|字体,字号|背景色|前景色|x,y|进出方式|样式|方向|宽,高|/…，0-2层的词保存为 nothing
        Try
            If rowPz Is Nothing OrElse Len(rowPz(1).ToString) = 0 Then
                subWordDefault()
            Else
                strSeg = funGetPzSeg(rowPz(1).ToString)
                ' Preserve keeps the three words set above and never shrinks below three layers;
                ' for example, five segments give UBound 4, and layers 3 and 4 take their words
                ' from field 1.
                ReDim Preserve arrWordPz(Math.Max(2, UBound(strSeg)))
                For i = 0 To UBound(strSeg)
                    With arrWordPz(i)
                        If i >= 3 Then .word = funGetString(strSeg(i), "|", 1)
                        strV = funGetString(strSeg(i), "|", 2)
                        ' Field 2 is "font name,size"; for example, "Arial,24" gives a 24-point
                        ' Arial font.
                        .font = New Font(funPzItem(strV, 1), CSng(funPzItem(strV, 2)))
                        .backColor = funPzColor(funGetString(strSeg(i), "|", 3))
                        .fronColor = funPzColor(funGetString(strSeg(i), "|", 4))
                        strV = funGetString(strSeg(i), "|", 5)
                        ' A non-numeric coordinate makes CInt throw, and the Catch then replaces
                        ' the text setup with defaults.
                        .location = New Point(CInt(funPzItem(strV, 1)), CInt(funPzItem(strV, 2)))
                        .inway = funGetString(strSeg(i), "|", 6)
                        .style = funGetString(strSeg(i), "|", 7)
                        .wzfx = funGetString(strSeg(i), "|", 8)
                        strV = funGetString(strSeg(i), "|", 9)
                        .size = New SizeF(CSng(funPzItem(strV, 1)), CSng(funPzItem(strV, 2)))
                        .show = True
                        .move = False
                    End With
                Next
            End If
        Catch ex As Exception
            subWordDefault()
        End Try
        ' Every text layer is drawn, whether it came from the saved row or from the defaults.
        For i = 0 To UBound(arrWordPz)
            subDrawWord(i)
        Next
        '4.声音配置 SY（第2列）：/|声音|开始秒|次数|/…
        Try
            If rowPz Is Nothing OrElse Len(rowPz(2).ToString) = 0 Then
                subDefaulSound()
            Else
                strSeg = funGetPzSeg(rowPz(2).ToString)
                ' The sound array is resized without Preserve, so it holds exactly one entry per
                ' saved segment.
                ReDim arrSoundPz(UBound(strSeg))
                For i = 0 To UBound(strSeg)
                    arrSoundPz(i).name = funGetString(strSeg(i), "|", 1)
                    arrSoundPz(i).startTime = funGetString(strSeg(i), "|", 2)
                    arrSoundPz(i).number = funGetString(strSeg(i), "|", 3)
                    arrSoundPz(i).start = False
                Next
            End If
        Catch ex As Exception
            subDefaulSound()
        End Try
        ' 上一词目的声音不再由播放按钮续播
        myQcmd.AWMP.Ctlcontrols.stop()
        myQcmd.AWMP.URL = ""
        '5.背景配置 BJ（第3列），由 subGetBackPz 从 myRowQt(3) 读出
        If rowPz Is Nothing Then
            subDefaultBack()
        Else
            ' subGetBackPz reads from the shared myRowQt, so it must point at this entry's row
            ' first.
            myRowQt = rowPz
            subGetBackPz()
        End If
        subBackShow(0)
        '6.前景配置 QJ（第4列）：/|图名[-T]|出现秒|进出方式|x,y|裁切x,y,w,h|宽,高|旋转|透明度|/…，-T 表示GIF动画
        ' 图层读完以前，显示循环不得显示或移动它（出现秒不小于0）
        intMcTime = -1
        ' With no foreground column, a single empty layer remains.
        ReDim arrFronPz(0)
        Try
            If rowPz IsNot Nothing AndAlso Len(rowPz(4).ToString) > 0 Then
                strSeg = funGetPzSeg(rowPz(4).ToString)
                ReDim arrFronPz(UBound(strSeg))
                For i = 0 To UBound(strSeg)
                    With arrFronPz(i)
                        .name = funGetString(strSeg(i), "|", 1)
                        ' A name such as "cat.gif-T" becomes "cat.gif" and is marked as a GIF
                        ' animation.
                        If Strings.Right(.name, 2) = "-T" Then
                            .name = Mid(.name, 1, Len(.name) - 2)
                            .gifShow = True
                        End If
                        ' Val turns a blank or non-numeric field into 0 instead of throwing.
                        .inTime = Val(funGetString(strSeg(i), "|", 2))
                        .inWay = funGetString(strSeg(i), "|", 3)
                        strV = funGetString(strSeg(i), "|", 4)
                        .location = New Point(Val(funPzItem(strV, 1)), Val(funPzItem(strV, 2)))
                        strV = funGetString(strSeg(i), "|", 5)
                        .souRect = New RectangleF(Val(funPzItem(strV, 1)), Val(funPzItem(strV, 2)), Val(funPzItem(strV, 3)), Val(funPzItem(strV, 4)))
                        strV = funGetString(strSeg(i), "|", 6)
                        .size = New Size(Val(funPzItem(strV, 1)), Val(funPzItem(strV, 2)))
                        .rotAngle = funGetString(strSeg(i), "|", 7)
                        .transparency = funGetString(strSeg(i), "|", 8)
                        ' 只有文件名的图片在网上与本地都按首字母分目录，本地没有时下载（同 subGetBackPz）
                        strV = strDicTemp & "\image\" & Mid(.name, 1, 1) & "_image\" & .name
                        ' A plain name such as "apple.jpg" maps to image\a_image\apple.jpg; a name
                        ' containing "\" is treated as a path and never downloaded.
                        If bolNet And Len(.name) > 0 And InStrRev(.name, "\") = 0 And Not IO.File.Exists(strV) Then
                            subDownFile(strDicWeb & "/image/" & Mid(.name, 1, 1) & "_image/" & .name, strV)
                        End If
                    End With
                    ' The layer index is stored in intQjLayer just before the parameterless draw
                    ' call.
                    intQjLayer = i
                    subDrawFronImage()
                    ' 飞入等方式的图层由显示循环启动 subFronMove 后才显示
                    arrFronPz(i).show = (Mid(arrFronPz(i).inWay, 1, 4) = "瞬间进出")
                Next
            End If
        Catch ex As Exception
        End Try
        '7.背景的进出方式与场景特效
        intBjLayer = 0
        ' Only the first four characters of the way field are compared, so any suffix after "瞬间进出"
        ' still counts as instant.
        If Mid(arrBackPz(0).inWay, 1, 4) <> "瞬间进出" Then
            bolBjthreCancel = False
            Dim thrBj As New Threading.Thread(AddressOf subBackMove)
            thrBj.Start()
        End If
        If Mid(arrBackPz(0).Effect, 1, 4) <> "正常显示" Then
            bolCjthreCancel = False
            Dim thrCj As New Threading.Thread(AddressOf subBackEffect)
            thrCj.Start()
        End If
        '8.计时器推进 intMcTime，前景图层按出现秒进入
        intMcTime = 0
        myQcmd.Timer状态栏.Enabled = True
        ' RunWorkerAsync is called only when the stop flag is set, because starting a
        ' BackgroundWorker that is still busy throws.
        If bolShowPictureStop Then
            bolShowPictureStop = False
            myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        End If
        '9.按钮与菜单
        subShowButton(",播放,造句,评析,出处,")
        ' Chinese entries enable the synonym and antonym menus; English entries enable the
        ' look-alike menu instead.
        If bolChinese Then
            myQcmd.近义Menu.Enabled = True
            myQcmd.反义Menu.Enabled = True
        Else
            myQcmd.形似Menu.Enabled = True
        End If
        myQcmd.复制词目Menu.Enabled = True
        myQcmd.导出图片Menu.Enabled = True
        myQcmd.编辑Menu.Enabled = True
    End Sub

    '读出一行配置（参数化查询），没有时返回 Nothing
    Private Function funGetPzRow(ByVal strSjkName As String, ByVal strPass As String, ByVal strSqlPz As String, _
                                 ByVal strKeyName As String, ByVal typKey As OleDb.OleDbType, ByVal objKey As Object) As DataRow
        Dim myDataSet As New DataSet
        Try
            ' The database file is taken from the data folder under strDicTemp and opened with the
            ' given password.
            Dim myConnDb As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Jet OLEDB:Database Password = " & strPass & ";" & _
                "Data Source = " & strDicTemp & "\data\" & strSjkName)
            Dim myDataComm As New OleDb.OleDbDataAdapter(strSqlPz, myConnDb)
            ' Jet OLE DB binds parameters by position, so this single parameter fills the one
            ' placeholder in the query.
            myDataComm.SelectCommand.Parameters.Add(strKeyName, typKey).Value = objKey
            ' Fill opens and closes the connection itself. A missing file, a wrong password or a
            ' bad query lands in the Catch and returns Nothing, just like a missing row.
            myDataComm.Fill(myDataSet, "PZ")
            myConnDb.Close()
            ' Only the first matching row is used, even if the key matches several.
            If myDataSet.Tables(0).Rows.Count > 0 Then Return myDataSet.Tables(0).Rows(0)
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    '把 "/|a|…|/|b|…|/" 拆成每层一段 "|a|…|"（名称中可以有 "/"）
    Private Function funGetPzSeg(ByVal strPz As String) As String()
        ' For example, "/|a|1|/|b|2|/" loses its outer slashes, becomes "|a|1|", a line feed, then
        ' "|b|2|", and splits into two segments; a "/" not enclosed by pipes stays inside its
        ' field.
        Return Split(Replace(Mid(strPz, 2, Len(strPz) - 2), "|/|", "|" & vbLf & "|"), vbLf)
    End Function

    '取 "a,b,c" 的第 n 项
    Private Function funPzItem(ByVal strField As String, ByVal n As Integer) As String
        ' Wrapping the text in commas makes every item sit between two delimiters; for example,
        ' "10,20" becomes ",10,20," and item 2 is "20".
        Return funGetString("," & strField & ",", ",", n)
    End Function

    '"r,g,b" 转为不透明颜色
    Private Function funPzColor(ByVal strRgb As String) As Color
        ' Alpha is always 255; "255,0,0" gives opaque red, and a non-integer part throws to the
        ' caller's Catch.
        Return Color.FromArgb(255, CInt(funPzItem(strRgb, 1)), CInt(funPzItem(strRgb, 2)), CInt(funPzItem(strRgb, 3)))
    End Function

End Module
