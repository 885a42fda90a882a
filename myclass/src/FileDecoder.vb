Imports System.IO

Public Class FileDecoder
    Public inString As String
    Public cFileMbwz As String

    ''' <summary>
    ''' Reads the whole source file and shifts every byte by a per-type amount modulo 256. It writes
    ''' the result to a new file whose name is cFileMbwz plus part of the source path. It stops with
    ''' no output if the source is missing, the type letter is unknown or the target exists.
    ''' </summary>
    Public Function GetFileJm()

        '文件加密的处理原则
        '传过来的参数为 inString
        '第1位 1为解密 2为加密
        '第2位 S为公司加密文件 P为批单 M为发票 D为打印
        '其余为要处理的文件名

        Dim nNum As Byte '参与计算的加密码
        Dim cSource() As Byte '加密的二进制 文件
        Dim cMz As String, cMode As String
        Dim cFileName As String '生成的文件名

        cMz = Mid(inString, 2, 1)
        cMode = Mid(inString, 1, 1)
        ' After this, inString holds only the path that follows the two flag characters.
        inString = Mid(inString, 3)

        If Not File.Exists(inString) Then Exit Function
        Dim fileR As New FileStream(inString, FileMode.Open, FileAccess.Read)
        Dim myReader As New BinaryReader(fileR)

        Dim myfile As New FileInfo(inString)
        ' ReDim gives Length+1 elements, but only the first Length bytes are read and written.
        ReDim cSource(myfile.Length)

        myReader.Read(cSource, 0, myfile.Length)
        myReader.Close()
        fileR.Close()

        Select Case cMz
            Case "S"    '公司加密文件
                nNum = 60
                If cMode = "1" Then   '解密 以数据库为准
                    ' With "S", "c:\x12345.mdb" decrypts to "12345.db" and "c:\x12345.db" encrypts
                    ' to "12345.mdb", so the two names round-trip.
                    cFileName = cFileMbwz & Mid(Microsoft.VisualBasic.Right(inString, 9), 1, 5) & ".db"
                Else
                    cFileName = cFileMbwz & Mid(Microsoft.VisualBasic.Right(inString, 8), 1, 5) & ".mdb"
                End If
            Case "P"    '批单
                nNum = 80
                ' P keeps the last ten characters of the path as the target name, while M and D
                ' keep the last nine.
                cFileName = cFileMbwz & Microsoft.VisualBasic.Right(inString, 10)
            Case "M"    '发票
                nNum = 90
                cFileName = cFileMbwz & Microsoft.VisualBasic.Right(inString, 9)
            Case "D"    '打印
                nNum = 100
                cFileName = cFileMbwz & Microsoft.VisualBasic.Right(inString, 9)
            Case Else
                Exit Function
        End Select

        Dim I As Integer, j As Integer '累加器
        Dim fileO As FileStream
        Dim myWriter As BinaryWriter

        ' Existing output is never overwritten, and CreateNew also throws if the file appears
        ' after this check.
        If File.Exists(cFileName) Then Exit Function
        fileO = New FileStream(cFileName, FileMode.CreateNew)
        myWriter = New BinaryWriter(fileO)

        ' Any mode other than 1 or 2 leaves the created target file empty.
        Select Case cMode  '加密解密文件
            Case "1"
                ' Decryption subtracts with wraparound: byte 30 with nNum 60 becomes
                ' 256-60+30=226.
                For j = 0 To myfile.Length - 1
                    I = cSource(j)
                    If I - nNum < 0 Then
                        cSource(j) = 256 - nNum + cSource(j)
                    Else
                        cSource(j) -= nNum
                    End If
                    myWriter.Write(cSource(j))
                Next
            Case "2"
                For j = 0 To myfile.Length - 1
                    I = cSource(j)
                    ' This is the inverse of mode 1: 226+60 exceeds 255, so it becomes
                    ' 60-256+226=30, and the original bytes come back.
                    If I + nNum > 255 Then
                        cSource(j) = nNum - 256 + cSource(j)
                    Else
                        cSource(j) += nNum
                    End If
                    myWriter.Write(cSource(j))
                Next
        End Select

        myWriter.Close()    '关闭生成的文件
        fileO.Close()

    End Function


End Class
