''' <summary>
''' Checks a license by reading a serial from the first line and an expected code from the second
''' line of Disk32.dll in the current directory. It recomputes the seven-digit code with the same
''' steps as CodeGenerator.ComputeCode. It returns True only if the second line equals that code
''' exactly, and False when the file is missing. For example, the serial "X12345678901" passes only
''' with a second line of "8406284".
''' </summary>
Public Class LicenseChecker

    Public Function GetYycx() As Boolean

        If Not System.IO.File.Exists("Disk32.dll") Then Exit Function
        Dim fileReader As IO.StreamReader
        Dim inString As String, mw As String

        '序列号格式
        '固定长度11位
        '每三位之和的尾数为A-E,两两相加的尾数为F1－F7

        Dim A As Integer, B As Integer
        Dim C As Integer, D As Integer
        Dim E As Integer

        fileReader = IO.File.OpenText("Disk32.dll")
        inString = fileReader.ReadLine
        mw = fileReader.ReadLine
        fileReader.Close()

        inString = Mid(Mid(inString, 2) & "555555555", 1, 11) '变长11位

        A = CInt(Val(Right(Str(Val(Mid(inString, 1, 1)) + Val(Mid(inString, 2, 1)) + Val(Mid(inString, 3, 1))), 1)))
        B = CInt(Val(Right(Str(Val(Mid(inString, 3, 1)) + Val(Mid(inString, 4, 1)) + Val(Mid(inString, 5, 1))), 1)))
        C = CInt(Val(Right(Str(Val(Mid(inString, 5, 1)) + Val(Mid(inString, 6, 1)) + Val(Mid(inString, 7, 1))), 1)))
        D = CInt(Val(Right(Str(Val(Mid(inString, 7, 1)) + Val(Mid(inString, 8, 1)) + Val(Mid(inString, 9, 1))), 1)))
        E = CInt(Val(Right(Str(Val(Mid(inString, 9, 1)) + Val(Mid(inString, 10, 1)) + Val(Mid(inString, 11, 1))), 1)))

        Return mw = Right(Str(A + B), 1) & Right(Str(A + C), 1) & Right(Str(A + D), 1) & Right(Str(A + E), 1) & _
            Right(Str(B + E), 1) & Right(Str(C + E), 1) & Right(Str(D + E), 1)

    End Function

End Class
