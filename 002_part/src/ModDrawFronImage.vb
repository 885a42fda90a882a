Module ModDrawFronImage
    ''' <summary>
    ''' 绘制前景图片和GIF。
    ''' </summary>
 Friend Sub subDrawFronImage()

        Dim bitmapWork As ModSm.bitmapWork
        Dim rectPage As RectangleF
        Dim rectFrame As RectangleF
        Dim rectArea As Rectangle
        Dim lngIndexColor As Byte
        Dim bmpOriginal As Bitmap
        Dim sltSize As Size
        Dim gifClass As ClassGif
        Dim thrGIF As System.Threading.Thread
        Dim strMyBheadLetter As String
        Dim strRot As String
        Dim strTra As String


        sltSize = arrFronPz(ModSm.intQjLayer).size
        Dim sltWidth As Integer = sltSize.Width
        Dim sltHeight As Integer = sltSize.Height

        ' Leaves when either width or height is zero, before a bitmap of that size is created.
        If sltWidth * sltHeight = 0 Then Exit Sub

        bitmapWork.myBitmap = New bitmap(sltWidth, sltHeight)
        bitmapWork.bitmapGraphics = Graphics.FromImage(bitmapWork.myBitmap)
        bmpOriginal = Nothing
        ' With no backslash the name is a bare file name in the lesson folder, under a subfolder
        ' named by its first character, e.g. "apple.png" is read from image\a_image\apple.png.
        lngIndexColor = InStrRev(arrFronPz(ModSm.intQjLayer).name, "\")
        If lngIndexColor = 0 Then
            strMyBheadLetter = Mid(arrFronPz(ModSm.intQjLayer).name, 1, 1)
            If Not System.IO.File.Exists(strDicTemp & "\image\" & strMyBheadLetter & "_image\" & arrFronPz(ModSm.intQjLayer).name) Then
                Exit Sub
            End If
            bmpOriginal = Image.FromFile(strDicTemp & "\image\" & strMyBheadLetter & "_image\" & arrFronPz(ModSm.intQjLayer).name)
        Else
            If Not System.IO.File.Exists(arrFronPz(ModSm.intQjLayer).name) Then
                Exit Sub
            End If
            bmpOriginal = Image.FromFile(arrFronPz(ModSm.intQjLayer).name)
        End If
        If arrFronPz(ModSm.intQjLayer).gifShow = False Then
            rectArea = New Rectangle(0, 0, sltWidth, sltHeight)
            rectPage = rectArea
            rectFrame = arrFronPz(ModSm.intQjLayer).souRect
            bitmapWork.bitmapGraphics.DrawImage(bmpOriginal, rectPage, rectFrame, GraphicsUnit.Pixel)
            ' Keeps a copy because the work bitmap is disposed below, and the layer must keep its
            ' image after that.
            bmpOriginal = CType(bitmapWork.myBitmap.Clone, bitmap)
            strRot = arrFronPz(ModSm.intQjLayer).rotAngle
            If strRot <> Nothing Then
                If strRot <> "没有旋转" Then bmpOriginal = funRotateImage(bmpOriginal, strRot)
            End If
            strTra = arrFronPz(intQjLayer).transparency
            If strTra <> Nothing Then
                bmpOriginal = funTransImage(bmpOriginal, strTra)
            End If

        Else
            System.Threading.Thread.Sleep(100)
            bolGifthreCancel = False
            gifClass = New ClassGif
            gifClass.intGifLayer = intQjLayer
            thrGIF = New System.Threading.Thread(AddressOf gifClass.subShowGif)
            thrGIF.Start()
            
        End If
        bitmapWork.myBitmap.Dispose()
        bitmapWork.bitmapGraphics.Dispose()
        ' For animated layers this stores the whole loaded file, not cropped, rotated or made
        ' transparent.
        arrFronPz(intQjLayer).image = bmpOriginal
    End Sub
    Private Sub tranImage(ByVal tranColor As Color, ByVal myBitmap As Bitmap)


    End Sub



    ''' <summary>
    ''' 反转图片颜色。
    ''' </summary>
    ''' <returns>返回反色处理后的图片。</returns>
    Public Function fan_fast(ByVal inputImage As System.Drawing.Image) As System.Drawing.Image

        Dim bmpImage As Bitmap = New Bitmap(inputImage)
        Dim bmpData As System.Drawing.Imaging.BitmapData
        Dim intWidth As Integer = bmpImage.Width
        Dim intHeight As Integer = bmpImage.Height
        Dim rectImage As System.Drawing.Rectangle
        rectImage = New System.Drawing.Rectangle(0, 0, intWidth, intHeight)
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
        Dim intPageNumber As Short
        Dim bytPageNumber As Byte
        Dim sngPictrueRow As Single
        Dim intPicStart As Short
        Dim intPicEnd As Short
        Dim intLayer As Short
        Dim bytTextLength As Byte
        Dim bytTextWidth As Byte
        Dim bytPageSize As Short
        Dim imgPic As Image = Nothing
        Dim sltPoint As New Point
        Dim sltText As String
        Dim sltRectangle As Point
        Dim sltSize2 As Size
        Dim intPicWidth As Short
        Dim intPicheight As Short
        Dim imgThumb As Image = Nothing


        intSLTlengthy = sltSize.Height
        intSLTlengthX = sltSize.Width
        bitmapWork.myBitmap = New bitmap(intSLTlengthX, intSLTlengthy)
        bitmapWork.bitmapGraphics = Graphics.FromImage(bitmapWork.myBitmap)
        ' Cells per row and per column are whole SLTDX squares, e.g. 500×300 with SLTDX 100 gives
        ' 5×3, so 15 pictures per page.
        bytTextLength = Int(intSLTlengthX / SLTDX)
        bytTextWidth = Int(intSLTlengthy / SLTDX)
        bytPageSize = bytTextLength * bytTextWidth
        ReDim arrSLT(bytPageSize - 1, 2)
        intPageNumber = collPicture.Count
        ' Rounds the page count up, so 31 pictures at 15 per page need 3 pages.
        sngPictrueRow = intPageNumber / bytPageSize
        If Int(sngPictrueRow) = sngPictrueRow Then
            bytPageNumber = sngPictrueRow
        Else
            bytPageNumber = sngPictrueRow + 1
        End If
        ' Page numbers start at 1, so page 2 at 15 per page covers indices 15 to 29.
        intPicStart = (intPage - 1) * bytPageSize
        intPicEnd = intPicStart + bytPageSize - 1
        For intLayer = intPicStart To intPicEnd
            ' The last page may be only partly filled.
            If intLayer + 1 > intPageNumber Then
                Exit For
            End If
            If strDoType = "学习-单词配对" Then
                ' The collection is 1-based, hence the +1.
                sltText = collPicture.Item(intLayer + 1)
                imgPic = Image.FromFile(strDicTemp & "\image\" & Mid(sltText, 1, 1) & "_image\" & sltText)
            Else
                imgPic = Image.FromFile(collPicture.Item(intLayer + 1))
            End If

            intPicWidth = imgPic.Width
            intPicheight = imgPic.Height
            sltSize2 = funNewthumbSize(intPicWidth, intPicheight)
            sltPoint = funRectArea(intLayer, intSLTlengthX, intSLTlengthy)
            bitmapWork.bitmapGraphics.FillRectangle(Brushes.White, sltPoint.X, sltPoint.Y, SLTDX, SLTDX)
            ' Centres the thumbnail inside its white cell.
            sltRectangle.X = (SLTDX - sltSize2.Width) / 2
            sltRectangle.Y = (SLTDX - sltSize2.Height) / 2
            bitmapWork.bitmapGraphics.DrawImage(imgPic, sltPoint.X + sltRectangle.X, sltPoint.Y + sltRectangle.Y, sltSize2.Width, sltSize2.Height)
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
