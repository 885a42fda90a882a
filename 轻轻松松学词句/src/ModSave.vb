' Saves whatever the form myQcmd is currently editing, chosen by the shared strDoType. The day
' planner and class timetable are written from the grid to Unicode text files under
' strDicAppl\data, and the wallpaper offset goes to a config entry. Line times, word times,
' background tags and foreground tags are rewritten into the song's UTF-8 lyric text file, after a
' bak_ copy of that file is made. Word, sound, background and foreground settings are serialised
' from the shared Pz arrays into slash-delimited strings and stored in the hybj0 or yybj0 Access
' table. A successful save shows a status message and sets intCdlTime to 0.
Imports System.IO
Imports System.Data.OleDb
Module ModSave
    ''' <summary>
    ''' Takes no arguments and returns nothing. Its input is shared state (strDoType, strSql,
    ''' strDicAppl, strDicTemp, intcmID and the Pz arrays) plus the myQcmd controls. Its output is
    ''' files, database rows and the status text.
    ''' </summary>
    Friend Sub subSaveEdit()
        Dim i As Short
        Dim intID As Short
        Dim j, k, z, m As Short
        Dim adapter As OleDbDataAdapter
        Dim command As OleDbCommand
        Dim strCn, strSqla As String
        Dim objCnWz As OleDbConnection
        Dim strMs As DataSet
        Dim objWz As DataView
        Dim strTabl As String
        Dim strTimeKl As String
        Dim strMc As String
        Dim strT As String
        Dim strC As String
        Dim boolShujk As Boolean
        '保存日程表
        If strDoType = "工具-日程表" Then
            ' Clearing the current cell ends any edit in progress, so the value the user was still
            ' typing is in the grid before it is read.
            myQcmd.DataGridView1.CurrentCell = Nothing
            Dim writerRc As StreamWriter
            ' Passing False overwrites the whole file. Each kept row becomes "name： text", joined
            ' by a full-width colon and a space.
            writerRc = New StreamWriter(strDicAppl & "\data\dataTable.txt", False, System.Text.Encoding.Unicode)
            z = myQcmd.DataGridView1.RowCount
            For i = 0 To z - 1
                strMc = myQcmd.DataGridView1.Rows(i).Cells(0).Value
                strT = myQcmd.DataGridView1.Rows(i).Cells(1).Value
                ' Comparing a string to Nothing is also true for an empty string, so a row is
                ' written only when both its first and second cells hold text.
                If Not (strMc = Nothing) And Not (strT = Nothing) Then
                    writerRc.WriteLine(strMc & "： " & strT)
                End If
            Next
            writerRc.Close()
            writerRc = Nothing
            myQcmd.提示Status.Text = "提示：日程表保存成功！"
            intCdlTime = 0
            '保存课程表
        ElseIf strDoType = "工具-课程表" Then
            myQcmd.DataGridView1.CurrentCell = Nothing
            Dim writerKc As StreamWriter
            ' The timetable file is also Unicode and is fully replaced. Each row is written as one
            ' comma-wrapped line.
            writerKc = New StreamWriter(strDicAppl & "\data\classTable.txt", False, System.Text.Encoding.Unicode)
            z = myQcmd.DataGridView1.RowCount
            m = myQcmd.DataGridView1.ColumnCount
            For i = 0 To z - 1
                ' Each row starts with a comma, and every cell adds its text and a comma. Empty
                ' cells become a single space, so cells "语文", empty and "数学" give ",语文, ,数学,".
                strC = ","
                For k = 0 To m - 1
                    strT = myQcmd.DataGridView1.Rows(i).Cells(k).Value
                    If strT Is Nothing Then strT = " "
                    strC = strC & strT & ","
                Next
                ' Every cell adds at least a space and a comma, so this check skips a row only
                ' when the grid has no columns.
                If Not (strC = ",") Then
                    writerKc.WriteLine(strC)
                End If
            Next
            writerKc.Close()
            writerKc = Nothing
            myQcmd.提示Status.Text = "提示：课程表保存成功！"
            intCdlTime = 0
            '保存壁纸布局
        ElseIf strDoType = "学习-调整壁纸布局" Then
            strT = myQcmd.TextBox1.Text
            ' Val reads only the leading number, so the layout is saved only when the x part is
            ' positive and a comma follows it.
            j = InStr(strT, ",")
            If Val(strT) > 0 And j > 0 Then
                Dim xx As Double = Val(Mid(strT, 1, j - 1))
                Dim yy As Double = Val(Mid(strT, j + 1))
                Dim intW, intH As Integer
                intW = Screen.PrimaryScreen.Bounds.Width
                intH = Screen.PrimaryScreen.Bounds.Height
                Dim x0, y0 As Single
                ' The typed offset is scaled by the primary screen size relative to WIDTH0 and
                ' HEIGHT0, then truncated. For example, xx 300 on a 1920-wide screen with WIDTH0
                ' of 1280 gives Int(450) = 450.
                x0 = Int(xx * intW / WIDTH0)
                y0 = Int(yy * intH / HEIGHT0)
                strT = x0.ToString & "," & y0.ToString
                ' The scaled pair, as "x,y", is handed to subModifConfig with index 5.
                subModifConfig(strT, 5)
                myQcmd.Label1.Text = ""
                myQcmd.提示Status.Text = "提示：壁纸布局数据保存成功！"
                intCdlTime = 0
            End If
            '保存音乐歌词行序
        ElseIf strDoType = "编辑-歌词-行序" Then
            Dim strwjm, strwj, strbfw, strwj1 As String
            ' The lyric file is found from the player's URL. For an http URL, the file name after
            ' the last "/" loses its last four characters and goes under strDicTemp\music as .txt.
            ' For a local path, the last four characters are swapped for .txt, so "D:\songs\a.mp3"
            ' becomes "D:\songs\a.txt".
            strwjm = myQcmd.AWMP.URL
            If InStr(strwjm, "http://") > 0 Then
                j = InStrRev(strwjm, "/")
                strwj = Mid(strwjm, j + 1)
                strwjm = strDicTemp & "\music\" & Mid(strwj, 1, Len(strwj) - 4) & ".txt"
            Else
                j = InStrRev(strwjm, "\")
                strwj = Mid(strwjm, j + 1)
                strwjm = Mid(strwjm, 1, Len(strwjm) - 4) & ".txt"
            End If
            ' The path is split at position j into folder strC and name strT, and the copy goes to
            ' strC & "bak_" & strT. The True argument overwrites any earlier backup.
            j = funRat(strwjm, "\")
            strT = Mid(strwjm, j + 1)
            strC = Mid(strwjm, 1, j)
            strwj1 = strC & "bak_" & strT
            System.IO.File.Copy(strwjm, strwj1, True)
            Dim geci() As String
            ' The lines must be read into geci before the StreamWriter below opens the same file
            ' with append False, because that open truncates it.
            geci = funReadFileToArray(strwjm, geci)
            Dim writerYy As StreamWriter
            writerYy = New StreamWriter(strwjm, False, System.Text.Encoding.UTF8)
            dim intsj=Ubound(arrSoundPz,1)
            ' One output line is written per arrSoundPz entry. The grid and geci must each have at
            ' least UBound+1 rows, or indexing them throws, and any lyric lines beyond that count
            ' are not written back.
            For i = 0 To intsj
                Dim strL, strBfJs, strJs As String
                strL = ""
                strBfJs = ""
                strJs = ""
                ' The trimmed time from grid column 0 is stored back into arrSoundPz, so the
                ' in-memory data matches the file.
                arrSoundPz(i).startTime = Trim(myQcmd.DataGridView1.Rows(i).Cells(0).Value)
                strBfJs = "[" & arrSoundPz(i).startTime & "]"
                strL = geci(i)
                j = InStr(strL, "[")
                k = InStr(strL, "]")
                ' j*k is positive only when both "[" and "]" are found. The first [..] span is
                ' then replaced, so "[00:05]hello" with a grid time of 00:07 becomes
                ' "[00:07]hello". Without brackets, the new tag is put in front.
                If j * k > 0 Then
                    strJs = Mid(strL, j, k - j + 1)
                    strBfw = Replace(strL, strJs, strBfJs, 1, -1, vbBinaryCompare)
                Else
                    strBfw = strBfJs & strL
                End If
                writerYy.WriteLine(strBfw)
            Next
            ' When the shared strSql starts with 简介, it is appended as the file's final line.
            If Mid(strSql, 1, 2) = "简介" Then writerYy.WriteLine(strSql)
            writerYy.Close()
            writerYy = Nothing
            myQcmd.提示Status.Text = "提示：歌词行序数据保存成功！"
            intCdlTime = 0
            '保存音乐歌词字序
        ElseIf strDoType = "编辑-歌词-字序" Then
            Dim strBfJsq, strbfw, strwjm, strwj, strwj1 As String
            strwjm = myQcmd.AWMP.URL
            If InStr(strwjm, "http://") > 0 Then
                j = InStrRev(strwjm, "/")
                strwj = Mid(strwjm, j + 1)
                strwjm = strDicTemp & "\music\" & Mid(strwj, 1, Len(strwj) - 4) & ".txt"
            Else
                j = InStrRev(strwjm, "\")
                strwj = Mid(strwjm, j + 1)
                strwjm = Mid(strwjm, 1, Len(strwjm) - 4) & ".txt"
            End If
            j = funRat(strwjm, "\")
            strT = Mid(strwjm, j + 1)
            strC = Mid(strwjm, 1, j)
            strwj1 = strC & "bak_" & strT
            System.IO.File.Copy(strwjm, strwj1, True)
            Dim geci() As String
            geci = funReadFileToArray(strwjm, geci)
            Dim writerYy As StreamWriter
            writerYy = New StreamWriter(strwjm, False, System.Text.Encoding.UTF8)
            dim intsj=Ubound(arrSoundPz,1)
            ' Word timing is read from the even-numbered grid columns, starting at column 2.
            z = myQcmd.DataGridView1.ColumnCount
            Dim strStr As String = Nothing
            For i = 0 To intsj
                strC = Nothing
                j = 0
                ' For each row, the values in cells 2, 4, 6 and so on are concatenated into strC
                ' and summed into j. Reading stops once the following odd cell is empty or the row
                ' ends.
                For k = 2 To z Step 2
                    strStr = myQcmd.DataGridView1.Rows(i).Cells(k).Value
                    If Not (strStr = Nothing) Then
                        strC = strC & strStr.ToString
                        ' Adding the string to the Short j relies on VB's implicit numeric
                        ' conversion, so a non-numeric cell throws here.
                        j = j + strStr
                    End If
                    If k + 1 >= z OrElse myQcmd.DataGridView1.Rows(i).Cells(k + 1).Value = Nothing Then Exit For
                Next
                If Not (strStr = Nothing) Then
                    ' Right("0" & j, 2) keeps two digits, so cells "2" and "3" give "23,05". A sum
                    ' of 123 keeps only "23". If the last cell read was empty, the entry's earlier
                    ' WordTime is left unchanged.
                    arrSoundPz(i).WordTime = strC & "," & Right("0" & j.ToString, 2)
                End If
            Next
            For i = 0 To intsj
                Dim strL, strBfJs, strJs As String
                strL = ""
                strBfJs = ""
                strJs = ""
                ' The tag written here is "(WordTime)". If the line has no (..) tag, it goes
                ' right after the [..] tag, so "[00:12]hello" becomes "[00:12](11111,05)hello".
                ' With no tags at all, it is put in front.
                strBfJsq = "(" & arrSoundPz(i).WordTime & ")"
                strL = geci(i)
                j = InStr(strL, "(")
                k = InStr(strL, ")")
                ' An existing (..) span is replaced in place. If the line has no parentheses, the
                ' [..] check below decides where the new tag goes.
                If j * k > 0 Then
                    strJs = Mid(strL, j, k - j + 1)
                    strBfw = Replace(strL, strJs, strBfJsq, 1, -1, vbBinaryCompare)
                Else
                    j = InStr(strL, "[")
                    k = InStr(strL, "]")
                    If j * k > 0 Then
                        strT = Mid(strL, 1, k)
                        strC = Mid(strL, k + 1)
                        strbfw = strT & strBfJsq & strC
                    Else
                        strbfw = strBfJsq & strL
                    End If
                End If
                writerYy.WriteLine(strBfw)
            Next
            If Mid(strSql, 1, 2) = "简介" Then writerYy.WriteLine(strSql)
            writerYy.Close()
            writerYy = Nothing
            myQcmd.提示Status.Text = "提示：歌词字序数据保存成功！"
            intCdlTime = 0
            '保存音乐歌词背景
        ElseIf strDoType = "编辑-歌词-音乐背景" Then
            Dim strwjm, strwj, strwj1, strbfw, strStr As String
            strwjm = myQcmd.AWMP.URL
            If InStr(strwjm, "http://") > 0 Then
                j = InStrRev(strwjm, "/")
                strwj = Mid(strwjm, j + 1)
                strwjm = strDicTemp & "\music\" & Mid(strwj, 1, Len(strwj) - 4) & ".txt"
            Else
                j = InStrRev(strwjm, "\")
                strwj = Mid(strwjm, j + 1)
                strwjm = Mid(strwjm, 1, Len(strwjm) - 4) & ".txt"
            End If
            ' The same bak_ backup is made here, but the split point comes from InStrRev on the
            ' last backslash.
            j = InStrRev(strwjm, "\")
            strT = Mid(strwjm, j + 1)
            strC = Mid(strwjm, 1, j)
            strwj1 = strC & "bak_" & strT
            System.IO.File.Copy(strwjm, strwj1, True)
            Dim echobgpz() As String
            ' The file is read into echobgpz before the writer truncates it. Each line i is
            ' matched to arrSoundPz(i) and arrBackPz(i).
            echobgpz = funReadFileToArray(strwjm, echobgpz)
            Dim writerYy As StreamWriter
            writerYy = New StreamWriter(strwjm, False, System.Text.Encoding.UTF8)
            Dim intsj As Integer = Ubound(arrSoundPz, 1)
            For i = 0 To intsj
                Dim strL, strBfJs, strJs, str8 As String
                str8 = echobgpz(i)
                strJs = ""
                strBfJs = ""
                strbfw = ""
                ' When the entry has no image name, strBfJs stays empty. Any existing {|..} tag on
                ' that line is then replaced by nothing, which removes it.
                If Not (arrBackPz(i).name = Nothing) Then
                    strStr = arrBackPz(i).name
                    ' If funSysImage returns a value for the name, that value is written in place
                    ' of the raw name.
                    strL = funSysImage(strStr)
                    If Not (strL = Nothing) Then strStr = strL
                    ' The tag layout is {|name|inWay|Effect|R,G,B|R,G,B|jbWay|tcWay|}, with the
                    ' two colours written as decimal RGB triples.
                    strBfJs = "{|" & strStr & "|" & arrBackPz(i).inWay & "|" & arrBackPz(i).Effect & "|" & arrBackPz(i).color1.R.ToString & "," & arrBackPz(i).color1.G.ToString & "," & arrBackPz(i).color1.B.ToString & "|" & arrBackPz(i).color2.R.ToString & "," & arrBackPz(i).color2.G.ToString & "," & arrBackPz(i).color2.B.ToString & "|" & arrBackPz(i).jbWay & "|" & arrBackPz(i).tcWay & "|}"
                End If
                j = InStr(str8, "{|")
                k = InStr(str8, "}")
                ' The text from "{|" to the first "}" is replaced. If there is no background tag
                ' but a foreground "<|..>" tag exists, the new tag is inserted just before it.
                ' Otherwise it is appended at the end of the line.
                If j * k > 0 Then
                    strJs = Mid(str8, j, k - j + 1)
                    strbfw = Replace(str8, strJs, strBfJs, 1, -1, vbBinaryCompare)
                Else
                    j = InStr(str8, "<|")
                    k = InStr(str8, ">")
                    If j * k > 0 Then
                        strT = Mid(str8, 1, j - 1)
                        strC = Mid(str8, j)
                        strbfw = strT & strBfJs & strC
                    Else
                        strbfw = str8 & strBfJs
                    End If
                End If
                writerYy.WriteLine(strbfw)
            Next
            If Mid(strSql, 1, 2) = "简介" Then writerYy.WriteLine(strSql)
            writerYy.Close()
            writerYy = Nothing
            myQcmd.提示Status.Text = "提示：歌词背景数据保存成功！"
            intCdlTime = 0
            '保存音乐歌词前景
        ElseIf strDoType = "编辑-歌词-音乐前景" Then
            Dim strwjm, strwj, strwj1, strbfw, strStr As String
            strwjm = myQcmd.AWMP.URL
            If InStr(strwjm, "http://") > 0 Then
                j = InStrRev(strwjm, "/")
                strwj = Mid(strwjm, j + 1)
                strwjm = strDicTemp & "\music\" & Mid(strwj, 1, Len(strwj) - 4) & ".txt"
            Else
                j = InStrRev(strwjm, "\")
                strwj = Mid(strwjm, j + 1)
                strwjm = Mid(strwjm, 1, Len(strwjm) - 4) & ".txt"
            End If
            j = funRat(strwjm, "\")
            strT = Mid(strwjm, j + 1)
            strC = Mid(strwjm, 1, j)
            strwj1 = strC & "bak_" & strT
            System.IO.File.Copy(strwjm, strwj1, True)
            Dim echoqjpz() As String
            ' The lines are read before the writer truncates the file. Lines are paired with
            ' arrFronPz by index, as in the background case.
            echoqjpz = funReadFileToArray(strwjm, echoqjpz)
            Dim writerYy As StreamWriter
            writerYy = New StreamWriter(strwjm, False, System.Text.Encoding.UTF8)
            Dim intsj As Integer = Ubound(arrSoundPz, 1)
            For i = 0 To intsj
                Dim strL, strBfJs, strJs, str8 As String
                str8 = echoqjpz(i)
                strJs = ""
                strBfJs = ""
                If Not (arrFronPz(i).name = Nothing) Then
                    strStr = arrFronPz(i).name
                    strL = funSysImage(strStr)
                    If Not (strL = Nothing) Then strStr = strL
                    ' The "-T" suffix on the name records that gifShow is set.
                    If arrFronPz(i).gifShow Then strStr = strStr & "-T"
                    ' The tag layout is
                    ' <|name|inTime|inWay|x,y|sx,sy,sw,sh|w,h|rotAngle|transparency|>, where the
                    ' second group is souRect and the third is size.
                    strBfJs = "<|" & strStr & "|" & arrFronPz(i).inTime.ToString & "|" & arrFronPz(i).inWay & "|" & arrFronPz(i).location.X & "," & arrFronPz(i).location.Y & "|" & arrFronPz(i).souRect.X.ToString & "," & arrFronPz(i).souRect.Y.ToString & "," & arrFronPz(i).souRect.Width & "," & arrFronPz(i).souRect.Height & "|" & arrFronPz(i).size.Width.ToString & "," & arrFronPz(i).size.Height & "|" & arrFronPz(i).rotAngle & "|" & arrFronPz(i).transparency & "|>"
                End If
                j = InStr(str8, "<|")
                k = InStr(str8, ">")
                ' An existing span from "<|" to the first ">" is replaced, which also removes it
                ' when strBfJs is empty. Otherwise the tag is appended at the line end.
                If j * k > 0 Then
                    strJs = Mid(str8, j, k - j + 1)
                    strbfw = Replace(str8, strJs, strBfJs, 1, -1, vbBinaryCompare)
                Else
                    strbfw = str8 & strBfJs
                End If
                writerYy.WriteLine(strbfw)
            Next
            If Mid(strSql, 1, 2) = "简介" Then writerYy.WriteLine(strSql)
            writerYy.Close()
            writerYy = Nothing
            myQcmd.提示Status.Text = "提示：歌词前景数据保存成功！"
            intCdlTime = 0
        Else
            '基本设置表保存
            strTabl = ""
            ' The mode follows the menu: if the 汉语词句 item shows an image, the Chinese table hybj0
            ' keyed by numeric ID is used. Otherwise the English table yybj0 is keyed by the word
            ' in CM.
            If Not (myQcmd.汉语词句Menu.Image Is Nothing) Then
                strTimeKl = "文件-汉语词句"
            Else
                strTimeKl = "文件-英语词句"
            End If
            objWz = New DataView
            If strTimeKl = "文件-汉语词句" Then
                ' Val on intcmID gives the numeric ID, which is then concatenated straight into
                ' the SQL text.
                intID = Val(intcmID)
                strSql = "select ID from hybj0 where ID = " & intID
                ' The boolean from funDataJoin selects the path in each case below: True runs an
                ' UPDATE of the existing row, and False runs an INSERT of a new one.
                boolShujk = funDataJoin("hybj0.mdb", "hybj0", "YOUR_HYBJ0_DB_PASSWORD", 0, "QT")
                ' The connection points at the same mdb file under strDicTemp\data and uses the
                ' Jet 4.0 OLE DB provider.
                strCn = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = YOUR_HYBJ0_DB_PASSWORD;Data Source = " & strDicTemp & "\data\hybj0.mdb"
            Else
                ' SelectedIndex must not be -1 here, or indexing Items throws.
                strTabl = myQcmd.ListBoxLb.Items(myQcmd.ListBoxLb.SelectedIndex)
                ' Single quotes in the word are doubled so the literal in the lookup SQL stays
                ' valid.
                strSql = "select " & "CM" & " from yybj0 where " & "CM" & " = '" & Replace(strTabl, "'", "''") & "'"
                boolShujk = funDataJoin("yybj0.mdb", "yybj0", "YOUR_YYBJ0_DB_PASSWORD", 0, "QT")
                strCn = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = YOUR_YYBJ0_DB_PASSWORD;Data Source = " & strDicTemp & "\data\yybj0.mdb"
            End If
            strMs = New DataSet
            objCnWz = New OleDbConnection(strCn)
            Dim strPzc As String = Nothing
            Dim strPzFsBj As String
            Select Case strDoType
                '保存文字配置
                Case "编辑-文字"
                    ' One record is built per arrWordPz entry: |word|font,size|back R,G,B|front
                    ' R,G,B|x,y|inway|style|wzfx|w,h|.
                    z = UBound(arrWordPz)
                    For i = 0 To z
                        ' The first three entries store the literal word "nothing" instead of
                        ' their text.
                        If i >= 3 Then
                            strPzc = "|" & arrWordPz(i).word
                        Else
                            strPzc = "|" & "nothing"
                        End If
                        strPzc = strPzc & "|" & arrWordPz(i).font.Name & "," & arrWordPz(i).font.Size & "|" & arrWordPz(i).backColor.R & "," & arrWordPz(i).backColor.G & "," & arrWordPz(i).backColor.B & "|" & arrWordPz(i).fronColor.R & "," & arrWordPz(i).fronColor.G & "," & arrWordPz(i).fronColor.B & "|" & arrWordPz(i).location.X & "," & arrWordPz(i).location.Y & "|" & arrWordPz(i).inway & "|" & arrWordPz(i).style & "|" & arrWordPz(i).wzfx & "|" & arrWordPz(i).size.Width.ToString & "," & arrWordPz(i).size.Height.ToString & "|"
                        ' strPzFsBj starts as Nothing, and concatenating Nothing yields "". Two
                        ' records therefore become "/|a...|/|b...|" before the closing slash.
                        strPzFsBj = strPzFsBj & "/" & strPzc
                    Next
                    strPzFsBj = strPzFsBj & "/"
                    If boolShujk Then
                        Try
                            If strTimeKl = "文件-汉语词句" Then
                                ' Jet binds OleDb parameters by position, not by name. The value
                                ' added first fills the first placeholder (here @strPzc), and CM
                                ' is added second to match the WHERE clause.
                                strSqla = "update hybj0 set WZ = @strPzc where ( ID = " & intID & ")"
                            Else
                                strSqla = "update yybj0 set WZ = @strPzc where ( CM = @CM)"
                            End If
                            command = New OleDbCommand(strSqla, objCnWz)
                            command.Parameters.Add("WZ", OleDbType.Char).Value = strPzFsBj
                            command.Parameters(0).Value = strPzFsBj
                            If Not (strTimeKl = "文件-汉语词句") Then command.Parameters.Add("CM", OleDbType.Char).Value = strTabl
                            objCnWz.Open()
                            command.ExecuteNonQuery()
                            objCnWz.Close()
                            myQcmd.提示Status.Text = "提示：文字配置数据保存成功！"
                            intCdlTime = 0
                        Catch ex As Exception
                            MessageBox.Show("更新失败！", "错误提示", MessageBoxButtons.OK)
                        End Try
                    Else
                        If strTimeKl = "文件-汉语词句" Then
                            ' The insert fills only the key column and WZ; the other columns are
                            ' not set by this statement.
                            strSqla = "insert into " & "hybj0" & " " & "(ID,WZ)" & " values (@ID,@WZ)"
                        Else
                            strSqla = "insert into " & "yybj0" & " " & "(CM,WZ)" & " values (@CM,@WZ)"
                        End If
                        adapter = New OleDbDataAdapter(strSqla, objCnWz)
                        objCnWz.Open()
                        command = New OleDbCommand(strSqla, objCnWz)
                        If strTimeKl = "文件-汉语词句" Then
                            command.Parameters.Add("ID", OleDbType.Integer).Value = intID
                        Else
                            command.Parameters.Add("CM", OleDbType.Char).Value = strTabl
                        End If
                        command.Parameters.Add("WZ", OleDbType.Char).Value = strPzFsBj
                        Try
                            command.ExecuteNonQuery()
                            objCnWz.Close()
                            myQcmd.提示Status.Text = "提示：文字配置数据保存成功！"
                            intCdlTime = 0
                        Catch ex As Exception
                            MessageBox.Show("更新失败！", "错误提示", MessageBoxButtons.OK)
                        End Try
                    End If
                    '保存声音配置
                Case "编辑-声音"
                    z = UBound(arrSoundPz)
                    For i = 0 To z
                        ' Each sound record is |name|startTime|number|. Val keeps only the leading
                        ' number of each text field, so "12.5s" is stored as 12.5.
                        strPzc = "|" & arrSoundPz(i).name & "|" & Val(arrSoundPz(i).startTime).ToString & "|" & Val(arrSoundPz(i).number).ToString & "|"
                        strPzFsBj = strPzFsBj & "/" & strPzc
                    Next
                    strPzFsBj = strPzFsBj & "/"
                    If boolShujk Then
                        Try
                            ' Both the update and the insert in this case address hybj0 by ID,
                            ' whichever mode is selected.
                            strSqla = "update hybj0 set SY = @strPzc where ( ID = " & intID & ")"
                            command = New OleDbCommand(strSqla, objCnWz)
                            command.Parameters.Add("SY", OleDbType.Char).Value = strPzFsBj
                            command.Parameters(0).Value = strPzFsBj
                            objCnWz.Open()
                            command.ExecuteNonQuery()
                            objCnWz.Close()
                            myQcmd.提示Status.Text = "提示：声音配置数据保存成功！"
                            intCdlTime = 0
                        Catch ex As Exception
                            MessageBox.Show("更新失败！", "错误提示", MessageBoxButtons.OK)
                        End Try
                    Else
                        strSqla = "insert into hybj0 (ID,SY) values (@ID,@SY)"
                        adapter = New OleDbDataAdapter(strSqla, objCnWz)
                        objCnWz.Open()
                        command = New OleDbCommand(strSqla, objCnWz)
                        command.Parameters.Add("ID", OleDbType.Integer).Value = intID
                        command.Parameters.Add("SY", OleDbType.Char).Value = strPzFsBj
                        Try
                            command.ExecuteNonQuery()
                            objCnWz.Close()
                            myQcmd.提示Status.Text = "提示：声音配置数据保存成功！"
                            intCdlTime = 0
                        Catch ex As Exception
                            MessageBox.Show("更新失败！", "错误提示", MessageBoxButtons.OK)
                        End Try
                    End If
                    '保存背景配置
                Case "编辑-背景"
                    ' Only arrBackPz(0) is saved. If its name contains strDicTemp, slashes are
                    ' normalised and only the file name after the last backslash is kept, so
                    ' "…\img\a.jpg" becomes "a.jpg".
                    j = InStr(arrBackPz(0).name, strDicTemp)
                    If j > 0 Then
                        j = InStrRev(Replace(arrBackPz(0).name, "/", "\"), "\")
                        arrBackPz(0).name = Mid(arrBackPz(0).name, j + 1)
                    End If
                    ' The record is wrapped as /|name|inWay|Effect|R,G,B|R,G,B|jbWay|tcWay|/,
                    ' matching the layout of the lyric background tag without its braces.
                    strPzc = "/|" & arrBackPz(0).name & "|" & arrBackPz(0).inWay & "|" & arrBackPz(0).Effect & "|" & arrBackPz(0).color1.R.ToString & "," & arrBackPz(0).color1.G.ToString & "," & arrBackPz(0).color1.B.ToString & "|" & arrBackPz(0).color2.R.ToString & "," & arrBackPz(0).color2.G.ToString & "," & arrBackPz(0).color2.B.ToString & "|" & arrBackPz(0).jbWay & "|" & arrBackPz(0).tcWay & "|/"
                    If boolShujk Then
                        Try
                            If strTimeKl = "文件-汉语词句" Then
                                strSqla = "update hybj0 set BJ = @strPzc where ( ID = " & intID & ")"
                            Else
                                strSqla = "update yybj0 set BJ = @strPzc where ( CM = @CM)"
                            End If
                            objCnWz.Open()
                            command = New OleDbCommand(strSqla, objCnWz)
                            command.Parameters.Add("BJ", OleDbType.Char).Value = strPzc
                            command.Parameters(0).Value = strPzc
                            If Not (strTimeKl = "文件-汉语词句") Then command.Parameters.Add("CM", OleDbType.Char).Value = strTabl
                            command.ExecuteNonQuery()
                            objCnWz.Close()
                            myQcmd.提示Status.Text = "提示：背景配置数据保存成功！"
                            intCdlTime = 0
                        Catch ex As Exception
                            MessageBox.Show("更新失败！", "错误提示", MessageBoxButtons.OK)
                        End Try
                    Else
                        If strTimeKl = "文件-汉语词句" Then
                            ' A new row gets the background string in BJ and empty strings in WZ,
                            ' SY and QJ. Parameters are added in the same order as the column
                            ' list.
                            strSqla = "insert into " & "hybj0" & " " & "(ID,WZ,SY,BJ,QJ)" & " values (@ID,@WZ,@SY,@BJ,@QJ )"
                            command = New OleDbCommand(strSqla, objCnWz)
                            command.Parameters.Add("ID", OleDbType.Integer).Value = intID
                        Else
                            strSqla = "insert into " & "yybj0" & " " & "(CM,WZ,SY,BJ,QJ)" & " values (@CM,@WZ,@SY,@BJ,@QJ )"
                            command = New OleDbCommand(strSqla, objCnWz)
                            command.Parameters.Add("CM", OleDbType.Char).Value = strTabl
                        End If
                        command.Parameters.Add("WZ", OleDbType.Char).Value = ""
                        command.Parameters.Add("SY", OleDbType.Char).Value = ""
                        command.Parameters.Add("BJ", OleDbType.Char).Value = strPzc
                        command.Parameters.Add("QJ", OleDbType.Char).Value = ""
                        objCnWz.Open()
                        Try
                            command.ExecuteNonQuery()
                            objCnWz.Close()
                            myQcmd.提示Status.Text = "提示：背景配置数据保存成功！"
                            intCdlTime = 0
                        Catch ex As Exception
                            MessageBox.Show("更新失败！", "错误提示", MessageBoxButtons.OK)
                        End Try
                    End If
                    '保存前景配置
                Case "编辑-前景"
                    z = UBound(arrFronPz)
                    For i = 0 To z
                        ' Each foreground path under strDicTemp is cut to its file name. The cut
                        ' name is written back into arrFronPz, so it persists after the save.
                        j = InStr(arrFronPz(i).name, strDicTemp)
                        If j > 0 Then
                            j = InStrRev(Replace(arrFronPz(i).name, "/", "\"), "\")
                            arrFronPz(i).name = Mid(arrFronPz(i).name, j + 1)
                        End If
                        ' The "-T" suffix marks entries whose gifShow flag is set, as in the lyric
                        ' foreground tag.
                        If arrFronPz(i).gifShow Then
                            strPzc = "|" & arrFronPz(i).name & "-T"
                        Else
                            strPzc = "|" & arrFronPz(i).name
                        End If
                        strPzc = strPzc & "|" & arrFronPz(i).inTime.ToString & "|" & arrFronPz(i).inWay
                        strPzc = strPzc & "|" & arrFronPz(i).location.X.ToString & "," & arrFronPz(i).location.Y.ToString
                        strPzc = strPzc & "|" & arrFronPz(i).souRect.X.ToString & "," & arrFronPz(i).souRect.Y.ToString & "," & arrFronPz(i).souRect.Width.ToString & "," & arrFronPz(i).souRect.Height.ToString
                        strPzc = strPzc & "|" & arrFronPz(i).size.Width.ToString & "," & arrFronPz(i).size.Height.ToString & "|" & arrFronPz(i).rotAngle
                        strPzc = strPzc & "|" & arrFronPz(i).transparency & "|"
                        strPzFsBj = strPzFsBj & "/" & strPzc
                    Next
                    strPzFsBj = strPzFsBj & "/"
                    If boolShujk Then
                        If strTimeKl = "文件-汉语词句" Then
                            strSqla = "update hybj0 set QJ = @strPzc where ( ID = " & intID & ")"
                        Else
                            ' Here the update names its placeholder @QJ, while the Chinese update
                            ' uses @strPzc. Because binding is positional, both take the first
                            ' parameter added.
                            strSqla = "update yybj0 set QJ = @QJ where ( CM = @CM)"
                        End If
                        Try
                            command = New OleDbCommand(strSqla, objCnWz)
                            command.Parameters.Add("@QJ", OleDbType.Char).Value = strPzFsBj
                            If Not (strTimeKl = "文件-汉语词句") Then command.Parameters.Add("@CM", OleDbType.Char).Value = strTabl
                            objCnWz.Open()
                            command.ExecuteNonQuery()
                            objCnWz.Close()
                            myQcmd.提示Status.Text = "提示：前景配置数据保存成功！"
                            intCdlTime = 0
                        Catch ex As Exception
                            MessageBox.Show("更新失败！", "错误提示", MessageBoxButtons.OK)
                        End Try
                    Else
                        If strTimeKl = "文件-汉语词句" Then
                            strSqla = "insert into " & "hybj0" & " " & "(ID,QJ)" & " values (@ID,@QJ)"
                        Else
                            ' For English words, the insert supplies blank WZ, SY and BJ alongside
                            ' QJ. For Chinese, only ID and QJ are written.
                            strSqla = "insert into " & "yybj0" & " " & "(CM,WZ,SY,BJ,QJ)" & " values (@CM,@WZ,@SY,@BJ,@QJ )"
                        End If
                        Try
                            command = New OleDbCommand(strSqla, objCnWz)
                            If strTimeKl = "文件-汉语词句" Then
                                command.Parameters.Add("ID", OleDbType.Integer).Value = intID
                            Else
                                command.Parameters.Add("CM", OleDbType.Char).Value = strTabl
                                command.Parameters.Add("WZ", OleDbType.Char).Value = ""
                                command.Parameters.Add("SY", OleDbType.Char).Value = ""
                                command.Parameters.Add("BJ", OleDbType.Char).Value = ""
                            End If
                            command.Parameters.Add("QJ", OleDbType.Char).Value = strPzFsBj
                            objCnWz.Open()
                            command.ExecuteNonQuery()
                            objCnWz.Close()
                            myQcmd.提示Status.Text = "提示：前景配置数据保存成功！"
                            intCdlTime = 0
                        Catch ex As Exception
                            ' Unlike the other cases, this handler shows the exception's own
                            ' message.
                            MessageBox.Show(ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Try
                    End If
                ' Any other strDoType reaches here and saves nothing, although the mode lookup and
                ' funDataJoin above have already run.
                Case Else
            End Select
        End If
    End Sub
End Module
