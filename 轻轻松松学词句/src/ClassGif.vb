''' <summary>
''' 前景GIF动画：在自己的线程中依次把 arrFronPz(intGifLayer) 换成GIF的各帧，直到 bolGifthreCancel 为 True。
''' 绘制由显示循环按图层的位置和大小完成。
''' </summary>
Public Class ClassGif
    ''' <summary>
    ''' This index into arrFronPz names the layer whose image the thread replaces; it is set before
    ''' subShowGif runs.
    ''' </summary>
    Public intGifLayer As Integer

    Public Sub subShowGif()
        Dim strName As String
        Dim imgGif As Image
        Dim intFrames, intFrame, intDelay As Integer
        Dim arrDelay() As Byte = Nothing
        ' 界面线程随时可能重设 arrFronPz，出错即结束
        Try
            strName = arrFronPz(intGifLayer).name
            ' For a name such as "ab-T", the file looked up is "ab".
            If Strings.Right(strName, 2) = "-T" Then strName = Mid(strName, 1, Len(strName) - 2)
            ' 只有文件名时在 image\首字母_image\ 中
            If InStrRev(Replace(strName, "/", "\"), "\") = 0 Then
                ' A bare name such as "xy.gif" becomes strDicTemp/image/x_image/xy.gif.
                strName = strDicTemp & "/image/" & Mid(strName, 1, 1) & "_image/" & strName
            End If
            If Not System.IO.File.Exists(strName) Then Exit Sub
            imgGif = Image.FromFile(strName)
            intFrames = imgGif.GetFrameCount(Imaging.FrameDimension.Time)
            ' 属性 0x5100 为各帧的延时（百分之一秒，每帧4字节）；没有时每帧100毫秒
            Try
                arrDelay = imgGif.GetPropertyItem(&H5100).Value
            Catch ex As Exception
            End Try
            Do While bolGifthreCancel = False
                imgGif.SelectActiveFrame(Imaging.FrameDimension.Time, intFrame)
                ' Each frame is copied into a new Bitmap, so the layer never holds the GIF object
                ' while the next frame is being selected.
                arrFronPz(intGifLayer).image = New Bitmap(imgGif)
                intDelay = 100
                If arrDelay IsNot Nothing AndAlso arrDelay.Length >= 4 * (intFrame + 1) Then
                    ' A stored delay of 5 gives 50 ms; an entry that is zero, missing or short
                    ' keeps 100 ms.
                    If BitConverter.ToInt32(arrDelay, 4 * intFrame) > 0 Then intDelay = 10 * BitConverter.ToInt32(arrDelay, 4 * intFrame)
                End If
                Threading.Thread.Sleep(intDelay)
                ' Mod wraps the frame index back to 0 after the last frame, so the animation
                ' repeats until it is cancelled.
                intFrame = (intFrame + 1) Mod intFrames
            Loop
        Catch ex As Exception
        End Try
    End Sub
End Class
