Imports System.IO
Imports System.Text
Imports System.IO.Compression
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Environment
Imports System.Security.Cryptography
Imports System.Management
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Net

''' <summary>
''' Shared helper module for the rest of the program. It exchanges data with other code through
''' module-level variables such as strSql, strDicAppl, strDicTemp, myTableQt, myTableCm, arrFourCm,
''' colFourKey and strJqm, and through the main form myQcmd. Callers must set strSql before calling
''' funDataJoin, and must call funGetFourCm before funGetJlc.
''' </summary>
Module ModHs
#Region "模块变量"

    ''' <summary>
    ''' With cFanshi "Kill" this ends the first process whose name matches and then stops; with
    ''' "Found" it counts every match. It returns the count only in "Found" mode. In "Kill" mode the
    ''' result stays at its default of 0.
    ''' </summary>
    Function funKillProcess(ByVal cProcessName As String, ByVal cFanshi As String) As Integer
        Dim cp As Process
        Dim cProcess As Process() = Process.GetProcesses()
        For Each cp In cProcess
            ' The name is compared without any ".exe" suffix, because Process.ProcessName never
            ' includes one.
            If cp.ProcessName = cProcessName Then

                Select Case cFanshi
                    Case "Kill"
                        ' The process is fetched again by Id to get a fresh handle. If Kill
                        ' throws, for example because the process has already exited or access is
                        ' denied, the empty Catch lets the loop go on to the next match.
                        Dim myclose As Process = Process.GetProcessById(cp.Id)
                        Try
                            myclose.Kill()
                            myclose.Close()
                            ' The loop ends only after a kill succeeds, so at most one process is
                            ' ended per call.
                            Exit For
                        Catch ex As Exception
                        End Try
                    Case "Found"
                        funKillProcess = funKillProcess + 1
                End Select
            End If
        Next
        If cFanshi = "Found" Then
            funKillProcess = funKillProcess
        End If
    End Function
    ''' <summary>
    ''' Deletes the folder and everything beneath it, and reports success or the exception message
    ''' in a message box instead of returning a status.
    ''' </summary>
    Function funDeleDirFile(ByVal strDir As String)
        Try
            ' The True argument makes the delete recursive; a missing folder throws and is
            ' reported through the Catch.
            System.IO.Directory.Delete(strDir, True)
            MessageBox.Show("删除操作成功！", "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' The argument is treated as a folder path. A file path fails the Directory.Exists test, so
    ''' nothing is deleted. The result is always Nothing.
    ''' </summary>
    Public Function funDeleteFile(ByVal cDirectName As String) As String   '删除文件，例如：f:\xy\sf.txt
        Dim dInfo As IO.DirectoryInfo
        If IO.Directory.Exists(cDirectName) Then
            dInfo = New IO.DirectoryInfo(cDirectName)
            ' GetFiles without options returns only files directly in the folder, so subfolders
            ' and their files are left alone.
            Dim fileInfos As IO.FileInfo() = dInfo.GetFiles
            Dim fileInfo As IO.FileInfo
            For Each fileInfo In fileInfos
                ' Each file is deleted in its own Try, so a locked or read-only file is skipped
                ' and the rest are still deleted.
                Try
                    IO.File.Delete(fileInfo.FullName)
                Catch ex As Exception
                End Try
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Gzip-compresses strFile into folder strDir and keeps the original file name with no .gz
    ''' suffix. It returns False when the source is missing or any step throws, and shows the error
    ''' first in that case.
    ''' </summary>
    Public Function funGzipCompress(ByVal strFile As String, ByVal strDir As String) As Boolean

        Dim cFileIn As String = strFile
        ' No separator is added, so strDir must end with a backslash. Example: strFile
        ' "f:\xy\sf.txt" gives funRat = 6, and Mid from 7 gives "sf.txt". A source without a
        ' backslash gives funRat = 0 and keeps the whole name.
        Dim cFileOut As String = strDir & Mid(strFile, funRat(strFile, "\") + 1)

        If Not File.Exists(cFileIn) Then
            Return False
        End If

        Dim inStream As FileStream = Nothing
        Dim outStream As FileStream = Nothing
        Dim gzipStream As GZipStream = Nothing

        Try
            ' The source is opened with FileShare.Read. If strDir is the source's own folder,
            ' creating the output at the same path fails, and the call ends in the Catch with
            ' False.
            inStream = New FileStream(cFileIn, FileMode.Open, FileAccess.Read, FileShare.Read)

            ' The whole file is read into one buffer, so its length must fit in an Integer.
            Dim bytform1(CInt(inStream.Length) - 1) As Byte
            inStream.Read(bytform1, 0, bytform1.Length)

            outStream = New FileStream(cFileOut, FileMode.Create, FileAccess.Write)
            ' leaveOpen True keeps outStream open when the gzip stream is closed, so each stream
            ' can be closed separately in Finally.
            gzipStream = New GZipStream(outStream, CompressionMode.Compress, True)

            gzipStream.Write(bytform1, 0, bytform1.Length)

            ' Return inside Try still runs Finally, and Finally is what writes the compressed data
            ' to disk.
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Finally
            If inStream IsNot Nothing Then inStream.Close()
            ' The gzip stream must be closed before outStream. Closing it flushes the last
            ' compressed block into outStream, and that stream must still be open at that point.
            If gzipStream IsNot Nothing Then gzipStream.Close()
            If outStream IsNot Nothing Then outStream.Close()
        End Try

    End Function
    ''' <summary>
    ''' Reverses funGzipCompress and writes the decompressed bytes to strDir plus the source file
    ''' name. As with compression, strDir must end with a backslash.
    ''' </summary>
    Public Function funGzipUnCompress(ByVal strFile As String, ByVal strDir As String) As Boolean

        Dim cFileIn As String = strFile
        Dim cFileOut As String = strDir & Mid(strFile, funRat(strFile, "\") + 1)

        If Not File.Exists(cFileIn) Then
            Return False
        End If

        Dim inStream As FileStream = Nothing
        Dim outStream As FileStream = Nothing
        Dim gzipStream As GZipStream = Nothing

        Try
            inStream = New FileStream(cFileIn, FileMode.Open)
            gzipStream = New GZipStream(inStream, CompressionMode.Decompress, True)

            ' A gzip file ends with the uncompressed length stored as four little-endian bytes.
            ' These are read here to size the buffer, and Position is then reset to 0 so that
            ' decompression starts at the header.
            Dim arrTemp() As Byte = New Byte(4) {}
            Dim ori As Integer = CInt(inStream.Length - 4)
            inStream.Position = ori
            inStream.Read(arrTemp, 0, 4)
            inStream.Position = 0
            Dim size As Integer = BitConverter.ToInt32(arrTemp, 0)
            ' The buffer holds size plus 101 bytes. For an original of 1000 bytes, buf has 1101
            ' bytes, so the last 100-byte read, which can start at offset 1000, still fits.
            Dim buf As Byte() = New Byte(size + 100) {}
            Dim positions As Integer = 0
            Dim tln As Integer = 0
            ' The stream is decompressed in chunks of up to 100 bytes. positions and tln always
            ' advance together, and the loop ends when Read returns 0.
            Dim l As Integer = gzipStream.Read(buf, positions, 100)

            While l <> 0
                positions += l
                tln += l
                l = gzipStream.Read(buf, positions, 100)
            End While

            outStream = New FileStream(cFileOut, FileMode.Create)
            ' Only the tln bytes actually produced are written, not the whole over-sized buffer.
            outStream.Write(buf, 0, tln)
            outStream.Flush()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Finally
            If inStream IsNot Nothing Then inStream.Close()
            If gzipStream IsNot Nothing Then gzipStream.Close()
            If outStream IsNot Nothing Then outStream.Close()
        End Try

    End Function
    ''' <summary>
    ''' Reads the first line of data\sycm0.db under strDicAppl as a number and stores it in
    ''' intCmTotalF and intCmTotalC. It returns intCmTotalF.
    ''' </summary>
    Function funGetSycm() As Integer
        Dim FileName As String = strDicAppl & "\data\sycm0.db"
        If File.Exists(FileName) Then
            Dim fs As New StreamReader(FileName)
            ' Val turns text that is not numeric into 0 and ignores anything after the leading
            ' digits.
            intCmTotalF = Val(fs.ReadLine)   '生成目录字序号，初始
            intCmTotalC = intCmTotalF
            fs.Close()
        Else
            ' When the file is missing, only intCmTotalF is reset; intCmTotalC keeps its earlier
            ' value.
            intCmTotalF = 0
        End If
        Return intCmTotalF
    End Function

    Function funFileDownload(ByVal cFileName As String, ByVal aArrayName As String) As String
        Return Nothing
    End Function
    ''' <summary>
    ''' Runs the query held in the module-level strSql, not in any parameter, against an Access
    ''' database in strDicTemp\data. It then loads the first result table into the CM or QT table
    ''' and row variables. It returns False on any failure.
    ''' </summary>
    Function funDataJoin(ByVal strSjkName As String, ByVal strTabName As String, _
                         ByVal strPass As String, ByVal intTableNo As Byte, ByVal strType As String) As Boolean
        Dim strData As String = strDicTemp & "\data\"
        Dim myDataComm As OleDbDataAdapter
        Dim strConn As String
        Dim myDataSet As DataSet
        Dim myConnDb As OleDbConnection
        Try
            myDataSet = New DataSet
            ' The Jet 4.0 provider opens a password-protected .mdb file. strSjkName is joined
            ' directly after the data folder path.
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Jet OLEDB:Database Password = " & strPass & ";" & _
                "Data Source = " & strData & strSjkName

            myConnDb = New OleDbConnection(strConn)
            myDataComm = New OleDbDataAdapter(strSql, myConnDb)
            ' Fill opens and closes the connection itself. The table is named strTabName, but
            ' later lines read Tables(0).
            myDataComm.Fill(myDataSet, strTabName)
            Select Case strType
                Case "CM"
                    ' On the first call the table variable can still be Nothing, so a failed Clear
                    ' is ignored.
                    Try
                        myTableCm.Rows.Clear()
                    Catch ex As Exception
                    End Try
                    myTableCm = myDataSet.Tables(0)
                    ' intTableNo must be a row that exists. An empty result with intTableNo 0
                    ' throws here, so the function returns False rather than handing back an empty
                    ' table.
                    myRowCm = myTableCm.Rows(intTableNo)
                    ' The executed SQL is copied into a text box on the main form.
                    myQcmd.TextBox1.Text = strSql
                Case "QT"
                    Try
                        myTableQt.Rows.Clear()
                    Catch ex As Exception
                    End Try
                    myTableQt = myDataSet.Tables(0)
                    myRowQt = myTableQt.Rows(intTableNo)
                Case Else
            End Select
            ' With any strType other than CM or QT, the data is loaded and discarded, but the
            ' function still returns True.
            myConnDb.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets the string and the mode number on [myclass].TextShifter and returns what GetStringJm
    ''' produces. funGetFourCm uses mode 1 on literal search text and mode 2 on values read from the
    ''' database.
    ''' </summary>
    Function funStringJm(ByVal n1 As Integer, ByVal cString As String) As String
        Dim iMyString As New [myclass].TextShifter
        iMyString.inString = cString
        iMyString.nNum = n1
        Return iMyString.GetStringJm
    End Function

    ''' <summary>
    ''' Passes the file name and target folder to [myclass].FileDecoder. It reports only whether
    ''' GetFileJm completed without throwing.
    ''' </summary>
    Function funFileJm(ByVal cFileName As String, ByVal cDirectory As String) As Boolean
        Dim iMyString As New [myclass].FileDecoder
        iMyString.inString = cFileName
        iMyString.cFileMbwz = cDirectory
        Try
            iMyString.GetFileJm()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '#####   获取本机上的某个qu品牌的计算机  硬件ＩＤ   并换成整数值
    Function funGetMachineId() As String
        Dim ls1 As Integer
        Dim ls2 As Integer
        Dim ls0 As Integer
        Dim lindex As String 'Variant
        Dim oMOC As Management.ManagementObjectCollection
        Dim oManageInfo As Management.ManagementObject
        Dim oMOS As ManagementObjectSearcher
        Dim oHardDisk As ManagementObject
        Dim lquery As UInt32
        ' This literal stays as the processor part if the WMI query fails or finds no processor.
        Dim strDeviceId As String = "oblalio"
        Dim strSerialNumber As String
        Dim strSignature As String
        Try
            With New ManagementClass("Win32_Processor")
                oMOC = .GetInstances
                ' When several processors are found, the last one's ProcessorId wins.
                For Each oManageInfo In oMOC
                    strDeviceId = oManageInfo.Properties("ProcessorId").Value.ToString
                Next
            End With
        Catch ex As Exception
        End Try

        strSerialNumber = ""
        Try
            oMOS = New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")
            For Each oHardDisk In oMOS.Get
                ' This takes the serial of the last physical medium. If the serial is null,
                ' ToString throws and the code moves to the Win32_DiskDrive fallback.
                strSerialNumber = oHardDisk("SerialNumber").ToString.Trim
            Next
        Catch ex As Exception
            ' The fallback uses the signature of the last disk drive. An exception here is not
            ' caught and reaches the caller.
            oMOS = New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            For Each oHardDisk In oMOS.Get
                lquery = oHardDisk("signature")
            Next
            strSerialNumber = lquery.ToString
        End Try
        ' The hash is the sum of the squares of each character's code over both strings. Example:
        ' a processor id of "AB" adds 65*65 + 66*66 = 8581.
        For ls2 = 1 To Len(strDeviceId)
            ls1 = Asc(Mid$(strDeviceId, ls2, 1))
            ls0 = ls0 + (ls1 * ls1)
        Next
        For ls2 = 1 To Len(strSerialNumber)
            ls1 = Asc(Mid$(strSerialNumber, ls2, 1))
            ls0 = ls0 + (ls1 * ls1)
        Next
        ' The constant keeps the result at 11 decimal digits for normal sums. With a sum of 8581
        ' the result is "98231396031". funImageReg and funImageRegRead depend on this length.
        Return CLng(ls0 + 98231387450).ToString
    End Function
    ''' <summary>
    ''' Lists the PNP device id of every video controller. Each one starts with a CRLF, so any
    ''' non-empty result begins with a line break. On a WMI error, whatever was collected so far is
    ''' returned.
    ''' </summary>
    Function funGetPNPDeviceID() As String
        Dim strGPU As String = ""
        Try
            Dim oMOS As ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_VideoController")
            For Each oHardDisk As ManagementObject In oMOS.Get

                strGPU = strGPU & vbCrLf & String.Format("PNPDeviceID: " & oHardDisk("PNPDeviceID").ToString)

            Next
        Catch ex As Exception
        End Try
        Return strGPU
    End Function
    Function funFileRar(ByVal strCom As String, ByVal strMbFile As String, ByVal strYsFile As String, ByVal strMbDic As String) As Boolean

        Dim returnValue As Integer
        ' Shell starts the fixed batch file hidden and returns at once, because Wait is False.
        ' returnValue receives the process id.
        returnValue = Shell("c:\program files\77.bat", AppWinStyle.Hide, False)
    End Function

    ''' <summary>
    ''' Returns the largest number (intWay 1) or the smallest positive number (any other intWay)
    ''' from a comma-separated list. Zeros and negative numbers are never chosen as the minimum, and
    ''' the minimum is 0 when no positive number exists.
    ''' </summary>
    Function funMaxMin(ByVal intWay As Integer, ByVal strNoC As String) As Integer  '返回一个序列中最大最小值  前后必带逗号1为最大0为最小
        Dim intMaxNo As Integer
        Dim intMaxOk As Boolean
        Dim i As Integer
        ' Commas are added at both ends so that every item sits between two commas, which is the
        ' form funGetString needs.
        strNoC = "," & strNoC & ","
        ' The item count is one less than the comma count. Example: "3,0,7" becomes ",3,0,7,",
        ' which has 4 commas and so 3 items.
        intMaxNo = funCountString(strNoC, ",") - 1
        Dim intMaxC(intMaxNo - 1) As Integer
        For i = 0 To intMaxNo - 1
            intMaxC(i) = Val(funGetString(strNoC, ",", i + 1))
        Next i
        ' After sorting in ascending order, "3,0,7" gives 0,3,7. The maximum is the last element,
        ' 7, and the minimum search below skips the 0 and returns 3.
        Array.Sort(intMaxC)
        Dim Maxx As Integer                                        '定义，循环中的变量的类型为整型
        If intWay = 1 Then
            funMaxMin = intMaxC(intMaxNo - 1)      '取出最大的，只有最后一个元素
        Else
            For Maxx = 0 To intMaxNo - 1
                ' The first positive value in sorted order is the smallest positive one. intMaxOk
                ' only marks that a negative was seen; the result stays 0 either way.
                If intMaxC(Maxx) > 0 Then
                    funMaxMin = intMaxC(Maxx)
                    Exit Function
                Else
                    If intMaxC(Maxx) <> 0 Then intMaxOk = True
                End If
            Next Maxx
            '整理成标准模式
            If intMaxOk = False Then funMaxMin = 0
        End If

    End Function
    ''' <summary>
    ''' Returns the 1-based position of the last occurrence of c2 in c1, ignoring trailing spaces,
    ''' or 0 if there is none. Example: funRat("f:\xy\sf.txt", "\") = 6.
    ''' </summary>
    Function funRat(ByVal c1 As String, ByVal c2 As String) As Integer
        Dim n, n2 As Integer
        ' Scanning starts at the last non-space character and moves left. Near the end, Mid
        ' returns fewer characters than c2, so those positions cannot match.
        n2 = Len(RTrim(c1))
        Dim c_sign As Integer = Len(c2)
        For n = n2 To 1 Step -1
            '1、先去右面，再取出与符号的长度一样的字符，检测是否与符号一样
            If Mid(c1, n, c_sign) = c2 Then '#如果只遇到1个，就结束
                funRat = n
                Exit For
            End If
        Next n
    End Function


    ''' <summary>
    ''' Returns the position of the c3-th occurrence of c2, or 0 when there are fewer occurrences or
    ''' c3 is below 1.
    ''' </summary>
    Function funIndexString(ByVal c1 As String, ByVal c2 As String, ByVal c3 As Integer) As Integer  '返回第几次重复字符,如果找不到返回0
        Dim n0 As Integer = 1
        Dim n, n1 As Integer
        Do
            n = InStr(n0, c1, c2, CompareMethod.Binary)
            If n > 0 Then
                n1 = n1 + 1
                If n1 = c3 Then
                    Return n
                End If
                ' The next search starts one character after the match, so overlapping matches are
                ' counted too.
                n0 = n + 1
            End If
        Loop While n > 0
    End Function

    ''' <summary>
    ''' Counts occurrences of c2 in c1 the same way funIndexString steps through them, so the two
    ''' functions agree on numbering.
    ''' </summary>
    Function funCountString(ByVal c1 As String, ByVal c2 As String) As Integer  '返回重复出现全部次数
        Dim n0 As Integer = 1
        Dim n As Integer
        Dim y As Integer
        Do
            n = InStr(n0, c1, c2, CompareMethod.Binary)
            If n > 0 Then
                y = y + 1
            End If
            ' After the last match InStr returns 0, so n0 becomes 1 again, but the loop test on n
            ' stops the loop anyway.
            n0 = n + 1
        Loop While n > 0
        Return y
    End Function

    '##############################       取出中间数据
    Function funGetString(ByVal c1 As String, ByVal c2 As String, ByVal n1 As Integer) As String
        ' Returns the n1-th field between delimiters, the text after the n1-th c2 and before the
        ' next one. Example: ",3,0,7," with n1 2 gives x = 3 and y = 5, so the result is "0". The
        ' field starts one character after x, so c2 is assumed to be one character long.
        Dim x As Integer
        Dim y As Integer
        ' n1 equal to the delimiter count passes this test, but then has no closing delimiter, so
        ' y is 0 and Nothing is returned.
        If n1 > funCountString(c1, c2) Then Return Nothing     '如果超过总数，取消处理
        If n1 < 1 Then Return Nothing                           '排除小于0的指令发生错误
        x = funIndexString(c1, c2, n1)
        y = funIndexString(c1, c2, n1 + 1)
        If x > 0 And y > 0 Then
            Return Mid(c1, x + 1, y - x - 1)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Splits strText at strSymbol into CRLF-separated lines and puts a two-digit piece count in
    ''' front. Example: "ab;cd" with ";" gives "02", then CRLF "ab;", then CRLF "cd". Every piece
    ''' except the last keeps its trailing symbol.
    ''' </summary>
    Function funGetFhWord(ByVal strText As String, ByVal strSymbol As String) As String   '处理分行成数组
        Dim intT As Integer
        Dim n As Integer
        '#####   先在记录前后加分隔符号  好处是：找中间的记录的时候第一个无论是什么都是以第一个分隔符号（函数时个时候会指向第一个出现的地方）
        intT = funCountString(strText, strSymbol)
        ' Wrapping the text in the symbol gives each piece a delimiter on both sides, so the i-th
        ' piece is simply funGetString's i-th field.
        strText = strSymbol & strText & strSymbol
        Dim delims As String = vbCrLf   '    #####   定义分隔符
        n = 0
        ' Text without the symbol is returned wrapped and prefixed "00". Example: "abc" with ";"
        ' gives "00;abc;".
        If intT = 0 Then
            funGetFhWord = strText
        Else
            '#####   循环取出字符段
            funGetFhWord = Nothing
            For i = 1 To intT + 1
                If i < intT + 1 Then
                    funGetFhWord = funGetFhWord & delims & funGetString(strText, strSymbol, i) & strSymbol   '#####   一个一个的分开,把每一行记录放入数组内
                Else
                    funGetFhWord = funGetFhWord & delims & funGetString(strText, strSymbol, i)
                End If
                n = n + 1
            Next
        End If
        ' Only two digits are kept, so 123 pieces would be prefixed "23".
        Return Right("0" & n.ToString, 2) & funGetFhWord   '转为双字节
    End Function
    ''' <summary>
    ''' Scales a size so that its longer side becomes SLTDX and keeps the aspect ratio. Example:
    ''' 400x200 gives SLTDX by SLTDX/2. The result is returned as an Object that holds a Size.
    ''' </summary>
    Function funNewthumbSize(ByVal currentwidth As Integer, ByVal currentheight As Integer) '生成缩略图大小
        Dim per As Double
        Dim newsize As Size
        If currentheight > currentwidth Then  '按高度比例放大的
            per = SLTDX / currentheight
        Else
            per = SLTDX / currentwidth  '按宽度比例放大的
        End If
        ' The products are Doubles; converting them to Integer for Size rounds them.
        newsize = New Size(currentwidth * per, currentheight * per)
        Return newsize
    End Function

    ''' <summary>
    ''' Returns the top-left corner of cell intNo in a grid of SLTDX-sized squares laid out row by
    ''' row. Example: picW = 4*SLTDX and picH = 2*SLTDX give 4 columns and 2 rows, and intNo 9 wraps
    ''' to cell 1, which is (SLTDX, 0).
    ''' </summary>
    Function funRectArea(ByVal intNo As Short, ByVal picW As Short, ByVal picH As Short) As Point   '######区域确定
        Dim X, Y As Integer
        Dim intCols As Integer
        Dim intRows As Byte
        ' Dividing with / gives a Double that is rounded into intCols. A width below half a cell
        ' gives 0 columns, and the Mod operations below then divide by zero.
        intCols = picW / SLTDX
        X = 0 + (intNo Mod intCols) * SLTDX    '###   取列
        ' Int rounds down, so a height below one cell gives 0 rows and the Mod on the next line
        ' throws.
        intRows = Int(picH / SLTDX)
        ' Numbers past the last cell wrap back to the first cell. The column computed above is
        ' unaffected, because wrapping by columns times rows keeps intNo Mod intCols the same.
        intNo = intNo Mod (intCols * intRows)
        Y = 0 + Int(intNo / intCols) * SLTDX    '###   取行
        Return New Point(X, Y)
    End Function

#Region "编码  解码处理"
    ''' <summary>
    ''' DES in the provider's default CBC mode with a fixed IV. intWay 1 encrypts the UTF-8 text and
    ''' returns Base64; intWay 2 decodes Base64 and decrypts back to UTF-8. Any other intWay returns
    ''' Nothing.
    ''' </summary>
    Function funDcsfJmzfc(ByVal MyData As String, ByVal MyPassword As String, ByVal intWay As Byte) As String
        Dim i64 As String = ""
        Dim myTestVector() As Byte = {18, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        Dim desProvider As DESCryptoServiceProvider = New DESCryptoServiceProvider

        Select Case intWay
            Case 1
                ' DES needs an 8-byte key. A password whose encoded form is not 8 bytes makes
                ' CreateEncryptor throw, and nothing here catches it.
                Dim key1() As Byte = System.Text.Encoding.UTF8.GetBytes(MyPassword)
                Dim src() As Byte = System.Text.Encoding.UTF8.GetBytes(MyData)

                Dim ms As New MemoryStream
                Dim cs As CryptoStream = New CryptoStream(ms, desProvider.CreateEncryptor(key1, myTestVector), CryptoStreamMode.Write)
                cs.Write(src, 0, src.Length)
                ' FlushFinalBlock writes the padded last block. Without it, ms would be missing
                ' the final 8 bytes.
                cs.FlushFinalBlock()
                i64 = Convert.ToBase64String(ms.ToArray)
                Return i64
            Case 2
                ' Decryption builds the key with Encoding.Default, while encryption uses UTF-8.
                ' The two give the same bytes only for plain ASCII passwords.
                Dim key() As Byte = System.Text.Encoding.Default.GetBytes(MyPassword)
                Dim myEncryptBytes As Byte() = Convert.FromBase64String(MyData)
                Dim ms As New MemoryStream
                Dim cs As CryptoStream = New CryptoStream(ms, desProvider.CreateDecryptor(key, myTestVector), CryptoStreamMode.Write)

                cs.Write(myEncryptBytes, 0, myEncryptBytes.Length)

                cs.FlushFinalBlock()

                Dim utf8 As New UTF8Encoding()
                i64 = utf8.GetString(ms.ToArray())
                Return i64
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Encrypts ("in") or decrypts ("out") a file with DES under the UTF-8 password bytes and the
    ''' same fixed IV as funDcsfJmzfc. The result is written to strDir under the source's name. Any
    ''' other MyWay does nothing and returns True.
    ''' </summary>
    Function funJmjmFile(ByVal MyFile As String, ByVal strDir As String, ByVal MyPassword As String, ByVal MyWay As String) As Boolean   '将文件编码问题
        Dim pos As Integer
        ' The array has 101 elements, but reads use only the first 100.
        Dim data(100) As Byte
        Dim total As Long
        Dim src() As Byte
        Dim key() As Byte
        Dim desProvider As DES = New DESCryptoServiceProvider

        Dim myTestVector() As Byte = {18, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

        key = System.Text.Encoding.UTF8.GetBytes(MyPassword)

        Try
            Select Case MyWay
                Case "in"
                    Dim filein As New FileStream(MyFile, FileMode.Open, FileAccess.Read)

                    pos = InStrRev(MyFile, "\")
                    ' pos points at the backslash itself, so the copied name starts with "\".
                    ' strDir must therefore not end with a backslash. Example: "f:\xy\sf.txt" with
                    ' "d:\out" gives "d:\out\sf.txt".
                    Dim strFileOut As String = strDir & Mid(MyFile, pos)
                    Dim fileout As New FileStream(strFileOut, FileMode.OpenOrCreate, FileAccess.Write)
                    ' OpenOrCreate does not truncate an existing file, so SetLength(0) removes old
                    ' content that would otherwise remain after the new data.
                    fileout.SetLength(0)
                    total = 0
                    Dim fileTotal As Long = filein.Length
                    Dim ss As CryptoStream = New CryptoStream(fileout, desProvider.CreateEncryptor(key, myTestVector) _
                                              , CryptoStreamMode.Write)

                    ' The loop copies 100-byte chunks until the byte count read equals the file
                    ' length taken when the file was opened.
                    While total < fileTotal
                        Dim nMaxNum As Integer
                        nMaxNum = filein.Read(data, 0, 100)
                        ss.Write(data, 0, nMaxNum)
                        total += nMaxNum
                    End While
                    ' Closing the CryptoStream writes the final padded block and closes fileout;
                    ' the later fileout.Close has no further effect.
                    ss.Close()
                    filein.Close()
                    fileout.Close()

                Case "out"
                    Dim filein As New FileStream(MyFile, FileMode.Open, FileAccess.Read)

                    pos = InStrRev(MyFile, "\")
                    Dim strFileOut As String = strDir & Mid(MyFile, pos)
                    Dim fileout As New FileStream(strFileOut, FileMode.OpenOrCreate, FileAccess.Write)
                    fileout.SetLength(0)
                    Dim fileTotal As Long = filein.Length
                    total = 0
                    Dim ds As CryptoStream = New CryptoStream(fileout, desProvider.CreateDecryptor(key, myTestVector) _
                                              , CryptoStreamMode.Write)
                    While total < fileTotal
                        Dim nMaxNum As Integer
                        nMaxNum = filein.Read(data, 0, 100)
                        ds.Write(data, 0, nMaxNum)
                        total += nMaxNum
                    End While
                    ds.Close()
                    fileout.Close()
                    filein.Close()

            End Select

            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Encrypts text with DES using the ASCII bytes of sKey as both key and IV. It returns the
    ''' cipher bytes as uppercase hex, two characters per byte.
    ''' </summary>
    Function funEncrypt(ByVal pToEncrypt As String, ByVal sKey As String) As String
        Dim cs As CryptoStream
        Dim des As System.Security.Cryptography.DESCryptoServiceProvider = New System.Security.Cryptography.DESCryptoServiceProvider() '把字符串放入byte数组
        ' The plain text is encoded with the system default code page, and funDecrypt decodes with
        ' the same page.
        Dim inputByteArray() As Byte = Encoding.Default.GetBytes(pToEncrypt)

        '建立加密对象的密钥和偏移量，此值重要，不能修改
        des.Key = Encoding.ASCII.GetBytes(sKey)
        ' Key and IV must both be 8 bytes, so sKey must be exactly 8 ASCII characters, otherwise
        ' these assignments throw.
        des.IV = Encoding.ASCII.GetBytes(sKey)
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
        cs = New CryptoStream(ms, des.CreateEncryptor(), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()
        Dim ret As StringBuilder = New StringBuilder()
        Dim buff As String = Nothing
        Dim b As Byte
        For Each b In ms.ToArray()
            ' With PKCS7 padding, a 5-byte input becomes 8 bytes and therefore 16 hex characters;
            ' output is always a multiple of 16 characters.
            ret.AppendFormat("{0:X2}", b)
        Next
        Return ret.ToString()
    End Function
    ''' <summary>
    ''' Reverses funEncrypt. It needs the same 8-character key and the hex text that funEncrypt
    ''' produced.
    ''' </summary>
    Function funDecrypt(ByVal pToDecrypt As String, ByVal sKey As String) As String   '解码
        Dim cs As CryptoStream
        Dim des As DESCryptoServiceProvider = New System.Security.Cryptography.DESCryptoServiceProvider()
        Dim x As Integer
        Dim inputByteArray() As Byte
        ' Length/2 is a Double that is rounded into an Integer, so the input is expected to have
        ' an even number of characters. Example: "0A1B" gives ss = 1 and the bytes 10 and 27.
        Dim ss As Integer = pToDecrypt.Length / 2 - 1
        ReDim inputByteArray(ss)
        For x = 0 To ss
            ' Each pair of hex digits is parsed in base 16; any character that is not hex throws
            ' FormatException.
            Dim i As Integer = Convert.ToInt32(pToDecrypt.Substring(x * 2, 2), 16)
            inputByteArray(x) = CType(i, Byte)
        Next
        '建立加密对象的密钥和偏移量，此值重要，不能修改
        des.Key = Encoding.ASCII.GetBytes(sKey)
        des.IV = Encoding.ASCII.GetBytes(sKey)
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
        cs = New CryptoStream(ms, des.CreateDecryptor(), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()
        Return Encoding.Default.GetString(ms.ToArray())
    End Function

    ''' <summary>
    ''' Computes the SHA-1 of the program's executable in strDicAppl and tells the user whether it
    ''' matches a stored value. The result is always Nothing.
    ''' </summary>
    Function funHaxTest() As String

        Dim strfileName As String = strDicAppl & "\u轻轻松松学词句.exe"
        Dim fs As FileStream = New FileStream(strfileName, FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim strAlgName As String = "SHA1"
        Dim byteHash() As Byte = Nothing
        Dim HA As HashAlgorithm = HashAlgorithm.Create(strAlgName)
        Try
            ' The file is closed in Finally, so it is released even if hashing throws.
            byteHash = HA.ComputeHash(fs)
        Finally
            fs.Close()
        End Try

        Dim num As Integer = byteHash.Length
        Dim strHash As String = Nothing
        Dim sha As New StringBuilder(num)
        For Each aa As Byte In byteHash
            ' X2 produces uppercase hex, matching the case of the stored literal that the string
            ' comparison below checks against.
            sha.AppendFormat("{0:X2}", aa)
        Next

        strHash = sha.ToString
        Dim strCompared As String = "4D3293B54390044A97FAB2D412490645EB82B889"
        If strCompared = strHash Then
            MessageBox.Show("哈希值相等，文件内容没有被修改！", "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("哈希值不相等，文件内容可能被修改！", "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Return Nothing

    End Function

#End Region

#End Region
#Region "成语"
    ''' <summary>
    ''' Loads the entries (CM column) of hyck0 whose length equals intZs and that match the category
    ''' intLb into the sorted array arrFourCm. It also fills colFourKey, which maps each first
    ''' character to the index where that character's run starts. It returns True only when at least
    ''' one entry loads.
    ''' </summary>
    Function funGetFourCm(ByVal intZs As Integer, ByVal intLb As Integer) As Boolean  '###   确定已超过字数的成语
        Dim i As Integer
        Dim strData As String = "成语"
        Dim strNumber As String
        Dim strRemark As String
        Dim intRows As Integer
        Select Case intLb
            Case 1
                ' Entries of up to four characters only need the JG prefix to match. Longer ones
                ' also exclude entries that contain the mode-1 form of the full-width comma.
                If intZs <= 4 Then   '###   如果字数小于4
                    strSql = "select CM from hyck0 " & _
                        " where ( len(trim(CM)) = " & intZs & _
                            " and JG like '" & strData & "%')"
                Else        '###   超过四个字
                    ' The comma is converted with mode 1 so that it is compared in the same form
                    ' as the stored CM text.
                    strNumber = funStringJm(1, "，")  '#####  ，
                    strSql = "select CM from hyck0 " & _
                        " where ( len(trim(CM)) = " & intZs & _
                            " and instr(CM,'" & strNumber & "') = 0" & _
                            " and JG='" & strData & "')"
                End If
            ' This case assigns nothing, so funDataJoin runs whatever strSql already holds from an
            ' earlier call.
            Case 2  '############     选择所有的俗语
            Case 3     '######   已超过字数
                If intZs <= 4 Then   '###   如果字数小于4
                    strSql = "select CM from hyck0 " & _
                        " where ( len(trim(CM)) = " & intZs & " )"
                Else        '###   超过四个字
                    strRemark = funStringJm(1, "，")   '#####   ，
                    strSql = "select CM from hyck0 " & _
                        " where ( len(trim(CM)) = " & intZs & _
                            " and instr(CM,'" & strRemark & "') = 0 )"
                End If

        End Select
        ' Loads the results into myTableQt with row 0 selected. An empty result makes funDataJoin
        ' return False, so the intRows > 0 test below does not see zero rows from it.
        Dim myFun As Boolean = funDataJoin("hyck0.mdb", "hyck0", "<DB_PASSWORD>", 0, "QT")
        If myFun = True Then
            '###   全部,生成数组
            intRows = myTableQt.Rows.Count
            Dim i2 As Integer
            If intRows > 0 Then
                ReDim arrFourCm(intRows - 1)
                For i = 0 To intRows - 1
                    myRowQt = myTableQt.Rows(i)
                    ' Each stored entry is converted with mode 2 before it is kept.
                    arrFourCm(i) = funStringJm(2, myRowQt(0))
                Next i
                myTableQt.Dispose()
                myRowQt.Delete()
                '进行排序
                System.Array.Sort(arrFourCm)
                Dim strKey, strWord As String
                Dim intQ As Integer
                intQ = UBound(arrFourCm)
                ' The index is rebuilt from scratch for each load, so keys from an earlier word
                ' length do not remain.
                colFourKey.Clear()
                '###   开始循环，逐个把其中的每一个记录的第一个字放入集合中
                For i2 = 0 To intQ
                    Try
                        ' After sorting, entries with the same first character sit next to each
                        ' other. The first time a character is met, its index marks the start of
                        ' its run, and funGetJlc scans forward from there.
                        strWord = Mid(arrFourCm(i2), 1, 1)   '###   取出第一个汉字
                        ' strKey collects every first character already indexed, which stops a
                        ' duplicate key from being added; a duplicate key would make
                        ' Collection.Add throw.
                        If InStr(strKey, strWord) = 0 Then   '#####   如果集合中不存在该字(strKey字符串是成语中的所有不同的第一个字的汇总)
                            strKey = strKey & strWord
                            '###  保存的ID号是arrfoucm中的对应第一个汉字的开始序号，用于查找开始位置
                            colFourKey.Add(i2, strWord)   '#####   将所有不同的第一个字放入集合
                        End If
                    Catch ex As Exception
                    End Try
                Next i2
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a word chain from arrFourCm. Each next entry starts with the last character of the
    ''' one before, and the chosen entries are joined as "-a-b-". The chain stops at intLong
    ''' entries, at a dead end, or after 8000 rounds.
    ''' </summary>
    Function funGetJlc(ByVal strSWord As String, ByVal intLong As Integer) As String
        Dim myCol As Collection
        Dim i, Q, W As Integer
        Dim strApice As String = _
            "-"
        myCol = New Collection
        Dim strG1 As String
        ' Randomize seeds Rnd from the system timer, so chains differ from one call to the next.
        Randomize()
        Dim intNo As Integer

        Dim strWord As String
        Do
            intNo = intNo + 1
            '###   确定开始的序号
            Try
                ' A character that has no entry in colFourKey makes Item throw, which ends the
                ' chain.
                W = colFourKey.Item(strSWord)
            Catch ex As Exception
                Exit Do
            End Try

            '   如果是0代表正确搜索到所有的内容
            ' 若是其他的好像也没有关系的，只要得到的第一个字是要求的字就可以了
            Q = UBound(arrFourCm)
            ' The scan starts at the first entry with the required first character and stops at
            ' the first entry that starts differently. This relies on the sorting done in
            ' funGetFourCm.
            For i = W To Q
                strWord = arrFourCm(i)   '####   比对第一个字用于判定
                If Mid(strWord, 1, 1) = strSWord Then
                    '#####   因为最初循环找到的都是第一个字符相互的组合，才添加到集合中，然后从集合中找出的相同的
                    myCol.Add(strWord)
                Else
                    Exit For  '#####   不同返回
                End If
            Next i
            Q = myCol.Count()
            If Q >= 1 Then
                ' Rnd lies in [0,1), so the index runs from 1 to Q-1 when Q > 1, and is 1 when Q
                ' is 1. With 4 candidates it picks 1, 2 or 3.
                i = CInt(Int(Rnd() * (Q - 1) + 1)) '#####   取
                strG1 = myCol.Item(i)  '#####   搜索他们最后一个字时的相同的字
                strSWord = Right(strG1, 1)   '#####   取得最后一个字
                myCol.Clear()
                strApice = strApice & strG1 & "-"
                ' W now holds the number of entries in the chain. Example: "-一心一意-" has 2 dashes,
                ' so W = 1.
                W = funCountString(strApice, "-") - 1
                If W >= intLong Then Exit Do    '#####   循环扩大递加
                ' The 8000-round limit ends chains that would otherwise keep looping between
                ' entries.
                If intNo > 8000 Then Exit Do
            Else
                Exit Do
            End If
        Loop
        Return strApice
    End Function

#End Region
#Region "操作系统-文本-文件"
    ''' <summary>
    ''' The image on the 汉语词句 menu item acts as its check mark, and decides which of the two file
    ''' labels is returned.
    ''' </summary>
    Function funGetFileSelect() As String
        If myQcmd.汉语词句Menu.Image IsNot Nothing Then
            Return "文件-汉语词句"
        Else
            Return "文件-英语词句"
        End If
    End Function
    ''' <summary>
    ''' Returns the name of the first of 18 modes, in the table's order, whose menu item shows an
    ''' image. If none does, it returns the file label from funGetFileSelect.
    ''' </summary>
    Function funGetDoTypeName() As String
        Dim ArrTypeWj(17) As String
        Dim strBut As String = funGetFileSelect()
        ArrTypeWj(0) = "学习-打字识记"
        ArrTypeWj(1) = "学习-词句联播"
        ArrTypeWj(2) = "学习-词语接龙"
        ArrTypeWj(3) = "学习-单词配对"
        ArrTypeWj(4) = "学习-调整壁纸布局"
        ArrTypeWj(5) = "学习-壁纸识记预览"
        ArrTypeWj(6) = "工具-音乐播放"
        ArrTypeWj(7) = "工具-家庭影集"
        ArrTypeWj(8) = "工具-课程表"
        ArrTypeWj(9) = "工具-日程表"
        ArrTypeWj(10) = "编辑-文字"
        ArrTypeWj(11) = "编辑-声音"
        ArrTypeWj(12) = "编辑-背景"
        ArrTypeWj(13) = "编辑-前景"
        ArrTypeWj(14) = "编辑-歌词-行序"
        ArrTypeWj(15) = "编辑-歌词-字序"
        ArrTypeWj(16) = "编辑-歌词-音乐背景"
        ArrTypeWj(17) = "编辑-歌词-音乐前景"


        ' A menu item without an image counts as not selected, so its mode is cleared from the
        ' table.
        If myQcmd.打字识记Menu.Image Is Nothing Then ArrTypeWj(0) = Nothing
        If myQcmd.词句联播Menu.Image Is Nothing Then ArrTypeWj(1) = Nothing
        If myQcmd.词语接龙Menu.Image Is Nothing Then ArrTypeWj(2) = Nothing
        If myQcmd.单词配对Menu.Image Is Nothing Then ArrTypeWj(3) = Nothing
        If myQcmd.调整壁纸布局Menu.Image Is Nothing Then ArrTypeWj(4) = Nothing
        If myQcmd.壁纸识记预览Menu.Image Is Nothing Then ArrTypeWj(5) = Nothing
        If myQcmd.音乐播放Menu.Image Is Nothing Then ArrTypeWj(6) = Nothing
        If myQcmd.家庭影集Menu.Image Is Nothing Then ArrTypeWj(7) = Nothing
        If myQcmd.课程表MenuItem.Image Is Nothing Then ArrTypeWj(8) = Nothing
        If myQcmd.日程表MenuItem.Image Is Nothing Then ArrTypeWj(9) = Nothing

        If myQcmd.文字Menu.Image Is Nothing Then ArrTypeWj(10) = Nothing
        If myQcmd.声音Menu.Image Is Nothing Then ArrTypeWj(11) = Nothing
        If myQcmd.背景Menu.Image Is Nothing Then ArrTypeWj(12) = Nothing
        If myQcmd.前景Menu.Image Is Nothing Then ArrTypeWj(13) = Nothing

        If myQcmd.行序Menu.Image Is Nothing Then ArrTypeWj(14) = Nothing
        If myQcmd.字序Menu.Image Is Nothing Then ArrTypeWj(15) = Nothing
        If myQcmd.音乐背景Menu.Image Is Nothing Then ArrTypeWj(16) = Nothing
        If myQcmd.音乐前景Menu.Image Is Nothing Then ArrTypeWj(17) = Nothing
        Dim strTop As String = Nothing
        Dim q As Integer

        For q = 0 To 17
            If Not ArrTypeWj(q) = Nothing Then
                strTop = ArrTypeWj(q)
                Exit For
            End If
        Next q
        ' funGetFileSelect always returns one of its two labels, so the first selected mode is
        ' returned when there is one, and the file label otherwise.
        If Not strBut = Nothing Then   '#####   详细了可能
            If Not strTop = Nothing Then
                Return strTop
            Else
                Return strBut
            End If
        Else
            Return strTop
        End If
    End Function
    ''' <summary>
    ''' Reads every line of strFile into arrTextLine and returns the same array. A missing file
    ''' returns Nothing and leaves arrTextLine unchanged.
    ''' </summary>
    Function funReadFileToArray(ByVal strFile As String, ByRef arrTextLine() As String) As Array
        Dim arrDim As Collection
        arrDim = New Collection
        Dim strLine As String
        Dim intCount, i As Integer
        If File.Exists(strFile) = True Then
            Dim srRead As New StreamReader(strFile)

            Do
                ' ReadLine() 作为迭代器读入一行字符，文件结束时返回null
                strLine = srRead.ReadLine()
                ' The final Nothing from ReadLine is added too, so the collection always holds one
                ' item more than the file has lines.
                arrDim.Add(strLine)
            Loop Until strLine Is Nothing

            srRead.Close()
            intCount = arrDim.Count() - 1
            ' An empty file gives intCount 0 and so an array with no elements. Collection items
            ' are numbered from 1, which is why i + 1 is used below.
            ReDim arrTextLine(intCount - 1)
            For i = 0 To intCount - 1
                arrTextLine(i) = arrDim.Item(i + 1)
            Next i
            Return arrTextLine
        Else
            Return Nothing
        End If
    End Function

#End Region
#Region "Image图片"
    ''' <summary>
    ''' Fills a new image of mySize with a two-color gradient whose layout is chosen by strJbfs.
    ''' Unknown layouts use a horizontal gradient. The caller owns the returned clone.
    ''' </summary>
    Function funDrawJbImage(ByVal color1 As Color, ByVal color2 As Color, _
                              ByVal strJbfs As String, ByVal mySize As Size) As Image
        Dim bitmapWork As ModSm.bitmapWork
        With bitmapWork
            .myBitmap = New Bitmap(mySize.Width, mySize.Height)
            .bitmapGraphics = Graphics.FromImage(.myBitmap)
        End With
        '///////   没有颜色
        If color1 = Nothing Then color1 = Color.Black
        ' Comparing a Color with Nothing compares it with an empty Color, so unset colors fall
        ' back to black.
        If color2 = Nothing Then color2 = Color.Black
        Dim rect As Rectangle = New Rectangle(0, 0, mySize.Width, mySize.Height)
        Dim linearGradientBrush As LinearGradientBrush = Nothing
        Select Case strJbfs
            Case "左右对半"
                linearGradientBrush = New LinearGradientBrush(rect, color1, color2, LinearGradientMode.Horizontal)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
            Case "左少右多"
                ' The gradient runs over a fixed 250-pixel band; the rest is a solid fill of
                ' color2 made with a brush whose two colors are the same.
                rect = New Rectangle(0, 0, 250, mySize.Height)
                linearGradientBrush = New LinearGradientBrush(rect, color1, color2, LinearGradientMode.Horizontal)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
                rect = New Rectangle(250, 0, mySize.Width - 250, mySize.Height)
                linearGradientBrush = New LinearGradientBrush(rect, color2, color2, LinearGradientMode.Horizontal)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
            Case "上少下多"
                rect = New Rectangle(0, 0, mySize.Width, 200)
                linearGradientBrush = New LinearGradientBrush(rect, color1, color2, LinearGradientMode.Vertical)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
                rect = New Rectangle(0, 200, mySize.Width, mySize.Height - 200)
                linearGradientBrush = New LinearGradientBrush(rect, color2, color2, LinearGradientMode.Vertical)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
            Case "上下对半"
                linearGradientBrush = New LinearGradientBrush(rect, color1, color2, LinearGradientMode.Vertical)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
            Case "左上到右下"
                linearGradientBrush = New LinearGradientBrush(rect, color1, color2, LinearGradientMode.ForwardDiagonal)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
            Case "右上到左下"
                linearGradientBrush = New LinearGradientBrush(rect, color1, color2, LinearGradientMode.BackwardDiagonal)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
            Case Else
                linearGradientBrush = New LinearGradientBrush(rect, color1, color2, LinearGradientMode.Horizontal)
                bitmapWork.bitmapGraphics.FillRectangle(linearGradientBrush, rect)
        End Select
        ' The bitmap is cloned before the working bitmap and its Graphics are disposed, so the
        ' returned image stays usable.
        Dim myClone As Image = bitmapWork.myBitmap.Clone   '###   克隆出去
        bitmapWork.myBitmap.Dispose()
        bitmapWork.bitmapGraphics.Dispose()
        Return myClone
    End Function
    ''' <summary>
    ''' Returns a copy of imgSource in which every pixel that is not fully transparent gets the same
    ''' alpha. The alpha comes from a number or from a named level such as "50%透明". Fully
    ''' transparent pixels stay transparent. Nothing is returned for empty input or on error.
    ''' </summary>
    Function funTransImage(ByVal imgSource As Bitmap, ByVal strTransWay As String) As Image
        Dim valPa As Double = 0
        Dim alp As Short
        Dim picW, picH As Short
        If Double.TryParse(strTransWay, valPa) = True Then  '转为10进制
            ' A numeric string is rounded down and stored in a Short, and this line is outside the
            ' Try. A value above 255 makes Color.FromArgb throw later, and the call then returns
            ' Nothing.
            alp = Int(strTransWay)
        Else
            If Not strTransWay = Nothing Then
                ' Switch returns Nothing for names that are not in the list, and that becomes an
                ' alpha of 0.
                alp = Switch(strTransWay = "不透明", 255, strTransWay = "30%透明", 170 _
                     , strTransWay = "50%透明", 120, strTransWay = "70%透明", 80, strTransWay = "80%透明", 50)
            Else
                Return Nothing
            End If
        End If
        Try
            Dim X, Y As Integer
            picW = imgSource.Width
            picH = imgSource.Height
            Dim fromImg As Bitmap = New Bitmap(picW, picH)
            For X = 0 To picW - 1
                For Y = 0 To picH - 1
                    ' #####   1、以此颜色代替
                    Dim PixelColor As Color = imgSource.GetPixel(X, Y)
                    ' Pixels with alpha 0 are never written, so they keep the new bitmap's default
                    ' transparent color.
                    If PixelColor.A > 0 Then
                        Dim newColor As Color = Color.FromArgb(alp, PixelColor.R, PixelColor.G, PixelColor.B)   '透明度
                        fromImg.SetPixel(X, Y, newColor)
                    End If
                Next Y
            Next X
            Return fromImg
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    '######    对图片上的值进行更改
    Function funImageReg() As Boolean
        ' Writes the 11-digit machine id into two pixels of a registration image. funImageRegRead
        ' later compares those pixels with the id, so the two functions must use the same pixels
        ' and digit grouping.
        Try
            ' The id is computed once and kept in strJqm for later calls.
            If strJqm = Nothing Then strJqm = funGetMachineId()
            ' Digits 1, 2-3, 4-5, 6-7, 8-9 and 10-11 each have 100 added, so every value lies
            ' between 100 and 199 and fits a color channel. Example: "98231396031" gives
            ' 109,182,131 and 139,160,131.
            Dim r11 As Byte = 100 + Val(Mid(strJqm, 1, 1))
            Dim r21 As Byte = 100 + Val(Mid(strJqm, 2, 2))
            Dim r31 As Byte = 100 + Val(Mid(strJqm, 4, 2))
            Dim r12 As Byte = 100 + Val(Mid(strJqm, 6, 2))
            Dim r22 As Byte = 100 + Val(Mid(strJqm, 8, 2))
            Dim r32 As Byte = 100 + Val(Mid(strJqm, 10, 2))
            '#####   2、读取图片，如果没有图片就提示读写出错
            Dim strRegFile As String = strDicAppl & "/image/Icon/常用图片/TH水膜图案.gif"
            ' A missing image shows an error tip and plays a sound, and the function returns False
            ' without writing anything.
            If Not File.Exists(strRegFile) Then
                myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误051，写文件失败！"
                intCdlTime = 0
                Return False
            End If
            ' The image must be at least 41 pixels wide and high, or the pixels at (30,30) and
            ' (40,40) are never reached.
            Dim fromTare As Bitmap = New Bitmap(strRegFile)
            Dim newTare As New Bitmap(fromTare.Width, fromTare.Height)
            Dim X, Y As Short     '#   图片大小是60*60 
            For X = 0 To fromTare.Width - 1          '读取图片，把选中的部分放入内存   .1000*500
                For Y = 0 To fromTare.Height - 1        '图片大小是60*60 
                    '将得到的那一点像素赋给原来的那个位置 
                    Dim PixelColor As Color = fromTare.GetPixel(X, Y)

                    If X = 30 And Y = 30 Then   '###   改变像素点
                        newTare.SetPixel(X, Y, Color.FromArgb(PixelColor.A, r11, r21, r31))
                    Else
                        If X = 40 And Y = 40 Then
                            newTare.SetPixel(X, Y, Color.FromArgb(PixelColor.A, r12, r22, r32))
                        Else
                            newTare.SetPixel(X, Y, Color.FromArgb(PixelColor.A, PixelColor.R, PixelColor.G, PixelColor.B))
                        End If
                    End If
                Next Y
            Next X
            ' A Bitmap made from a file keeps that file locked, so it is disposed before Save
            ' writes to the same path.
            fromTare.Dispose()
            newTare.Save(strRegFile)
            Return True
        Catch ex As Exception
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Reads the two marked pixels back and rebuilds the digit string. It returns True only when
    ''' the string equals the current machine id.
    ''' </summary>
    Function funImageRegRead() As Boolean    '读取图片中的注册码
        Try
            If strJqm = Nothing Then strJqm = funGetMachineId()
            Dim strRegFile As String = strDicAppl & "/image/Icon/常用图片/TH水膜图案.gif"
            If Not File.Exists(strRegFile) Then
                myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误052，读文件失败！"
                intCdlTime = 0
                Return False
            End If
            '#####   获取ID号
            Dim fromTare As Bitmap = New Bitmap(strRegFile)
            ' The channel values come back as 100 to 199. The last one or two digits of each
            ' recover the digits that funImageReg stored.
            Dim c1 As Color = fromTare.GetPixel(30, 30)   '#####   取第一个颜色
            Dim c2 As Color = fromTare.GetPixel(40, 40)  '#####   取第二个颜色
            Dim r11_, r21_, r31_, r12_, r22_, r32_ As String
            ' Only one digit is taken from the first red channel, matching the single first digit
            ' written. Example: 109,182,131,139,160,131 becomes "9" "82" "31" "39" "60" "31",
            ' which is "98231396031".
            r11_ = Right("00" & c1.R.ToString, 1)
            r21_ = Right("00" & c1.G.ToString, 2)
            r31_ = Right("00" & c1.B.ToString, 2)
            r12_ = Right("00" & c2.R.ToString, 2)
            r22_ = Right("00" & c2.G.ToString, 2)
            r32_ = Right("00" & c2.B.ToString, 2)
            fromTare.Dispose()
            If r11_ & r21_ & r31_ & r12_ & r22_ & r32_ = strJqm Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function
#Region "图片旋转+翻转+压缩"
    '###   按角度文字旋转或翻转图片：左右翻转、右倾45度、左倾45度或顺时针的度数
    Friend Function funRotateImage(ByVal bmp As Bitmap, ByVal strRot As String) As Bitmap
        ' "左右翻转" returns a mirrored copy. The two named tilts map to 45 and 315 degrees, and other
        ' text is read as clockwise degrees and normalized to 0 to 359.
        Dim degree As Integer
        Select Case strRot
            Case "左右翻转"
                Dim bmpFlip As Bitmap = bmp.Clone
                bmpFlip.RotateFlip(RotateFlipType.RotateNoneFlipX)
                Return bmpFlip
            Case "右倾45度"
                degree = 45
            Case "左倾45度"
                degree = 315
            Case Else
                ' Mod keeps the sign of the input, so negative angles are shifted up by 360.
                ' Example: "-90" gives -90, then 270, and funRotate180_270 handles it.
                degree = Val(strRot) Mod 360
                If degree < 0 Then degree += 360
        End Select
        If degree = 0 Then
            ' For an angle of 0, which includes text that does not parse as a number, the same
            ' bitmap object is returned and not a copy.
            Return bmp
        ElseIf degree <= 90 Then
            Return funRotate0_90(bmp, degree)
        ElseIf degree <= 180 Then
            Return funRotate90_180(bmp, degree)
        ElseIf degree <= 270 Then
            Return funRotate180_270(bmp, degree)
        Else
            Return funRotate270_360(bmp, degree)
        End If
    End Function

    ''' <summary>
    ''' The canvas is the bounding box of the rotated image, w*cos + h*sin wide and w*sin + h*cos
    ''' high, rounded to integers.
    ''' </summary>
    Private Function funRotate0_90(ByVal img As Image, ByVal degree As Integer) As Image
        Dim angle As Double = degree / 180.0 * PI
        Dim width1, height1 As Integer
        width1 = img.Width * Math.Cos(angle) + img.Height * Math.Sin(angle)
        height1 = img.Width * Math.Sin(angle) + img.Height * Math.Cos(angle)

        Dim newImg As Bitmap = New Bitmap(width1, height1)
        Dim g As Graphics = Graphics.FromImage(newImg)
        ' The origin is moved right by h*sin so that the rotated left corner lands at x = 0.
        ' Example: 100x50 at 90 degrees gives a 50x100 canvas, and after rotation the corner
        ' (0,50) maps to (0,0).
        g.TranslateTransform(img.Height * Math.Sin(angle), 0)
        g.RotateTransform(degree)
        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))
        Return newImg
    End Function

    ''' <summary>
    ''' The angle beyond 90 is used for the box, and width and height are swapped for the canvas,
    ''' because the extra quarter turn exchanges the axes.
    ''' </summary>
    Private Function funRotate90_180(ByVal img As Image, ByVal degree As Integer) As Image
        Dim angle As Double = (degree - 90) / 180.0 * PI
        Dim width1, height1 As Integer
        width1 = img.Width * Math.Cos(angle) + img.Height * Math.Sin(angle)
        height1 = img.Width * Math.Sin(angle) + img.Height * Math.Cos(angle)

        Dim newImg As Bitmap = New Bitmap(height1, width1)
        Dim g As Graphics = Graphics.FromImage(newImg)
        ' Example: 100x50 at 180 degrees gives a canvas of 100x50 and a shift of (100,50), so the
        ' rotated corner (100,50) lands at (0,0).
        g.TranslateTransform(height1, img.Height * Math.Sin(angle))
        g.RotateTransform(degree)
        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))
        Return newImg
    End Function

    ''' <summary>
    ''' The angle beyond 180 gives the box. The shift moves the origin down by the full height so
    ''' that the image, rotated past a half turn, stays on the canvas.
    ''' </summary>
    Private Function funRotate180_270(ByVal img As Image, ByVal degree As Integer) As Image
        Dim angle As Double = (degree - 180) / 180.0 * PI
        Dim width1, height1 As Integer
        width1 = img.Width * Math.Cos(angle) + img.Height * Math.Sin(angle)
        height1 = img.Width * Math.Sin(angle) + img.Height * Math.Cos(angle)

        Dim newImg As Bitmap = New Bitmap(width1, height1)
        Dim g As Graphics = Graphics.FromImage(newImg)
        g.TranslateTransform(img.Width * Math.Cos(angle), height1)
        g.RotateTransform(degree)
        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))
        Return newImg
    End Function

    ''' <summary>
    ''' The angle beyond 270 gives the box, with the canvas axes swapped as in the 90 to 180 case;
    ''' the shift moves the origin down by w*cos.
    ''' </summary>
    Private Function funRotate270_360(ByVal img As Image, ByVal degree As Integer) As Image
        Dim angle As Double = (degree - 270) / 180.0 * PI
        Dim width1, height1 As Integer
        width1 = img.Width * Math.Cos(angle) + img.Height * Math.Sin(angle)
        height1 = img.Width * Math.Sin(angle) + img.Height * Math.Cos(angle)

        Dim newImg As Bitmap = New Bitmap(height1, width1)
        Dim g As Graphics = Graphics.FromImage(newImg)
        g.TranslateTransform(0, img.Width * Math.Cos(angle))
        g.RotateTransform(degree)
        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))
        Return newImg
    End Function
#End Region
    '###   用于判定是否是系统图片：是返回（相对的路径名）,不是返回Nothing   用于判定是否是//image//目录下的图片
    Function funSysImage(ByVal strName As String) As String
        ' Only paths inside strDicAppl\image\ count as system images.
        Dim strMainDic As String = strDicAppl & "\image\"
        ' cId is a Byte, so a path whose last backslash lies beyond position 255 throws an
        ' overflow, and nothing here catches it.
        Dim cId As Byte = 0
        Dim strNamePut, strNameRelative As String
        '#####   判定是否包含//image//目录，这个范围以内的才是系统的图片
        If InStr(strName, strMainDic) > 0 Then
            cId = InStrRev(strName, "\")     '/////    从后面开始搜索
            strNamePut = Mid(strName, cId + 1)        '####      图片的名称,加了-T或-P及额外其他的处理，只取前面的，因为用的是：长文件名MP3,则可以直接的通过1-欢迎1.gif来找到显示的文件名.
            ' The name must start with one of the listed prefix letters.
            If InStr("CXRQSDZWT", Mid(strNamePut, 1, 1)) > 0 Then
                ' Everything from "-T" onward is removed before the existence check, which looks
                ' only directly in the image folder. The returned name still contains the "-T"
                ' part.
                cId = InStr(strNamePut, "-T")
                If cId > 0 Then
                    strNameRelative = Mid(strNamePut, 1, cId - 1)
                Else
                    strNameRelative = strNamePut
                End If
                If File.Exists(strDicAppl & "\image\" & strNameRelative) Then
                    Return strNamePut
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If

        Else
            Return Nothing
        End If
    End Function
#End Region

    ''' <summary>
    ''' Opens a stream to a fixed web address, wraps it in a reader, closes it at once and always
    ''' returns Nothing. Network errors reach the caller, because there is no Try.
    ''' </summary>
    Function OpenRead(ByVal address As String) As System.IO.Stream

        Dim sReader As System.IO.StreamReader
        Dim strm As Stream
        Dim url As String
        Dim wc As New System.Net.WebClient()
        url = "http:\\www.oblalio.example\musiclist\list1.txt"
        strm = wc.OpenRead(url)
        sReader = New System.IO.StreamReader(strm)
        strm.Close()
        Return Nothing

    End Function

    Public Function zfMid(ByVal c1 As String, ByVal n1 As Integer, ByVal n2 As Integer) As String
        Return Mid(c1, n1, n2)
    End Function
    Public Function zfLeft(ByVal c1 As String, ByVal n1 As Integer) As String
        Return Left(c1, n1)
    End Function
    ''' <summary>
    ''' Returns the last n1 characters of c1.
    ''' </summary>
    Public Function zfRight(ByVal c1 As String, ByVal n1 As Integer, ByVal n2 As Integer) As String
        Return Right(c1, n1)
    End Function
    Public Function zfLen(ByVal c1 As String) As Integer
        Return Len(c1)
    End Function
    ''' <summary>
    ''' Val yields a Double, which is rounded when it is returned as an Integer.
    ''' </summary>
    Public Function zfVal(ByVal c1 As String) As Integer
        Return Val(c1)
    End Function
    ''' <summary>
    ''' Str puts a leading space before non-negative numbers, so 5 becomes " 5".
    ''' </summary>
    Public Function zfStr(ByVal n1 As Integer) As String
        Return Str(n1)
    End Function
    ''' <summary>
    ''' An empty string also equals Nothing here, so both give 0 instead of letting Asc throw.
    ''' </summary>
    Public Function zfAsc(ByVal c1 As String) As Integer
        If c1 = Nothing Then
            Return 0
        Else
            Return Asc(c1)
        End If
    End Function


    ''' <summary>
    ''' Fills an ellipse covering the whole image with myColor at alpha myAlp, and returns a clone
    ''' so that the working bitmap and Graphics can be disposed.
    ''' </summary>
    Public Function funDrawCircle(ByVal myColor As Color, ByVal mySize As Size, ByVal myAlp As Integer) As Image
        Dim bitmapWork As ModSm.bitmapWork
        With bitmapWork
            .myBitmap = New Bitmap(mySize.Width, mySize.Height)
            .bitmapGraphics = Graphics.FromImage(.myBitmap)
        End With
        ' Color.FromArgb throws when myAlp is outside 0 to 255.
        Dim mySolidBrush As SolidBrush = New SolidBrush(Color.FromArgb(myAlp, myColor))
        bitmapWork.bitmapGraphics.FillEllipse(mySolidBrush, 0, 0, mySize.Width, mySize.Height)
        Dim myClone As Image = bitmapWork.myBitmap.Clone   '###   克隆出去
        bitmapWork.myBitmap.Dispose()
        bitmapWork.bitmapGraphics.Dispose()
        Return myClone
    End Function

    Public Function funDrawStar(ByVal myColor As Color, ByVal mySize As Size, ByVal myAngle As Integer) As Image

    End Function

    Public Function funBrushJb(ByVal myColor1 As Color, ByVal myColor2 As Color) As Brush

    End Function
    ''' <summary>
    ''' Treats a character as Chinese when its code in the system code page has more than two hex
    ''' digits, which is true of double-byte characters. A negative code from Asc also gives eight
    ''' hex digits and so counts as True.
    ''' </summary>
    Function funIsChinese(ByVal strWord As Char) As Boolean
        Try
            If Len(Hex(Asc(strWord))) > 2 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
