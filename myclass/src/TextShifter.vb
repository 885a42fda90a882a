''' <summary>
''' Shifts each character of inString by 20 character codes, down when nNum is 1 and up when nNum is
''' 2, while lowercase "o" passes unchanged. Any other nNum, or an empty input, returns Nothing.
''' Mode 2 reverses mode 1 for ordinary text: "c" (99) becomes "O" (79) under mode 1, and 79+20
''' gives "c" back under mode 2.
''' </summary>
Public Class TextShifter

    Public inString As String '传入要处理的字符串
    Public nNum As Integer    '传入处理的类型,1 字符减位 2 字符加位 其它 返回空

    Public Function GetStringJm() As String

        Dim cString As String '处理过的字符串
        Dim cLetter As String '传递的单字节字符
        Dim I As Integer '累加器
        Dim num As Integer = 20
        Dim lens As Integer
        lens = Len(inString)

        Select Case nNum
            Case 1
                For I = 1 To lens
                    cLetter = Mid(inString, I, 1)
                    If cLetter = "o" Then
                        cString = cString & cLetter
                    Else
                        cString = cString & Chr(Asc(cLetter) - num)
                    End If
                Next
            Case 2
                For I = 1 To lens
                    cLetter = Mid(inString, I, 1)
                    If cLetter = "o" Then
                        cString = cString & cLetter
                    Else
                        cString = cString & Chr(Asc(cLetter) + num)
                    End If
                Next
            Case Else
                cString = vbNullString
        End Select

        GetStringJm = cString

    End Function

End Class
