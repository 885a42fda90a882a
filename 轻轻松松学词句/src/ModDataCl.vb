' Loads data into the main form held in ModSm.myQcmd, reads the program's local text files and
' downloaded files into shared arrays and collections, and splits the current English word into
' dictionary pieces. setListBoxData calls funDataJoin and then funGetListArray to fill the list
' box from the table in ModSm picked by strCQ. threGetNetHyzj downloads a file through subDownFile
' and fills arrHyzj, which funGetHyzj then searches. subReadToColl fills colYycg, colYyqz and
' colYyhz, which subGetEnglishCg uses together with colYyck0 to rewrite arrWordPz(0) and append
' the pieces it finds. All shared state lives in ModSm, so these calls must follow that order.
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Module ModDataCl
    Private booDownloadOk As Boolean
    ''' <summary>
    '''   读入动态树
    ''' </summary>
    ''' <param name="DynTree"></param>
    ''' <remarks></remarks>
    Friend Sub subShowTreeview(ByRef DynTree() As String)
        ' Each entry in DynTree becomes one root node with children, split on the full-width comma
        ' "，". The text before the first comma is the root. Each text between the k-th and
        ' (k+1)-th comma positions from funIndexString becomes a child. Text after the last comma
        ' is not used. For example, "甲，乙，丙，" has three commas, so it gives root "甲" with children
        ' "乙" and "丙". Root Tag is the entry's index in DynTree. Child Tag is its zero-based
        ' position under the root.
        Dim j, i, k As Integer
        Dim NodeT As New TreeNode
        Dim Node2 As TreeNode
        Dim intNext As Integer
        Try
            ' Mono 在清除时会把选中移到下一结点并触发 AfterSelect（按新的方式查询），故先取消选中
            ModSm.myQcmd.TreeView1.SelectedNode = Nothing
            ModSm.myQcmd.TreeView1.Nodes.Clear()
        Catch ex As Exception

        End Try
        Dim ar As Integer
        Dim ie As Integer
        Dim strZFc As String

        ' *****开始节点赋值*****
        Try
            ' UBound throws on a Nothing array, so a null input leaves the tree empty. An empty
            ' array gives ie = 0 and no nodes.
            ie = UBound(DynTree) + 1
        Catch ex As Exception
            Exit Sub
        End Try

        For i = 0 To ie - 1
            strZFc = DynTree(i)
            ' Each entry needs at least one "，" so that ar is a real position for the root text.
            ar = funIndexString(strZFc, "，", 1)
            NodeT = ModSm.myQcmd.TreeView1.Nodes.Add(Mid(strZFc, 1, ar - 1))
            '赋予标记
            NodeT.Tag = i
            ' With j commas the child loop runs j-1 times, because each child needs a closing
            ' comma.
            j = funCountString(strZFc, "，")

            For k = 1 To j - 1
                Node2 = New TreeNode
                Node2.Tag = k - 1 '赋予标记
                '技术难点，必须定位b和c值，然后Substring
                ar = funIndexString(strZFc, "，", k)
                intNext = funIndexString(strZFc, "，", k + 1)
                Node2.Text = Mid(strZFc, ar + 1, intNext - ar - 1)
                NodeT.Nodes.Add(Node2)
            Next
        Next
    End Sub
    '获取已有数据
    Public Sub setListBoxData()
        ' Connects to either the dictionary named by strDictBook or the fixed hyck0 file,
        ' depending on the 原始词库 menu check. It then fills the list box and shows the record count.
        ' The progress bar goes to 60 after connecting and to 80 after reading, and on the failure
        ' path as well.
        Dim arrList() As String
        Dim bolOk As Boolean
        Dim ie As Integer
        ' strCQ is set before anything is read, because funGetListArray uses it to pick myTableCm.
        ModSm.strCQ = "CM"
        If ModSm.myQcmd.原始词库Menu.Checked Then
            '开始连接
            bolOk = funDataJoin(ModSm.strDictBook & ".mdb", ModSm.strDictBook, "YOUR_DB_PASSWORD" & ModSm.strDictBook, 0, ModSm.strCQ)
        Else
            bolOk = funDataJoin("hyck0.mdb", "hyck1", "YOUR_DB_PASSWORDhyck0", 0, ModSm.strCQ)
        End If
        ' If the connection fails, the list is emptied and 结果词库 is disabled, so no menu works on
        ' stale rows.
        If bolOk = False Then
            ModSm.myQcmd.提示Status.Text = "查到的总记录数为：0"
            ModSm.myQcmd.结果词库Menu.Enabled = False
            ModSm.myQcmd.ListBoxLb.DataSource = Nothing
            ModSm.myQcmd.ListBoxLb.Items.Clear()
            ModSm.myQcmd.ToolStripProgressBar1.Value = 80
            Exit Sub
        End If
        ModSm.myQcmd.ToolStripProgressBar1.Value = 60
        bolOk = funGetListArray(arrList)
        ModSm.myQcmd.ToolStripProgressBar1.Value = 80
        If bolOk Then
            ModSm.myQcmd.ListBoxLb.DataSource = Nothing
            ModSm.myQcmd.ListBoxLb.Items.Clear()
            ModSm.myQcmd.ListBoxLb.DataSource = arrList
            ' Setting DataSource normally selects the first item, so the selection is reset to
            ' none.
            ModSm.myQcmd.ListBoxLb.SelectedIndex = -1
            ie = 1 + UBound(arrList)
            ' The three study menus turn on only when 17 or more records were found. With 16
            ' records they are all disabled.
            If ie >= 17 Then
                ModSm.myQcmd.词句联播Menu.Enabled = True
                ModSm.myQcmd.打字识记Menu.Enabled = True
                ModSm.myQcmd.结果词库Menu.Enabled = True
            Else
                ModSm.myQcmd.词句联播Menu.Enabled = False
                ModSm.myQcmd.打字识记Menu.Enabled = False
                ModSm.myQcmd.结果词库Menu.Enabled = False
            End If
            ModSm.myQcmd.提示Status.Text = "查到的总记录数为：" & ie.ToString
            ModSm.intCdlTime = 0
        End If
    End Sub
    ''' <summary>
    ''' 获取返回数组
    ''' </summary>
    ''' <param name="arrList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function funGetListArray(ByRef arrList() As String) As Boolean
        ' Sizes arrList to the row count of myTableCm when strCQ is "CM", and of myTableQt
        ' otherwise, then fills one string per row. An empty table, or any row that throws, makes
        ' the function return False. In that case the caller leaves the list box as it was.
        Dim ie As Integer
        Dim j As Integer
        Dim strHanZi, StrHanYu As String
        Try
            If ModSm.strCQ = "CM" Then
                ie = ModSm.myTableCm.Rows.Count
            Else
                ie = myTableQt.Rows.Count
            End If
            ' A row count of 0 gives ReDim arrList(-1), which is an empty array. The loop below
            ' then does not run, and ie = 0 yields False.
            ReDim arrList(ie - 1)
        Catch ex As Exception
        End Try
        For j = 0 To ie - 1
            Try
                ' When the 汉语词句 menu shows an image, column 2 of myTableCm is used after
                ' funStringJm mode 2, whatever strCQ holds.
                If ModSm.myQcmd.汉语词句Menu.Image IsNot Nothing Then
                    ModSm.myRowCm = ModSm.myTableCm.Rows(j)
                    StrHanYu = CStr(ModSm.myRowCm.Item(2))
                    StrHanYu = ModHs.funStringJm(2, StrHanYu)
                    arrList(j) = StrHanYu
                Else
                    ' QT rows show column 1, then three spaces, then column 3 after funStringJm
                    ' mode 2. CM rows show only column 1.
                    If ModSm.strCQ = "QT" Then
                        ModSm.myRowQt = ModSm.myTableQt.Rows(j)
                        strHanZi = CStr(ModSm.myRowQt.Item(1))
                        StrHanYu = CStr(ModSm.myRowQt.Item(3))
                        StrHanYu = ModHs.funStringJm(2, StrHanYu)
                        strHanZi = strHanZi & "   " & StrHanYu

                    Else
                        ModSm.myRowCm = ModSm.myTableCm.Rows(j)
                        strHanZi = CStr(ModSm.myRowCm.Item(1))
                    End If
                    arrList(j) = strHanZi
                End If
            Catch ex As Exception
                ' Setting ie to 0 turns a single bad row into a False result for the whole list.
                ie = 0
                Exit For
            End Try
        Next
        If ie = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns the first arrHyzj entry that contains the current word, after funStringJm mode 2, or
    ''' Nothing when none matches. The word is first passed through funStringJm mode 1, so the
    ''' search runs on the same form the entries are stored in.
    ''' </summary>
    Public Function funGetHyzj() As Object
        Dim j As Short
        Dim ie As Short
        Dim StrHanYu, strcg As String
        Dim bol As Boolean
        StrHanYu = ModHs.funStringJm(1, ModSm.arrWordPz(0).word)
        strcg = Nothing
        Try
            ' If arrHyzj has not been allocated yet, UBound throws and the Catch returns Nothing.
            ' threGetNetHyzj limits the array to 2502 slots, so the Short index fits.
            ie = UBound(ModSm.arrHyzj)
            For j = 0 To ie
                ' This is a substring test with InStr, not an equality test, so a longer entry
                ' holding the word also matches. The trailing Nothing slot left by threGetNetHyzj
                ' never matches.
                If InStr(ModSm.arrHyzj(j), StrHanYu) > 0 Then
                    strcg = ModHs.funStringJm(2, ModSm.arrHyzj(j))
                    bol = True
                    Exit For
                End If
            Next
            If bol Then
                Return strcg
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    '********获取英语词根********
    Friend Sub subGetYyjz()
    End Sub

    ''' <summary>
    ''' 过程：修改config.ini第intLine行为StrText
    ''' </summary>
    ''' <param name="strText">新的一行内容</param>
    ''' <param name="intLine">修改行号</param>
    ''' <remarks></remarks>
    Friend Sub subModifConfig(ByVal strText As String, ByVal intLine As Integer)
        ' Rewrites data\config.ini as exactly seven lines, replacing line intLine (1-based) with
        ' strText. Lines after the seventh are not written back. Missing lines are read as Nothing
        ' and written as empty lines. An intLine outside 1..7 changes nothing, but the file is
        ' still rewritten in UTF-8.
        Dim arrString() As String
        Dim StrReader As New StreamReader(ModSm.strDicAppl & "\data\config.ini")
        Dim StrWriter As StreamWriter
        Dim j, ie As Integer
        ie = 7
        ReDim arrString(ie - 1)
        For j = 0 To ie - 1
            arrString(j) = StrReader.ReadLine
            ' intLine is 1-based, so for example intLine = 3 replaces arrString(2).
            If j = intLine - 1 Then
                arrString(j) = strText
            End If
        Next
        StrReader.Close()
        StrReader = Nothing

        StrWriter = New StreamWriter(ModSm.strDicAppl & "\data\config.ini", False, System.Text.Encoding.UTF8)
        For j = 0 To ie - 1
            StrWriter.WriteLine(arrString(j))
        Next
        StrWriter.Close()
        StrWriter = Nothing
    End Sub
    ''' <summary>
    ''' 过程：作用检查用户是否注册
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub threCheckReg()
        ' Looks for the machine id strJqm in a remote list, one line at a time. Each line is
        ' compared after funStringJm mode 2, with case ignored, and a match calls funImageReg.
        ' Nothing happens when bolNet is False. A failed download shows a message box.
        Dim stream As Stream
        Dim StReader As StreamReader
        Dim StrTmp, strFiles As String
        Dim Wc As System.Net.WebClient
        Dim bol As Boolean
        Dim myError As Exception
        If ModSm.bolNet = False Then
            Exit Sub
        End If
        ' The machine id is computed only once and then kept in ModSm for later calls.
        If ModSm.strJqm = Nothing Then
            ModSm.strJqm = ModHs.funGetMachineId
        End If
        Wc = New System.Net.WebClient()
        strFiles = ModSm.strDicWeb + "/data/zcyhjmb11.txt "
        Try
            stream = Wc.OpenRead(strFiles)
            StReader = New StreamReader(stream)
            ' Lines are read only while booReg is True, so the list is not read at all when booReg
            ' is False on entry.
            Do While ModSm.booReg
                StrTmp = StReader.ReadLine
                ' A String compared with Nothing by "=" is also equal for "", so the first blank
                ' line ends the scan.
                If StrTmp = Nothing Then
                    Exit Do
                End If
                StrTmp = ModHs.funStringJm(2, StrTmp)
                If StrComp(StrTmp, ModSm.strJqm, CompareMethod.Text) = 0 Then
                    ModSm.booReg = True
                    Try
                        bol = ModHs.funImageReg()
                    Catch ex As Exception
                        ModSm.myQcmd.LabTpts.Image = Image.FromFile(ModSm.strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                        subSoundPlay("SZ咚的一声.wav")
                        ModSm.myQcmd.提示Status.Text = "错误053，写文件失败！"
                        ModSm.intCdlTime = 0
                    End Try
                    Exit Do
                End If
            Loop
            stream.Close()
            StReader.Close()
        Catch myError
            MsgBox("联网失败!", MsgBoxStyle.Information, "友情提示")
        End Try
    End Sub

    ''' <summary>
    ''' Downloads hyzj0.txt into the temp folder if it is not already there, then loads it line by
    ''' line into arrHyzj. The file name makes subDownFile run silently, without the progress bar or
    ''' an error box. The local copy is deleted after reading, so each call downloads it again. Any
    ''' read error is swallowed, and arrHyzj keeps whatever was assigned.
    ''' </summary>
    Friend Sub threGetNetHyzj()
        Dim strFiles, strDic As String
        strFiles = ModSm.strDicWeb + "/data/hyzj0.txt"
        strDic = ModSm.strDicTemp & "\data\hyzj0.txt"
        If File.Exists(strDic) = False Then
            subDownFile(strFiles, strDic)
        End If
        If File.Exists(strDic) Then
            Dim StReader As StreamReader
            Dim j As Short
            Dim ie As Short
            Dim strTemp As String
            Try
                StReader = New StreamReader(strDic)
                ' Up to 2501 lines fit, at indices 0..2500. The loop stops when j passes 2500 or
                ' at the first empty line.
                ReDim ModSm.arrHyzj(2500)
                j = 0
                Do
                    strTemp = StReader.ReadLine
                    If strTemp = "" Or strTemp = Nothing Then
                        Exit Do
                    End If
                    ModSm.arrHyzj(j) = strTemp
                    j = j + 1
                    ie = j
                Loop Until ie > 2500
                StReader.Close()
                ' The array is trimmed to j+1 slots, so the last slot stays Nothing. For example,
                ' three lines give indices 0..3, with index 3 empty.
                ReDim Preserve ModSm.arrHyzj(j)
                Try
                    File.Delete(strDic)
                Catch ex As Exception

                End Try
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' 子过程：读入分类课表到字符串数组
    ''' </summary>
    ''' <remarks></remarks>

    Friend Sub subReadClasTable(ByRef bolTableOk As Boolean, ByRef arrClassTable(,) As String)
        ' Fills a timetable grid. Row 0 holds the column headers, column 0 holds the weekday
        ' labels, and each line of data\classTable.txt fills row 1, 2 and so on in columns 1..7
        ' from its comma fields. The caller must size the array to at least 8 columns and enough
        ' rows. A missing file, or more lines than rows, throws inside the Try and leaves
        ' bolTableOk unchanged. The flag is only ever set to True here, so the caller must start
        ' it as False.
        Dim intOne, intTwo As Integer
        Dim strTemp As String
        Dim Reader As StreamReader
        ' Both label strings start with ",", and funGetString takes their fields in order. Cell
        ' (0,0) is written twice, and the weekday list's value stays.
        strTemp = ",   ,一,二,三,四,五,六,七,"
        For intOne = 0 To 7
            arrClassTable(0, intOne) = funGetString(strTemp, ",", intOne + 1)
        Next

        strTemp = ",   ,星期一,星期二,星期三,星期四,星期五,"
        For intOne = 0 To 5
            arrClassTable(intOne, 0) = funGetString(strTemp, ",", intOne + 1)
        Next

        Try
            Reader = New StreamReader(ModSm.strDicAppl & "\data\classTable.txt")
            intOne = 1
            Do
                strTemp = Reader.ReadLine
                If strTemp Is Nothing Then
                    Exit Do
                End If
                ' Fields 1..7 of each line go to columns 1..7.
                For intTwo = 1 To 7
                    arrClassTable(intOne, intTwo) = funGetString(strTemp, ",", intTwo)
                Next
                intOne = intOne + 1
            Loop
            Reader.Close()
            Reader = Nothing
            bolTableOk = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 子过程：读入互动课表到字符串数组
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub subReadDataTable(ByRef bolTableOk As Boolean, ByRef strTemp1 As String)
        ' Joins every line of data\dataTable.txt into strTemp1, with each line wrapped in "#". For
        ' example, lines "a" and "b" give "#a#b#". An empty file gives "#", and a missing file
        ' leaves "#" with bolTableOk unchanged.
        Dim strTemp As String
        Dim Reader As StreamReader

        strTemp = Nothing
        strTemp1 = "#"
        Try
            Reader = New StreamReader(ModSm.strDicAppl & "\data\dataTable.txt")
            Do
                strTemp = Reader.ReadLine
                If strTemp Is Nothing Then
                    Exit Do
                End If
                strTemp1 = strTemp1 + strTemp + "#"
            Loop
            Reader.Close()
            Reader = Nothing
            bolTableOk = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 过程：更新数据文件
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subUpdataFile()
        ' Compares the version text in the form title with the first line of data\main.txt. If
        ' they differ, each later line is treated as a relative file path and fetched again from
        ' the data folder. The new version is then written to the title and to config.ini. All
        ' errors are swallowed.
        Dim strMain, strCon, strFiles, strFilesSub As String
        Dim strUri As String
        Dim wc As System.Net.WebClient
        Dim stream As Stream
        Dim StReader As StreamReader
        Dim fs As FileStream
        Dim StWriter As StreamWriter
        Dim intInstr As Integer
        Dim myError As Exception

        ' The version is the four characters starting at position 7 of the window title.
        strMain = Mid(ForQcmd.Itself.Text, 7, 4)
        strFiles = ModSm.strDicAppl + "\data\main.txt"
        wc = New System.Net.WebClient()
        Try
            stream = wc.OpenRead(strFiles)
            StReader = New StreamReader(stream)
            strCon = StReader.ReadLine '读入服务器上的当前版本号
            ' When the first character of the new version is numerically greater, nothing is
            ' updated. Otherwise any difference in the remaining characters starts the update.
            If Val(Mid(strCon, 1, 1)) > Val(Mid(strMain, 1, 1)) Then
            ElseIf Mid(strMain, 2) <> Mid(strCon, 2) Then
                Do While StReader IsNot Nothing
                    strUri = StReader.ReadLine
                    If strUri = Nothing Then Exit Do
                    ' Any path that resolves outside strDicAppl, for example one climbing out with
                    ' "..", is skipped before deleting or downloading.
                    If Not funInAppFolder(ModSm.strDicAppl + strUri) Then Continue Do
                    If File.Exists(strUri) Then Kill(ModSm.strDicAppl + strUri) '删除旧文件
                    ' The source name is the part after the first backslash. For example,
                    ' "\image\a.gif" becomes "image\a.gif" under data.
                    intInstr = InStr(strUri, "\")
                    strFilesSub = Mid(strUri, intInstr + 1)
                    wc.DownloadFile(ModSm.strDicAppl + "\data\" + strFilesSub, ModSm.strDicAppl + strUri)
                Loop
                ForQcmd.Itself.Text = Mid(ForQcmd.Itself.Text, 1, 6) + strCon '写进新版本号
                ' This relative "config.ini" resolves against the process working directory, not
                ' against strDicAppl.
                fs = New FileStream("config.ini", FileMode.OpenOrCreate, FileAccess.Write)
                StWriter = New StreamWriter(fs)
                StWriter.WriteLine(strCon)
                StWriter.Close()
            End If
            StReader.Close()
        Catch myError '进行错误处理
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when strPath, after GetFullPath resolves "." and ".." segments, lies under
    ''' strDicAppl. Case is ignored in the comparison. Any path GetFullPath rejects gives False.
    ''' </summary>
    Private Function funInAppFolder(ByVal strPath As String) As Boolean
        Try
            Dim strBase As String = Path.GetFullPath(ModSm.strDicAppl + "\")
            ' The trailing separator keeps a sibling folder from matching. For example, with base
            ' "C:\App\", the path "C:\App2\x" fails, while "C:\App\x" passes.
            If Not strBase.EndsWith(Path.DirectorySeparatorChar) Then strBase = strBase + Path.DirectorySeparatorChar
            Return Path.GetFullPath(strPath).StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Streams URL into Filename in chunks, pausing the picture loop for the duration. When the
    ''' download completes, bolNet is set to True.
    ''' </summary>
    Public Sub subDownFile(ByVal URL As String, ByVal Filename As String)
        Dim bolShowPicture As Boolean
        ' Only the call that actually set the stop flag restarts the picture loop at the end.
        ' Nested or concurrent calls leave it to that caller.
        If bolShowPictureStop = False Then
            bolShowPictureStop = True
            bolShowPicture = True
        End If

        '该控制的弹出运作需暂时停止
        Dim os As System.IO.Stream
        Dim ors As System.IO.Stream '声明两个流，一个用于对象的下载，另一个用于本地存储
        Dim res As System.Net.HttpWebResponse
        Dim rep As System.Net.HttpWebRequest
        Dim clen As Long
        Dim slen As Integer
        ' buf(1024) declares 1025 bytes, and each Read fills at most that many.
        Dim buf(1024) As Byte '开一个缓冲区
        Dim DataLength As Long '已经下载的文件大小
        ' Only a target ending exactly in "hyzj0.txt" (case-sensitive) runs quietly. Every other
        ' file drives the progress bar and shows errors.
        Dim bok As Boolean
        '进行错误捕获
        If Microsoft.VisualBasic.Right(Filename, 9) <> "hyzj0.txt" Then
            bok = True
        Else
            bok = False
        End If

        If bok = True Then
            ModSm.myQcmd.ToolStripProgressBar1.ForeColor = System.Drawing.Color.SpringGreen
        End If
        Try
            '取得对象存储大小等资料
            rep = System.Net.HttpWebRequest.Create(URL)
            res = rep.GetResponse()
            clen = res.ContentLength
            '设置progress的最大值就是对象的大小
            If bok = True Then
                ' The bar's Maximum is the byte length and its Value is the byte count so far, so
                ' it shows raw bytes rather than a percentage. For example, 2048 of 4096 bytes
                ' fills half the bar.
                ModSm.myQcmd.ToolStripProgressBar1.Maximum = clen
            End If
            os = res.GetResponseStream()
            ors = New FileStream(Filename, FileMode.Create)
            DataLength = 0 '开始下载是已下载的为0
            slen = os.Read(buf, 0, buf.Length) '创建一个初始的读取
            While slen > 0
                DataLength = slen + DataLength
                ' DoEvents lets the form repaint and handle input between chunks while the
                ' download runs on the calling thread.
                System.Windows.Forms.Application.DoEvents() '当出现progressbar的时候还能处理其他窗体
                ors.Write(buf, 0, slen) '一个开始的写入
                If bok = True Then
                    ModSm.myQcmd.ToolStripProgressBar1.Value = DataLength '一个很不厚道的progress的用法没有百分比
                End If
                slen = os.Read(buf, 0, buf.Length) '不断的读取文件
            End While
            ors.Close()
            os.Close()
            ModSm.bolNet = True
        Catch ex As Exception
            If bok = True Then
                MessageBox.Show(ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try

        ' The bar is reset to a 0..100 range for the other callers, which set percentage values
        ' such as 60 and 80.
        If bok = True Then
            ModSm.myQcmd.ToolStripProgressBar1.Maximum = 100
        End If
        If bolShowPicture = True Then
            bolShowPictureStop = False
            ' Called from a download thread (threGetNetHyzj), the loop is restarted on the window's
            ' thread: RunWorkerCompleted, where the loop runs, is raised on the starting thread.
            If ModSm.myQcmd.InvokeRequired Then
                ModSm.myQcmd.BeginInvoke(New MethodInvoker(AddressOf ModSm.myQcmd.BackgroundWorkerShow.RunWorkerAsync))
            Else
                ModSm.myQcmd.BackgroundWorkerShow.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uploads the local file Str_Filename to the address Str_Path with WebClient.UploadFile,
    ''' sending fixed network credentials. Any failure is shown in a message box with the full
    ''' exception text.
    ''' </summary>
    Friend Sub UploadImage(ByVal Str_Path As String, ByVal Str_Filename As String)
        Dim username As String
        Dim userpwd As String
        username = "YOUR_HOST_USER"   '云虚拟主机用户
        userpwd = "YOUR_HOST_PASSWORD"    '云虚拟主机密码
        Try
            Dim myWebClient As New System.Net.WebClient()
            myWebClient.Credentials = New System.Net.NetworkCredential(username, userpwd)
            myWebClient.UploadFile(Str_Path, Str_Filename)
        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 过程：读入英语词根
    ''' </summary>
    ''' <param name="strFileName"></param>
    ''' <remarks></remarks>
    Friend Sub subReadToColl(ByVal strFileName As String)
        ' Loads one root or affix list into a keyed Collection. The list is chosen by the last
        ' nine characters of strFileName: yycg1.txt, yyqz1.txt or yyhz1.txt. Other names read the
        ' file but store nothing.
        Dim strText, strChar, strType As String
        Dim bytCount As Byte
        Dim j As Byte
        Dim isword As String
        ' This range matches one common CJK ideograph, and the first one marks where the Chinese
        ' part of a line begins.
        isword = "[\u4e00-\u9fa5]"
        strChar = Nothing
        If File.Exists(strFileName) = False Then
            MsgBox("文件损坏!", MsgBoxStyle.Information, "友情提示")
            Exit Sub
        End If
        Dim strReader As New StreamReader(strFileName)
        Do
            strText = strReader.ReadLine()
            ' Because "" = Nothing is True for strings, the first blank line ends the load.
            If strText = Nothing Then Exit Do
            bytCount = Len(strText)
            For j = 1 To bytCount
                strChar = Mid(strText, j, 1)
                If Regex.IsMatch(strChar, isword) Then
                    ' The key is the text before the ideograph, minus the one character just
                    ' before it, then trimmed. For example, in "anti 反对" the ideograph is at j =
                    ' 6, so the key is "anti" and the text is "反对". A line with no ideograph keeps
                    ' the whole line as text, and its last character as the key.
                    strChar = Trim(Mid(strText, 1, j - 2))
                    strText = Mid(strText, j)
                    Exit For
                End If
            Next
            strType = Microsoft.VisualBasic.Right(strFileName, 9)
            If strType = "yycg1.txt" Then
                ' The stored value is the key padded or cut to 15 characters, followed by the
                ' Chinese text. Collection keys ignore case, and a repeated key makes Add throw,
                ' which is not caught here.
                ModSm.colYycg.Add(Mid(strChar & Space(15), 1, 15) & strText, strChar)
            ElseIf strType = "yyqz1.txt" Then
                ModSm.colYyqz.Add(Mid(strChar & Space(15), 1, 15) & strText, strChar)
            ElseIf strType = "yyhz1.txt" Then
                ModSm.colYyhz.Add(Mid(strChar & Space(15), 1, 15) & strText, strChar)
            End If
        Loop While Not strText Is Nothing
        strReader.Close()
    End Sub

    ''' <summary>
    ''' Splits arrWordPz(0).word into dictionary pieces and replaces that word with a "+"-joined
    ''' form, for example "+un+happy+". It first gathers every substring found in colYyqz, colYycg,
    ''' colYyck0 or colYyhz. Pieces that do not chain from the word's start to its end are then
    ''' dropped, as are overlapping pieces. Only when the survivors cover the word's full length are
    ''' they appended to arrWordPz after a dashed separator line. Otherwise the word just becomes
    ''' "+word+".
    ''' </summary>
    Friend Sub subGetEnglishCg()
        Dim strText, strTemp1, strTemp3 As String
        Dim strChar, strCharAll As String
        Dim strCg(,) As String
        Dim strType(,) As String
        Dim bolFinded As Boolean
        Dim collTemp As Collection
        Dim bytCdp As Byte
        Dim bytKsl, bytWzcdp As Byte
        Dim intKsl, intWzcdp As Short
        Dim intTemp As Short
        Dim ie1, ia, ib, ic, ie, ig, ih, iq As Short
        Dim intCycd As Short
        Dim intLo As Short

        strTemp3 = ModSm.arrWordPz(0).word
        intTemp = Len(strTemp3)
        strText = ""
        collTemp = New Collection
        '先增加有词根的，然后再从字库中取字加入，注意判断重复
        For ia = 1 To intTemp
            ' Every substring is tried: ia is the start and ib the length. collTemp is keyed by
            ' the substring, so the first collection to match a text wins and later duplicates are
            ' skipped.
            For ib = 1 To intTemp - ia + 1
                strTemp1 = Mid(strTemp3, ia, ib)
                If ModSm.colYyqz.Contains(strTemp1) Then
                    If Not collTemp.Contains(strTemp1) Then
                        strCharAll = ia.ToString & "," & (ia + ib - 1).ToString
                        strChar = ModSm.colYyqz(strTemp1)
                        collTemp.Add(strCharAll & "-" & strChar, strTemp1)
                    End If
                End If
                If ModSm.colYycg.Contains(strTemp1) Then
                    If Not collTemp.Contains(strTemp1) Then
                        strCharAll = ia.ToString & "," & (ia + ib - 1).ToString
                        strChar = ModSm.colYycg(strTemp1)
                        collTemp.Add(strCharAll & "-" & strChar, strTemp1)
                    End If
                ElseIf strTemp1 <> strTemp3 Then
                    ' colYyck0 is consulted only when colYycg had no match and the substring is
                    ' not the whole word, so the word itself never counts as its own piece.
                    If ModSm.colYyck0.Contains(strTemp1) Then
                        If Not collTemp.Contains(strTemp1) Then
                            strCharAll = ia.ToString & "," & (ia + ib - 1).ToString
                            strChar = ModSm.colYyck0(strTemp1)
                            collTemp.Add(strCharAll & "-" & strChar, strTemp1)
                        End If
                    End If
                End If
                '******从汉数字表中加入到集合中*******
                If ModSm.colYyhz.Contains(strTemp1) Then
                    If Not collTemp.Contains(strTemp1) Then
                        strCharAll = ia.ToString & "," & (ia + ib - 1).ToString
                        strChar = ModSm.colYyhz(strTemp1)
                        collTemp.Add(strCharAll & "-" & strChar, strTemp1)
                    End If
                End If
            Next
        Next

        intCycd = collTemp.Count
        ' Row layout is 0 start, 1 end, 2 first token of the entry (the padded key before its
        ' first space), and 3 the whole entry. One extra row at index intCycd is allocated beyond
        ' the found pieces.
        ReDim strCg(intCycd, 4) '0开始，1结束，2内容，3结合
        For ia = 0 To intCycd - 1
            strText = collTemp(ia + 1)
            strTemp1 = "," & Mid(strText, 1, Microsoft.VisualBasic.InStr(strText, "-") - 1) & ","
            strChar = Mid(strText, Microsoft.VisualBasic.InStr(strText, "-") + 1)
            strCg(ia, 0) = funGetString(strTemp1, ",", 1)
            strCg(ia, 1) = funGetString(strTemp1, ",", 2)
            Try
                ' With no space in the entry, InStr gives 0 and Mid with length -1 throws, so the
                ' Catch takes the whole entry.
                strCg(ia, 2) = Mid(strChar, 1, Microsoft.VisualBasic.InStr(strChar, " ") - 1)
            Catch myErr As Exception
                strCg(ia, 2) = Mid(strChar, 1)
            End Try
            strCg(ia, 3) = strChar
        Next

        '******从前到后查找第一个单一覆盖的词根*****
        strText = ""
        ' Scans the interior positions 2..n-1. A position counts in bytCdp when no piece covers
        ' it. Positions stored as strings are compared numerically through VB's conversion.
        For ia = 2 To intTemp - 1
            bolFinded = False
            For ib = 0 To intCycd - 1
                If ia >= strCg(ib, 0) And ia <= strCg(ib, 1) Then
                    strText = Mid(strTemp3, ia, 1)
                    bytKsl = CByte(ia)
                    bytWzcdp = CByte(ia)
                    bolFinded = True
                    Exit For
                End If
            Next
            If bolFinded = False Then bytCdp = bytCdp + 1
        Next

        '***如果最多的一个，直接输出**
        If bytCdp = 1 Then
            ' When exactly one interior position is uncovered, the extra row gets the last covered
            ' single character that this scan found.
            strCg(intCycd, 0) = bytKsl
            strCg(intCycd, 1) = bytWzcdp
            strCg(intCycd, 2) = strText
            strCg(intCycd, 3) = Mid(strText & Space(15), 1, 15) & "翗娇风"
        End If

        '******去除相互覆盖,每处理过一个，重头再处理******
        If intCycd > 1 Then
            ' Two rounds of chain pruning. In the first pass, a piece not starting at 1 is dropped
            ' unless some live piece ends just before it. In the second pass, a piece not ending
            ' at n is dropped unless some live piece starts just after it. For example, in
            ' "unhappy", un(1-2), happy(3-7) and app(4-6) give app no piece ending at 3, so app is
            ' dropped.
            For intLo = 1 To 2
                For ia = 0 To intCycd - 1
                    If strCg(ia, 2) <> "" Then
                        bytKsl = CByte(strCg(ia, 0))
                        bolFinded = False
                        If bytKsl <> 1 Then
                            For ib = 0 To intCycd - 1
                                bytWzcdp = CByte(strCg(ib, 1))
                                If bytWzcdp + 1 = bytKsl And strCg(ib, 2) <> "" Then
                                    bolFinded = True
                                    Exit For
                                End If
                            Next
                            If bolFinded = False Then
                                strCg(ia, 2) = ""
                            End If
                        End If
                    End If
                Next

                For ic = 0 To intCycd - 1
                    If strCg(ic, 2) <> "" Then
                        bytWzcdp = CByte(strCg(ic, 1))
                        bolFinded = False
                        If bytWzcdp <> intTemp Then
                            For ie = 0 To intCycd - 1
                                bytKsl = CByte(strCg(ie, 0))
                                If bytKsl = (bytWzcdp + 1) And strCg(ie, 2) <> "" Then
                                    bolFinded = True
                                    Exit For
                                End If
                            Next
                            If bolFinded = False Then
                                strCg(ic, 2) = ""
                            End If
                        End If
                    End If
                Next
            Next
            '*****去除相互覆盖属于多个区中的*******
            For ig = 0 To intCycd - 1
                ' For each live piece in index order, any other live piece lying inside it, or
                ' starting strictly inside it, is cleared. Earlier survivors therefore win ties.
                If strCg(ig, 2) <> "" Then
                    intKsl = CShort(strCg(ig, 0))
                    intWzcdp = CShort(strCg(ig, 1))
                    For ih = 0 To intCycd - 1
                        If ih <> ig Then
                            If strCg(ih, 2) <> "" Then
                                ia = CShort(strCg(ih, 0))
                                ib = CShort(strCg(ih, 1))
                                ' ia and ib are reused here to hold the other piece's start and
                                ' end.
                                If (ia >= intKsl And ib <= intWzcdp) Or (ia > intKsl And ia <= intWzcdp) Then
                                    strCg(ih, 2) = ""
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            '******再处理3,3->5一次只处理一块*******
            For ic = 0 To intCycd - 1
                ' After overlap removal, one more start-chain pass and one more end-chain pass
                ' drop pieces left without a neighbour.
                If strCg(ic, 2) <> "" Then
                    bytKsl = CByte(strCg(ic, 0))
                    bolFinded = False
                    If bytKsl <> 1 Then
                        For ib = 0 To intCycd - 1
                            bytWzcdp = CByte(strCg(ib, 1))
                            If bytWzcdp + 1 = bytKsl And strCg(ib, 2) <> "" Then
                                bolFinded = True
                                Exit For
                            End If
                        Next
                        If bolFinded = False Then
                            strCg(ic, 2) = ""
                        End If
                    End If
                End If
            Next
            '******再处理6,7->8，9->10一次只处理一块*******
            For ic = 0 To intCycd - 1
                If strCg(ic, 2) <> "" Then
                    bytWzcdp = CByte(strCg(ic, 1))
                    bolFinded = False
                    If bytWzcdp <> intTemp Then
                        For ie = 0 To intCycd - 1
                            bytKsl = CByte(strCg(ie, 0))
                            If bytKsl = (bytWzcdp + 1) And strCg(ie, 2) <> "" Then
                                bolFinded = True
                                Exit For
                            End If
                        Next
                        If bolFinded = False Then
                            strCg(ic, 2) = ""
                        End If
                    End If
                End If
            Next
            '**********参加运算的词多于一个,**********计算未被覆盖的
            strText = ""
            ' Survivors are copied in order. Their text lengths must add up to the word length, or
            ' iq is set to 0 and no split is kept. For example, "un" + "happy" is 7, which matches
            ' "unhappy".
            ReDim strType(intCycd - 1, 1)
            iq = 0
            For ic = 0 To intCycd - 1
                If strCg(ic, 2) <> "" Then
                    strText = strText + strCg(ic, 2)
                    strType(iq, 0) = strCg(ic, 2)
                    strType(iq, 1) = strCg(ic, 3)
                    iq = iq + 1
                End If
            Next
            If Len(strText) <> Len(strTemp3) Then
                iq = 0
            End If
            '排列处理后的字符串
            strTemp3 = "+"
            ' strTemp3 collects the bare pieces between "+" signs. strText collects each piece
            ' padded to 15, followed by its meaning after funStringJm mode 2, also separated by
            ' "+".
            strText = "+"
            intCycd = 0
            For ia = 0 To iq - 1
                If strType(ia, 0) <> "" Then
                    strTemp3 = strTemp3 + strType(ia, 0) + "+"
                    strTemp1 = strType(ia, 1)
                    intLo = InStr(strTemp1, " ")
                    ' The meaning is everything after the first space in the stored entry, which
                    ' skips the padded key.
                    strTemp1 = Trim(Mid(strTemp1, intLo))
                    strTemp1 = funStringJm(2, strTemp1)
                    strText = strText + Mid(strType(ia, 0) + Space(15), 1, 15) + strTemp1 + "+"
                    intCycd = intCycd + 1
                End If
            Next

            If intCycd > 0 Then
                ' ReDim Preserve keeps slots 0..2. Slot 3 gets a 50-dash separator line, and slots
                ' 4 onward get one line per piece.
                ReDim Preserve ModSm.arrWordPz(2 + intCycd + 1)
                ModSm.arrWordPz(3).word = StrDup(50, "-")
                For ie1 = 1 To intCycd
                    strChar = funGetString(strText, "+", ie1)
                    ModSm.arrWordPz(3 + ie1).word = strChar
                Next
            Else
                ' No surviving piece, or fewer than two candidates, leaves the word whole but
                ' still wrapped in "+".
                strTemp3 = "+" + ModSm.arrWordPz(0).word + "+"
            End If
        Else
            strTemp3 = "+" + ModSm.arrWordPz(0).word + "+"
        End If
        ' arrWordPz(0).word is overwritten in place, so a second call would search the "+"-wrapped
        ' text.
        ModSm.arrWordPz(0).word = strTemp3
    End Sub
End Module
