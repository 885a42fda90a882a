''' <summary>
''' 注册窗口：显示本机机器码 strJqm，「联网注册」用 threCheckReg 核对服务器上的注册名单
''' （名单中有本机时由它调用 funImageReg 写入注册标记）。本窗口不生成注册码，也没有别的注册途径。
''' </summary>
Public Class ForZc

    ''' <summary>
    ''' A machine code read earlier is reused. Otherwise funGetMachineId is called, and if it
    ''' throws, strJqm stays Nothing and the box shows the unreadable text.
    ''' </summary>
    Private Sub ForZc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If strJqm = Nothing Then strJqm = funGetMachineId()
        Catch ex As Exception
        End Try
        If strJqm = Nothing Then
            textJqm.Text = "（无法读取）"
        Else
            textJqm.Text = strJqm
        End If
        If booReg Then
            labelInfo.Text = "本机已注册。"
        Else
            labelInfo.Text = "本机未注册。请把机器码告诉软件作者，登记后点「联网注册」。"
        End If
    End Sub

    Private Sub buttonCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCheck.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' threCheckReg runs on the UI thread under the wait cursor. Any exception it throws is
            ' dropped, and the outcome is then read back from booReg, bolNet and strJqm.
            threCheckReg()
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Arrow
        ' The first matching condition picks the message: registered, then network failure, then
        ' missing machine code, then not listed.
        If booReg Then
            labelInfo.Text = "本机已注册。"
        ElseIf bolNet = False Then
            labelInfo.Text = "因网络问题，不能联接服务器，本机仍未注册！"
        ElseIf strJqm = Nothing Then
            labelInfo.Text = "无法读取本机机器码，本机仍未注册！"
        Else
            labelInfo.Text = "注册名单中没有找到本机机器码，本机仍未注册！"
        End If
    End Sub

    Private Sub buttonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        Me.Close()
    End Sub
End Class
