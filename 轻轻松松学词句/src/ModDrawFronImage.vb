''' <summary>
''' Builds, animates and lays out the pictures of a foreground layer and of a thumbnail page, all
''' through shared module state. subDrawFronImage loads the file named by layer intQjLayer in
''' arrFronPz. For a static layer it crops souRect, scales it to the layer size, rotates it and
''' applies transparency, then stores the result as the layer's image. For an animated layer it
''' starts a ClassGif thread instead. subFronMove then moves, grows or fades that layer from a
''' worker thread, every 50 ms, by rewriting location, size, image and show in arrFronPz; its fades
''' use the image subDrawFronImage stored. It stops when bolQjthreCancel is True, and it sets that
''' flag itself when done, so a caller must clear the flag before starting it. subDrawPageSlt draws
''' one page of collPicture thumbnails into imgSlt and records each cell in arrSLT.
''' </summary>
Module ModDrawFronImage
    ''' <summary>
    ''' 绘制前景图片和GIF。
    ''' </summary>
 Friend Sub subDrawFronImage()

        Dim bitmapWork As ModSm.bitmapWork
        Dim rectPage As RectangleF
        Dim rectFrame As RectangleF
        Dim rectArea As Rectangle
        Dim bytSlashPos As Byte
        Dim bmpOriginal As Bitmap
        Dim sltSize As Size
        Dim gifClass As ClassGif
        Dim thrGIF As System.Threading.Thread
        Dim strMyBheadLetter As String
        Dim strRot As String
        Dim strTra As String


        ' The work bitmap gets exactly this size, so the cropped source is scaled to the layer's
        ' on-screen size.
        sltSize = arrFronPz(ModSm.intQjLayer).size
        Dim sltWidth As Integer = sltSize.Width
        Dim sltHeight As Integer = sltSize.Height

        ' Leaves when either width or height is zero, before a bitmap of that size is created.
        If sltWidth * sltHeight = 0 Then Exit Sub

        bitmapWork.myBitmap = New bitmap(sltWidth, sltHeight)
        bitmapWork.bitmapGraphics = Graphics.FromImage(bitmapWork.myBitmap)
        bmpOriginal = Nothing
        ' With no backslash or slash the name is a bare file name in the lesson folder, under a subfolder
        ' named by its first character, e.g. "apple.png" is read from image\a_image\apple.png.
        bytSlashPos = InStrRev(Replace(arrFronPz(ModSm.intQjLayer).name, "/", "\"), "\")
        If bytSlashPos = 0 Then
            strMyBheadLetter = Mid(arrFronPz(ModSm.intQjLayer).name, 1, 1)
            ' The test uses backslashes and the load uses forward slashes; Windows file APIs
            ' accept both, so they name the same file. A missing file releases the work objects
            ' and leaves the layer's current image untouched.
            If Not System.IO.File.Exists(strDicTemp & "\image\" & strMyBheadLetter & "_image\" & arrFronPz(ModSm.intQjLayer).name) Then
                bitmapWork.bitmapGraphics.Dispose()
                bitmapWork.myBitmap.Dispose()
                Exit Sub
            End If
            bmpOriginal = Image.FromFile(strDicTemp & "/image/" & strMyBheadLetter & "_image/" & arrFronPz(ModSm.intQjLayer).name)
        Else
            ' A name containing a separator is used as a path, just as stored.
            If Not System.IO.File.Exists(arrFronPz(ModSm.intQjLayer).name) Then
                bitmapWork.bitmapGraphics.Dispose()
                bitmapWork.myBitmap.Dispose()
                Exit Sub
            End If
            bmpOriginal = Image.FromFile(arrFronPz(ModSm.intQjLayer).name)
        End If
        ' Draws the souRect part of the source, in pixels, stretched over the whole work bitmap,
        ' e.g. a souRect of 200×100 onto a 100×50 layer halves it.
        If arrFronPz(ModSm.intQjLayer).gifShow = False Then
            rectArea = New Rectangle(0, 0, sltWidth, sltHeight)
            rectPage = rectArea
            rectFrame = arrFronPz(ModSm.intQjLayer).souRect
            bitmapWork.bitmapGraphics.DrawImage(bmpOriginal, rectPage, rectFrame, GraphicsUnit.Pixel)
            ' Keeps a copy because the work bitmap is disposed below, and the layer must keep its
            ' image after that. The picture read from the file is released first.
            bmpOriginal.Dispose()
            bmpOriginal = CType(bitmapWork.myBitmap.Clone, bitmap)
            ' Rotation is skipped when the angle text is empty or 没有旋转. The returned image
            ' replaces bmpOriginal, and transparency is then applied to the rotated result.
            strRot = arrFronPz(ModSm.intQjLayer).rotAngle
            If strRot <> Nothing Then
                If strRot <> "没有旋转" Then bmpOriginal = funRotateImage(bmpOriginal, strRot)
            End If
            strTra = arrFronPz(intQjLayer).transparency
            If strTra <> Nothing Then
                bmpOriginal = funTransImage(bmpOriginal, strTra)
            End If

        Else
            ' Pauses 100 ms and clears bolGifthreCancel. It then gives a new ClassGif its own copy
            ' of the layer index and starts subShowGif on a separate thread, which this sub does
            ' not wait for.
            System.Threading.Thread.Sleep(100)
            bolGifthreCancel = False
            gifClass = New ClassGif
            gifClass.intGifLayer = intQjLayer
            thrGIF = New System.Threading.Thread(AddressOf gifClass.subShowGif)
            thrGIF.Start()
            
        End If
        ' Disposed in both branches; in the static branch bmpOriginal is a clone, so it survives.
        bitmapWork.myBitmap.Dispose()
        bitmapWork.bitmapGraphics.Dispose()
        ' For animated layers this stores the whole loaded file, not cropped, rotated or made
        ' transparent.
        arrFronPz(intQjLayer).image = bmpOriginal
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subFronMove
    '子程序目的：前景图层 intQjLayer 按进出方式与速度进出（同 subBackMove：每帧50毫秒，特快…特慢每帧5…1像素），
    '            结束时恢复图层的位置与大小并置 bolQjthreCancel = True，表示移动完成
    Friend Sub subFronMove()
        ' The layer index is copied once, so a later change to intQjLayer does not redirect a
        ' running animation.
        Dim n As Integer = intQjLayer
        Dim pntTarget, pntStart As Point
        Dim sizTarget As Size
        Dim imgFron As Bitmap = Nothing
        Dim speedScan, ts, intSteps As Integer
        Dim sngF As Single
        Dim conWay As String
        ' 界面线程随时可能重设 arrFronPz，出错即结束
        Try
            pntTarget = arrFronPz(n).location
            sizTarget = arrFronPz(n).size
            imgFron = arrFronPz(n).image
            ' inWay holds the way in characters 1 to 4 and the speed in characters 6 and 7. For
            ' example, 自左飞入 followed by 特快 in those positions gives 5 pixels per frame, and an
            ' unknown speed gives 3.
            Select Case Mid(arrFronPz(n).inWay, 6, 2)
                Case Is = "特快" : speedScan = 5
                Case Is = "快速" : speedScan = 4
                Case Is = "慢速" : speedScan = 2
                Case Is = "特慢" : speedScan = 1
                Case Else : speedScan = 3
            End Select
            conWay = Mid(arrFronPz(n).inWay, 1, 4)
            pntStart = pntTarget
            ' pntStart is the off-screen point on the matching edge. Fly-in ways start there, and
            ' fly-out ways end there. Ways not listed leave it equal to the target.
            Select Case conWay
                Case "自左飞入", "向左飞出", "左进循环" : pntStart.X = -sizTarget.Width
                Case "自右飞入", "向右飞出", "右进循环" : pntStart.X = WIDTH0
                Case "自顶飞入", "向上飞出", "顶进循环" : pntStart.Y = -sizTarget.Height
                Case "自底飞入", "向下飞出", "底进循环" : pntStart.Y = HEIGHT0
                Case "渐大飞入" : pntStart = New Point(0, HEIGHT0)
            End Select
            ' 一帧移动 speedScan 像素所需的帧数
            intSteps = Math.Max(Math.Abs(pntTarget.X - pntStart.X), Math.Abs(pntTarget.Y - pntStart.Y)) \ speedScan
            arrFronPz(n).show = True
            Select Case conWay
                Case "自左飞入", "自右飞入", "自顶飞入", "自底飞入", "渐大飞入"
                    ' sngF runs from 0 to exactly 1, so the last frame lands on the target, and
                    ' Max(intSteps,1) avoids division by zero when start equals target. Example:
                    ' target X 100, width 80, from the left: start −80, distance 180, speed 3
                    ' gives 60 steps, about 3 seconds. 渐大飞入 also grows the size from 1 pixel to
                    ' full.
                    For ts = 0 To intSteps
                        If bolQjthreCancel Then Exit For
                        sngF = ts / Math.Max(intSteps, 1)
                        arrFronPz(n).location = New Point(pntStart.X + (pntTarget.X - pntStart.X) * sngF, pntStart.Y + (pntTarget.Y - pntStart.Y) * sngF)
                        If conWay = "渐大飞入" Then arrFronPz(n).size = New Size(Math.Max(1, sizTarget.Width * sngF), Math.Max(1, sizTarget.Height * sngF))
                        Threading.Thread.Sleep(50)
                    Next
                Case "向左飞出", "向右飞出", "向上飞出", "向下飞出"
                    ' Same interpolation reversed, from the target out to the off-screen point;
                    ' the layer is hidden afterwards.
                    For ts = 0 To intSteps
                        If bolQjthreCancel Then Exit For
                        sngF = ts / Math.Max(intSteps, 1)
                        arrFronPz(n).location = New Point(pntTarget.X + (pntStart.X - pntTarget.X) * sngF, pntTarget.Y + (pntStart.Y - pntTarget.Y) * sngF)
                        Threading.Thread.Sleep(50)
                    Next
                    arrFronPz(n).show = False
                Case "由小放大"
                    ' 以图层中心为准，宽度每帧增加 2*speedScan 像素
                    intSteps = sizTarget.Width \ (2 * speedScan)
                    For ts = 1 To intSteps
                        If bolQjthreCancel Then Exit For
                        sngF = ts / intSteps
                        arrFronPz(n).size = New Size(Math.Max(1, sizTarget.Width * sngF), Math.Max(1, sizTarget.Height * sngF))
                        arrFronPz(n).location = New Point(pntTarget.X + sizTarget.Width * (1 - sngF) / 2, pntTarget.Y + sizTarget.Height * (1 - sngF) / 2)
                        Threading.Thread.Sleep(50)
                    Next
                Case "图片淡入", "图片淡出"
                    ' 透明度每帧变化 2*speedScan %
                    Dim iaAttr As New System.Drawing.Imaging.ImageAttributes
                    Dim cm As New System.Drawing.Imaging.ColorMatrix
                    ' Alpha steps by 2*speedScan percent. At speed 3 it runs 0, 6 … 96, so the
                    ' last frame is not fully opaque or fully clear; the original image is
                    ' restored right after.
                    For ts = 0 To 100 Step 2 * speedScan
                        If bolQjthreCancel Or imgFron Is Nothing Then Exit For
                        ' Matrix33 scales alpha, so ts 30 draws the picture at 30% opacity on
                        ' fade-in and 70% on fade-out.
                        cm.Matrix33 = IIf(conWay = "图片淡入", ts, 100 - ts) / 100
                        iaAttr.SetColorMatrix(cm, Imaging.ColorMatrixFlag.Default, Imaging.ColorAdjustType.Bitmap)
                        ' Each frame is drawn afresh from the untouched imgFron, so fades do not
                        ' compound.
                        Dim bmpFade As New Bitmap(imgFron.Width, imgFron.Height)
                        Dim graFade As Graphics = Graphics.FromImage(bmpFade)
                        graFade.DrawImage(imgFron, New Rectangle(0, 0, imgFron.Width, imgFron.Height), 0, 0, imgFron.Width, imgFron.Height, GraphicsUnit.Pixel, iaAttr)
                        graFade.Dispose()
                        arrFronPz(n).image = bmpFade
                        Threading.Thread.Sleep(50)
                    Next
                    arrFronPz(n).image = imgFron
                    If conWay = "图片淡出" Then arrFronPz(n).show = False
                Case "左进循环", "右进循环", "顶进循环", "底进循环"
                    ' 从一边进入，越过另一边后重新进入，直到取消
                    Dim pntEnd As Point = pntStart
                    If conWay = "左进循环" Then pntEnd.X = WIDTH0
                    If conWay = "右进循环" Then pntEnd.X = -sizTarget.Width
                    If conWay = "顶进循环" Then pntEnd.Y = HEIGHT0
                    If conWay = "底进循环" Then pntEnd.Y = -sizTarget.Height
                    intSteps = Math.Max(Math.Abs(pntEnd.X - pntStart.X), Math.Abs(pntEnd.Y - pntStart.Y)) \ speedScan
                    Do While bolQjthreCancel = False
                        ' ts wraps from intSteps back to 0, so the layer jumps to the start edge
                        ' again. This loop ends only when another thread sets bolQjthreCancel.
                        ts = (ts + 1) Mod (intSteps + 1)
                        sngF = ts / Math.Max(intSteps, 1)
                        arrFronPz(n).location = New Point(pntStart.X + (pntEnd.X - pntStart.X) * sngF, pntStart.Y + (pntEnd.Y - pntStart.Y) * sngF)
                        Threading.Thread.Sleep(50)
                    Loop
            End Select
            ' The layer's position and size are reset after every way, including a cancelled one.
            arrFronPz(n).location = pntTarget
            arrFronPz(n).size = sizTarget
        Catch ex As Exception
        End Try
        ' Set on every exit, including after an exception, as the signal that the move is over.
        bolQjthreCancel = True
    End Sub
    Private Sub tranImage(ByVal tranColor As Color, ByVal myBitmap As Bitmap)


    End Sub



    ''' <summary>
    ''' 反转图片颜色。
    ''' </summary>
    ''' <returns>返回反色处理后的图片。</returns>
    Public Function fan_fast(ByVal inputImage As System.Drawing.Image) As System.Drawing.Image

        ' Works on a new Bitmap built from the input, so the caller's image is left unchanged.
        Dim bmpImage As Bitmap = New Bitmap(inputImage)
        Dim bmpData As System.Drawing.Imaging.BitmapData
        Dim intWidth As Integer = bmpImage.Width
        Dim intHeight As Integer = bmpImage.Height
        Dim rectImage As System.Drawing.Rectangle
        rectImage = New System.Drawing.Rectangle(0, 0, intWidth, intHeight)
        ' Locks the bitmap in its own pixel format, so the copied bytes are its raw layout.
        bmpData = bmpImage.LockBits(rectImage, System.Drawing.Imaging.ImageLockMode.ReadWrite, bmpImage.PixelFormat)
        Dim ptrScan As System.IntPtr = bmpData.Scan0
        ' Stride times height covers the whole locked buffer, including any row padding.
        Dim intBytes As Integer = bmpData.Stride * intHeight
        Dim arrGB(intBytes - 1) As Byte
        System.Runtime.InteropServices.Marshal.Copy(ptrScan, arrGB, 0, intBytes)
        Dim i As Integer
        ' Steps four bytes at a time, so this assumes 32-bit pixels. The fourth byte of each
        ' pixel, usually alpha, is kept, and each colour byte becomes 255 minus itself (200
        ' becomes 55).
        For i = 0 To arrGB.Length - 4 Step 4
            Dim R As Byte = 255 - arrGB(i)
            Dim G As Byte = 255 - arrGB(i + 1)
            Dim B As Byte = 255 - arrGB(i + 2)
            arrGB(i) = R
            arrGB(i + 1) = G
            arrGB(i + 2) = B
        Next i
        ' Bytes are written back before UnlockBits so the changes land in the bitmap.
        System.Runtime.InteropServices.Marshal.Copy(arrGB, 0, ptrScan, intBytes)
        bmpImage.UnlockBits(bmpData)
        Return bmpImage
    End Function
    ''' <summary>
    ''' 绘制SLT。
    ''' </summary>
    ''' <param name="intPage">要绘制的页面编号。</param>
    ''' <param name="sltSize">绘制SIT尺寸。</param>
    Friend Sub subDrawPageSlt(ByVal intPage As Byte, ByVal sltSize As Size)
        Dim bitmapWork As ModSm.bitmapWork
        Dim intSLTlengthX As Short
        Dim intSLTlengthy As Short
        Dim intPicCount As Short
        Dim bytPageNumber As Byte
        Dim sngPictureRow As Single
        Dim intPicStart As Short
        Dim intPicEnd As Short
        Dim intLayer As Short
        Dim bytTextLength As Byte
        Dim bytTextWidth As Byte
        Dim bytPageSize As Short
        Dim imgPic As Image = Nothing
        Dim sltPoint As New Point
        Dim sltText As String
        Dim sltOffset As Point
        Dim sltSize2 As Size
        Dim intPicWidth As Short
        Dim intPicheight As Short
        Dim imgThumb As Image = Nothing


        intSLTlengthy = sltSize.Height
        intSLTlengthX = sltSize.Width
        ' Pixels outside the white cells are never painted.
        bitmapWork.myBitmap = New bitmap(intSLTlengthX, intSLTlengthy)
        bitmapWork.bitmapGraphics = Graphics.FromImage(bitmapWork.myBitmap)
        ' Cells per row and per column are whole SLTDX squares, e.g. 500×300 with SLTDX 100 gives
        ' 5×3, so 15 pictures per page.
        bytTextLength = Int(intSLTlengthX / SLTDX)
        bytTextWidth = Int(intSLTlengthy / SLTDX)
        bytPageSize = bytTextLength * bytTextWidth
        ' ReDim without Preserve clears the previous page's entries. Columns 0 and 1 hold the
        ' cell's X and Y, and column 2 holds the collPicture entry.
        ReDim arrSLT(bytPageSize - 1, 2)
        intPicCount = collPicture.Count
        ' Rounds the page count up, so 31 pictures at 15 per page need 3 pages.
        sngPictureRow = intPicCount / bytPageSize
        If Int(sngPictureRow) = sngPictureRow Then
            bytPageNumber = sngPictureRow
        Else
            bytPageNumber = Int(sngPictureRow) + 1
        End If
        ' Page numbers start at 1, so page 2 at 15 per page covers indices 15 to 29.
        intPicStart = (intPage - 1) * bytPageSize
        intPicEnd = intPicStart + bytPageSize - 1
        For intLayer = intPicStart To intPicEnd
            ' The last page may be only partly filled.
            If intLayer + 1 > intPicCount Then
                Exit For
            End If
            ' In word-pairing mode the entries are bare file names, resolved in the lesson's image
            ' folder by their first character; otherwise they are paths.
            If strDoType = "学习-单词配对" Then
                ' The collection is 1-based, hence the +1.
                sltText = collPicture.Item(intLayer + 1)
                imgPic = Image.FromFile(strDicTemp & "/image/" & Mid(sltText, 1, 1) & "_image/" & sltText)
            Else
                imgPic = Image.FromFile(collPicture.Item(intLayer + 1))
            End If

            intPicWidth = imgPic.Width
            intPicheight = imgPic.Height
            sltSize2 = funNewthumbSize(intPicWidth, intPicheight)
            ' funRectArea receives the absolute picture index, not the index within the page.
            sltPoint = funRectArea(intLayer, intSLTlengthX, intSLTlengthy)
            bitmapWork.bitmapGraphics.FillRectangle(Brushes.White, sltPoint.X, sltPoint.Y, SLTDX, SLTDX)
            ' Centres the thumbnail inside its white cell.
            sltOffset.X = (SLTDX - sltSize2.Width) / 2
            ' Example: SLTDX 100 and a thumbnail of 80×60 give offsets of 10 and 20.
            sltOffset.Y = (SLTDX - sltSize2.Height) / 2
            bitmapWork.bitmapGraphics.DrawImage(imgPic, sltPoint.X + sltOffset.X, sltPoint.Y + sltOffset.Y, sltSize2.Width, sltSize2.Height)
            ' Released at once, so that the picture's file is not held open.
            imgPic.Dispose()
            ' Each row holds the cell position and its picture entry, indexed from the page start.
            arrSLT(intLayer - intPicStart, 0) = sltPoint.X
            arrSLT(intLayer - intPicStart, 1) = sltPoint.Y
            arrSLT(intLayer - intPicStart, 2) = collPicture.Item(intLayer + 1)
        Next
        imgSlt = Nothing
        ' Copied because the work bitmap is disposed next.
        imgSlt = bitmapWork.myBitmap.Clone
        bitmapWork.bitmapGraphics.Dispose()
        bitmapWork.myBitmap.Dispose()
    End Sub
End Module
