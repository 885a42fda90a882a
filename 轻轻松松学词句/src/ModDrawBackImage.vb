' Builds and animates the background and particle overlay images held in the shared arrBackPz
' layer array. subBackShow renders a layer's still picture from a gradient, a saved or tiled
' pattern, or an image file, and uses funDrawTcImage for the tiling. subEffectView reacts to the
' grid's current cell by writing the edited mode or speed into the layer arrays and starting
' subBackMove or subBackEffect on a new thread. Each of those threads loops over frames on its own
' canvas. After each frame it publishes a clone to arrBackPz(intBjLayer).image or imgParticle,
' then sleeps 50 ms. They stop when bolBjthreCancel or bolCjthreCancel turns True, and set that
' flag True on reaching their end, so it must be cleared before the next start. Modes and speeds
' travel as "<four-character mode>-<two-character speed>" strings, which subGetBackPz reads from a
' '|' separated record and subDefaultBack fills with fixed values.
Option Strict Off
Option Explicit On
Imports System.IO
Module ModDrawBackImage
    Const AC_SRC_OVER As Integer = &H0
    Const AC_SRC_ALPHA As Integer = &H1

    Dim hDC1 As IntPtr
    Dim hDC2 As IntPtr
    Dim sBlendFunction As ModSm.BLENDFUNCTION
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subBackShow
    '子程序目的：处理背景色，纯色，图片
    '建立日期：2011-01-10
    '更改日期：2011-09-14
    Friend Sub subBackShow(ByVal intLayerNo As Integer)
        '数据说明：
        '变量名     ：用途
        '======================================================================================================================
        Dim bmpWork As bitmapWork
        ' Renders layer intLayerNo's still background at WIDTH0 by HEIGHT0 and stores a clone in
        ' arrBackPz(intLayerNo).image. The name field picks the source: the exact string "color"
        ' uses the gradient alone. A bare name starting with ZH, TF or TH and containing "<" uses
        ' the picture saved for intCmId if present, and otherwise tiles the pattern file. Any
        ' other bare name is read from its first-letter folder under strDicTemp, and a name with a
        ' slash is read as given. Every picture is stretched to the whole canvas.
        With bmpWork
            Dim cc, shuZw As Byte
            '构造画布
            '==================================================================================================================
            .myBitmap = New Bitmap(WIDTH0, HEIGHT0)
            ' A new Bitmap starts fully transparent, so any area a branch does not cover stays
            ' transparent in the stored layer image.
            .bitmapGraphics = Graphics.FromImage(.myBitmap)
            '从指定文件中构造一个矩形 
            '==================================================================================================================
            Dim extBmp As Bitmap = Nothing, ckw As Boolean, nameHead As String
            ' cc is the position of the last "/" or "\" in the name; 0 means a bare file name.
            cc = InStrRev(Replace(arrBackPz(intLayerNo).name, "\", "/"), "/")
            ' The name is compared whole, so only the exact string "color" selects the gradient; a
            ' name such as "color.jpg" falls through to the picture branch.
            Select Case arrBackPz(intLayerNo).name
                Case Is = "color"  '纯色
                    ' funDrawJbImage receives the layer's two colours, its jbWay and the canvas
                    ' size, and its bitmap is drawn stretched over the whole canvas.
                    extBmp = funDrawJbImage(arrBackPz(intLayerNo).color1, _
                        arrBackPz(intLayerNo).color2, arrBackPz(intLayerNo).jbWay, New Size(WIDTH0, HEIGHT0))
                    .bitmapGraphics.DrawImage(extBmp, 0, 0, WIDTH0, HEIGHT0)
                Case Else  '背景图片
                    If cc = 0 Then  '只有文件名，没有路径
                        Dim imagePathFileName As String  '文件名
                        ' shuZw is the 1-based position of the first "<", or 0 when there is none;
                        ' for "ZHabc.gif<2>" it is 10, and Mid(name, 1, 9) further down yields the
                        ' pattern file "ZHabc.gif".
                        shuZw = InStr(arrBackPz(intLayerNo).name, "<") '<数字> 段
                        '第一字母的类型
                        nameHead = Mid(arrBackPz(intLayerNo).name, 1, 2)
                        ' Both tests must hold: a ZH, TF or TH name without "<" takes the Else
                        ' branch and is read as a plain picture. The two-character prefix is
                        ' compared case-sensitively, so "zh" does not match.
                        If shuZw > 0 And (nameHead = "ZH" Or nameHead = "TF" Or nameHead = "TH") Then
                            Dim nextBmp As Bitmap
                            ' The picture saved for intCmId takes priority over rebuilding the
                            ' tiling. subEffectView writes this same file when the wlfs column
                            ' changes.
                            imagePathFileName = strDicAppl & "/image/" & intCmId & ".jpg"
                            ckw = File.Exists(imagePathFileName)
                            If ckw Then
                                ' Disposed at once, so that the file stays free for the next save.
                                Using savedBmp As New Bitmap(imagePathFileName)
                                    .bitmapGraphics.DrawImage(savedBmp, 0, 0, WIDTH0, HEIGHT0)
                                End Using
                            Else
                                Dim conWay As String, tSize As Size
                                ' Only the first four characters of tcWay are passed on and
                                ' funDrawTcImage matches them against its mode names; the default
                                ' "斜角平铺" from subDefaultBack gives rows shifted by a third of a
                                ' tile.
                                conWay = Mid(arrBackPz(intLayerNo).tcWay, 1, 4)
                                tSize = New Size(WIDTH0, HEIGHT0)
                                imagePathFileName = strDicTemp & "/image/" & Mid(arrBackPz(intLayerNo).name, 1, shuZw - 1)
                                ckw = IO.File.Exists(imagePathFileName)
                                ' A missing pattern file ends the method here, and the layer's
                                ' image keeps whatever it held before.
                                If Not ckw Then Exit Sub
                                nextBmp = New Bitmap(imagePathFileName)
                                ' funDrawTcImage paints the tiles over this layer's gradient and
                                ' returns a canvas-sized bitmap, which lands one to one on the
                                ' work canvas.
                                extBmp = funDrawTcImage(nextBmp, conWay, tSize, intLayerNo)
                                .bitmapGraphics.DrawImage(extBmp, 0, 0, WIDTH0, HEIGHT0)
                            End If
                        Else
                            ' The folder comes from the first character of the name: "Kxyz.jpg" is
                            ' read from strDicTemp/image/K_image/Kxyz.jpg.
                            imagePathFileName = strDicTemp & "/image/" & Mid(arrBackPz(intLayerNo).name, 1, 1) & "_image/" & arrBackPz(intLayerNo).name
                            ckw = File.Exists(imagePathFileName)
                            If Not ckw Then Exit Sub
                            .bitmapGraphics.DrawImage(New Bitmap(imagePathFileName), 0, 0, WIDTH0, HEIGHT0)
                        End If
                    Else
                        '有文件名，也有路径
                        ckw = File.Exists(arrBackPz(intLayerNo).name)
                        ' Existence is the only check made before the Bitmap constructor reads the
                        ' file; a missing path ends the method with the layer image unchanged.
                        If Not ckw Then Exit Sub
                        .bitmapGraphics.DrawImage(New Bitmap(arrBackPz(intLayerNo).name), 0, 0, WIDTH0, HEIGHT0)
                    End If
            End Select
            ' The clone is taken before the canvas is disposed two lines below, so the layer keeps
            ' its own bitmap that outlives the work canvas.
            arrBackPz(intLayerNo).image = .myBitmap.Clone
            '撤消资源
            '==================================================================================================================
            .bitmapGraphics.Dispose()
            .myBitmap.Dispose()
        End With
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '函数名称：funDrawTcImage
    '函数目的：在本层两种颜色的渐变底上，按平铺方式铺满图案图片（均匀、斜角、棱形、随机平铺，规则、随机粒子）
    Friend Function funDrawTcImage(ByVal nextBmp As Bitmap, ByVal conWay As String, ByVal tSize As Size, ByVal intLayerNo As Integer) As Bitmap
        ' Returns a new tSize bitmap made of this layer's gradient from funDrawJbImage, with
        ' nextBmp drawn over it in the pattern named by conWay. Each copy is drawn at nextBmp's
        ' own pixel size tw by th, except in the two particle modes, which shrink it. An unmatched
        ' conWay returns the plain gradient. The caller owns the returned clone; the work canvas
        ' and its Graphics are disposed here, while nextBmp is left to the caller.
        Dim bmpWork As bitmapWork
        ' k starts at 0 as a VB local. It serves as the row counter in the two offset modes and as
        ' the copy counter in the two random modes.
        Dim tw, th, x, y, k As Integer
        Dim sngScale As Single
        tw = nextBmp.Width
        th = nextBmp.Height
        With bmpWork
            ' New Bitmap copies the gradient into a bitmap this method owns and draws on.
            .myBitmap = New Bitmap(funDrawJbImage(arrBackPz(intLayerNo).color1, arrBackPz(intLayerNo).color2, arrBackPz(intLayerNo).jbWay, tSize))
            .bitmapGraphics = Graphics.FromImage(.myBitmap)
            ' Randomize reseeds Rnd from the timer, so the random modes lay out differently on
            ' each call.
            Randomize()
            Select Case conWay
                Case "均匀平铺"
                    ' The loops run up to and including tSize, so the last row and column start at
                    ' or before the edge and are clipped; a 100 by 100 tile on an 800 by 600
                    ' canvas gives 9 columns by 7 rows.
                    For y = 0 To tSize.Height Step th
                        For x = 0 To tSize.Width Step tw
                            .bitmapGraphics.DrawImage(nextBmp, x, y, tw, th)
                        Next
                    Next
                Case "斜角平铺"
                    ' 每行比上一行右移三分之一个图案，连成斜线
                    For y = 0 To tSize.Height Step th
                        ' The start is -tw plus (k*tw\3) Mod tw, which repeats every three rows:
                        ' with tw = 90 the rows begin at -90, -60, -30, then -90 again. Starting
                        ' left of zero keeps the left edge covered after the shift.
                        For x = -tw + (k * tw \ 3) Mod tw To tSize.Width Step tw
                            .bitmapGraphics.DrawImage(nextBmp, x, y, tw, th)
                        Next
                        k = k + 1
                    Next
                Case "棱形平铺"
                    ' 行内间隔一个图案，隔行错开一个图案，各图案中心排成菱形格
                    For y = 0 To tSize.Height Step th
                        ' Even rows start at 0 and odd rows at tw, both stepping 2*tw; with tw =
                        ' 90, even rows draw at x = 0, 180, 360 and odd rows at x = 90, 270, 450.
                        For x = (k Mod 2) * tw To tSize.Width Step 2 * tw
                            .bitmapGraphics.DrawImage(nextBmp, x, y, tw, th)
                        Next
                        k = k + 1
                    Next
                Case "随机平铺"
                    ' 图案数约等于铺满画布所需的个数
                    For k = 1 To (tSize.Width \ tw + 1) * (tSize.Height \ th + 1)
                        ' Each copy is centred on a random point between 0 and the canvas size, so
                        ' copies can hang up to half their size off any edge.
                        .bitmapGraphics.DrawImage(nextBmp, CInt(Rnd() * tSize.Width) - tw \ 2, CInt(Rnd() * tSize.Height) - th \ 2, tw, th)
                    Next
                Case "规则粒子"
                    ' 缩成三分之一的小图案，间隔一个小图案排列
                    For y = 0 To tSize.Height Step Math.Max(1, 2 * th \ 3)
                        For x = 0 To tSize.Width Step Math.Max(1, 2 * tw \ 3)
                            .bitmapGraphics.DrawImage(nextBmp, x, y, Math.Max(1, tw \ 3), Math.Max(1, th \ 3))
                        Next
                    Next
                Case "随机粒子"
                    ' 大小随机（十分之一到二分之一）的小图案撒在随机位置
                    For k = 1 To 2 * (tSize.Width \ tw + 1) * (tSize.Height \ th + 1)
                        sngScale = 0.1 + Rnd() * 0.4
                        .bitmapGraphics.DrawImage(nextBmp, CInt(Rnd() * tSize.Width), CInt(Rnd() * tSize.Height), Math.Max(1, CInt(tw * sngScale)), Math.Max(1, CInt(th * sngScale)))
                    Next
            End Select
            ' The clone gives the caller a bitmap independent of the canvas disposed on the next
            ' lines.
            funDrawTcImage = .myBitmap.Clone
            .bitmapGraphics.Dispose()
            .myBitmap.Dispose()
        End With
    End Function
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subBackMove
    '子程序目的：设置背景色，纯色，图片
    '建立日期：2011-02-16
    '更改日期：2011-09-14
    Friend Sub subBackMove()
        '数据说明：
        '变量名     ：用途
        '======================================================================================================================
        If Mid(arrBackPz(intBjLayer).inWay, 1, 4) = "场景中止" Then
            bolBjthreCancel = True
            Exit Sub
        End If
        Dim bmpWork As bitmapWork
        With bmpWork
            '构造画布
            '==================================================================================================================
            Dim showRect As New Rectangle(0, 0, WIDTH0, HEIGHT0)
            .myBitmap = New Bitmap(WIDTH0, HEIGHT0)
            .bitmapGraphics = Graphics.FromImage(.myBitmap)
            '构造文件图像
            '==================================================================================================================
            Dim extBmp As Bitmap = Nothing
            Dim cc As Byte, ckw As Boolean, bmpRect As Rectangle
            ' cc is the position of the last backslash once slashes are turned into backslashes; 0
            ' means a bare picture name, looked up under strDicTemp in the folder named after its
            ' first character.
            cc = funRat(Replace(arrBackPz(intBjLayer).name, "/", "\"), "\")
            If cc = 0 Then  '只有图片名称
                ' Existence is tested with backslashes and the file is then opened with forward
                ' slashes; Windows accepts both separators for the same path.
                ckw = File.Exists(strDicTemp & "\image\" & Mid(arrBackPz(intBjLayer).name, 1, 1) & "_image\" & arrBackPz(intBjLayer).name)
                If Not ckw Then
                    ' Leaving here also skips the disposal and the final bolBjthreCancel = True at
                    ' the end of the method.
                    Exit Sub
                End If
                extBmp = New Bitmap(strDicTemp & "/image/" & Mid(arrBackPz(intBjLayer).name, 1, 1) & "_image/" & arrBackPz(intBjLayer).name)
            Else  '图片名称带路径
                ckw = File.Exists(arrBackPz(intBjLayer).name)
                If Not ckw Then
                    Exit Sub
                End If
                extBmp = New Bitmap(arrBackPz(intBjLayer).name)
            End If
            Dim sourX, sourY As Short
            Dim sourWidth, sourHeight As Short
            ' sourWidth and sourHeight hold the picture's size as Short, the width one more than
            ' the bitmap's; every scan range below is measured from them against the canvas size.
            sourWidth = extBmp.Width + 1
            sourHeight = extBmp.Height
            '录制动画
            '==================================================================================================================
            Dim beiNum, speedScan, pauseTime As Short
            ' Characters 6 and 7 of inWay are the speed word. It becomes the pixel step per frame,
            ' from 5 for "特快" down to 1 for "特慢", and any other word leaves it 0. "瞬间进出-中速" gives
            ' a step of 3.
            Select Case Mid(arrBackPz(intBjLayer).inWay, 6, 2)
                Case Is = "特快" : speedScan = 5
                Case Is = "快速" : speedScan = 4
                Case Is = "中速" : speedScan = 3
                Case Is = "慢速" : speedScan = 2
                Case Is = "特慢" : speedScan = 1
            End Select
            ' Each frame sleeps 50 ms, so a pass takes at least one frame count times 50 ms; a 300
            ' pixel scan at step 3 is 101 frames, about five seconds.
            pauseTime = 50
            '构造动画效果
            Dim conWay As String, ts As Integer
            ' The first four characters select the effect. A mode with no Case below, such as
            ' "瞬间进出" from subDefaultBack, draws nothing and goes straight to cleanup.
            conWay = Mid(arrBackPz(intBjLayer).inWay, 1, 4)
            Select Case conWay
                Case Is = "平面扫描"
                    '上下扫描
                    For ts = 0 To sourHeight - HEIGHT0 Step speedScan
                        ' DoEvents handles pending window messages; the cancel flag is then
                        ' tested, so a cancel set elsewhere stops the pass before the next frame
                        ' is drawn.
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        sourY = ts
                        bmpRect = New Rectangle(0, sourY, WIDTH0, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        ' A fresh clone is stored each frame, so the layer image is never the
                        ' canvas this thread goes on drawing into.
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                    '左右扫描
                    For ts = 0 To sourWidth - WIDTH0 Step speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        sourX = ts
                        bmpRect = New Rectangle(sourX, sourHeight - HEIGHT0, WIDTH0, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                    '顶端到底部
                    For ts = sourHeight - HEIGHT0 To 0 Step -speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        bmpRect = New Rectangle(sourWidth - WIDTH0, ts, WIDTH0, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                    '底端到顶部
                    For ts = sourWidth - WIDTH0 To Int((sourWidth - WIDTH0) / 2) Step -speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        bmpRect = New Rectangle(ts, 0, WIDTH0, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                    '右边到左边
                    For ts = 0 To Int((sourWidth - WIDTH0) / 2) Step speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        sourY = ts
                        bmpRect = New Rectangle(sourY, sourHeight - HEIGHT0, WIDTH0, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                Case Is = "由远到近"
                    ' The source window shrinks from the whole picture towards its centre, so the
                    ' picture seems to grow on screen. ts trims both sides, and sourY trims the
                    ' top in proportion while the window keeps the picture's bottom edge. Take a
                    ' width excess of 200 and a height excess of 100. The last frame (ts = 100)
                    ' then cuts 100 pixels from each side and Int(100*100/200/2) = 25 rows from
                    ' the top.
                    For ts = 0 To CInt(Int((sourWidth - WIDTH0) / 2)) Step speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        arrBackPz(intBjLayer).image = extBmp
                        sourY = Int(ts * (sourHeight - HEIGHT0) / (sourWidth - WIDTH0) / 2)
                        bmpRect = New Rectangle(ts, sourY, sourWidth - (ts * 2), sourHeight - sourY)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                Case Is = "由近到远"
                    ' Here ts falls from half the width excess to 0, so the window widens back to
                    ' the full picture. sourY is ts times the height excess over the width excess,
                    ' twice the 由远到近 value; with the same 200 and 100 excesses the first frame
                    ' cuts 50 rows from the top.
                    For ts = CInt(Int((sourWidth - WIDTH0) / 2)) To 0 Step -speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        sourY = Int(ts * ((sourHeight - HEIGHT0) / 2) / ((sourWidth - WIDTH0) / 2))
                        bmpRect = New Rectangle(ts, sourY, sourWidth - (ts * 2), sourHeight - sourY)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                Case Is = "图片淡入"
                    ' The picture is first stretched to canvas size and that copy becomes extBmp,
                    ' so funTransImage works on a canvas-sized image.
                    .bitmapGraphics.DrawImage(extBmp, 0, 0, WIDTH0, HEIGHT0)
                    extBmp = .myBitmap.Clone()
                    Dim bjImage As Bitmap
                    ' The funTransImage result for "25" stays up for 50 frames of 50 ms, about 2.5
                    ' seconds, unless cancelled; a clone of the stretched picture then replaces
                    ' it.
                    bjImage = funTransImage(extBmp, "25")
                    arrBackPz(intBjLayer).image = bjImage
                    For ts = 1 To 50
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        Threading.Thread.Sleep(pauseTime)
                    Next
                    ' Any error raised by the final clone is swallowed, which leaves the
                    ' funTransImage result as the layer image.
                    Try
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                    Catch exErr As Exception
                    End Try
                Case Is = "图片渐隐"
                    Dim iaAttr As New System.Drawing.Imaging.ImageAttributes
                    Dim cm As New System.Drawing.Imaging.ColorMatrix
                    Try
                        ' All 25 entries start at zero. The loop then sets the diagonal entries
                        ' for red, green, blue and alpha to fc, so each colour channel and the
                        ' opacity are scaled by fc and nothing is added.
                        With cm
                            .Matrix00 = 0
                            .Matrix01 = 0
                            .Matrix02 = 0
                            .Matrix03 = 0
                            .Matrix04 = 0
                            .Matrix10 = 0
                            .Matrix11 = 0
                            .Matrix12 = 0
                            .Matrix13 = 0
                            .Matrix14 = 0
                            .Matrix20 = 0
                            .Matrix21 = 0
                            .Matrix22 = 0
                            .Matrix23 = 0
                            .Matrix24 = 0
                            .Matrix30 = 0
                            .Matrix31 = 0
                            .Matrix32 = 0
                            .Matrix33 = 0
                            .Matrix34 = 0
                            .Matrix40 = 0
                            .Matrix41 = 0
                            .Matrix42 = 0
                            .Matrix43 = 0
                            .Matrix44 = 0
                        End With
                        Dim fc As Single
                        Dim rectST As New Rectangle(0, 0, WIDTH0, HEIGHT0)
                        ' fc steps down from 1 by 0.02, about 51 frames. The canvas is not cleared
                        ' between frames, so each fainter copy is composited over the previous
                        ' frame rather than over transparency.
                        For fc = 1 To 0 Step -0.02
                            Application.DoEvents()
                            If bolBjthreCancel Then Exit For
                            cm.Matrix00 = fc
                            cm.Matrix11 = fc
                            cm.Matrix22 = fc
                            cm.Matrix33 = fc
                            iaAttr.SetColorMatrix(cm, Imaging.ColorMatrixFlag.Default, Imaging.ColorAdjustType.Bitmap)
                            ' The whole picture, 0,0,sourWidth,sourHeight in source pixels, is
                            ' scaled into the canvas rectangle through the colour matrix in
                            ' iaAttr.
                            .bitmapGraphics.DrawImage(extBmp, rectST, 0, 0, sourWidth, sourHeight, GraphicsUnit.Pixel, iaAttr)
                            arrBackPz(intBjLayer).image = .myBitmap.Clone
                            Threading.Thread.Sleep(pauseTime)
                        Next
                    Catch exErr As Exception
                    End Try
                Case Is = "中心扩展"
                    ' The picture is stretched to the canvas, kept as extBmp, and the canvas is
                    ' then cleared to transparent so that only the growing ellipse shows it.
                    .bitmapGraphics.DrawImage(extBmp, 0, 0, WIDTH0, HEIGHT0)
                    extBmp = .myBitmap.Clone
                    .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                    Dim tb As TextureBrush, ts2, ts3 As Single, ts1 As Integer
                    ' A TextureBrush tiles from the Graphics origin, so each pixel inside the
                    ' ellipse shows the stretched picture's pixel at the same canvas position.
                    tb = New TextureBrush(New Bitmap(extBmp))
                    ts3 = 50
                    ts2 = 50 * HEIGHT0 / WIDTH0
                    ts1 = (HEIGHT0 - ts2) / 2
                    sourX = Int((WIDTH0 - 50) / 2)
                    ' Each frame the ellipse width ts3 grows by 2*speedScan while its left edge ts
                    ' moves left by speedScan, keeping it roughly centred. The height follows the
                    ' canvas aspect ratio, and ts1 centres it vertically. At step 3 the width goes
                    ' 56, 62, 68 from a start of 50, and the loop ends when the left edge reaches
                    ' 0.
                    For ts = sourX To 0 Step -speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        ts3 = ts3 + (speedScan * 2)
                        ts2 = ts3 * HEIGHT0 / WIDTH0
                        ts1 = (HEIGHT0 - ts2) / 2
                        .bitmapGraphics.FillEllipse(tb, ts - 4, ts1, ts3, ts2)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                Case Is = "水帘洞开"
                    .bitmapGraphics.DrawImage(extBmp, 0, 0, WIDTH0, HEIGHT0)
                    extBmp = .myBitmap.Clone
                    .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                    Dim chuangK As Short
                    chuangK = 10
                    sourX = Int((WIDTH0 - 10) / 2)
                    ' A vertical strip opens from the centre: its left edge ts moves left by
                    ' speedScan and its width chuangK grows by 2*speedScan from 10. The same
                    ' rectangle is both source and destination, so the stretched picture is copied
                    ' in place, strip by strip, over the cleared canvas.
                    For ts = sourX To 0 Step -speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        chuangK = chuangK + (speedScan * 2)
                        bmpRect = New Rectangle(ts, 0, chuangK, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, bmpRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                Case Is = "孔雀开屏"
                    .bitmapGraphics.DrawImage(extBmp, 0, 0, WIDTH0, HEIGHT0)
                    extBmp = .myBitmap.Clone
                    .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                    Dim tb As TextureBrush, xiaFan As Short, chuangK As Short
                    tb = New TextureBrush(New Bitmap(extBmp))
                    xiaFan = 265
                    chuangK = 3
                    ' The pie's bounding box is twice the canvas size and starts half a canvas to
                    ' the left, so its centre is the bottom middle of the canvas and the wedge
                    ' fans upward from there.
                    bmpRect = New Rectangle((-WIDTH0) / 2, 0, WIDTH0 * 2, HEIGHT0 * 2)
                    ' GDI+ measures angles clockwise from the positive x axis, so 265° points
                    ' almost straight up. Each frame the start angle drops by speedScan and the
                    ' sweep grows by 2*speedScan. At step 5 that is 8 frames, and the last sweep
                    ' is 3 + 8*10 + 4 = 87°, from 230° to 317°.
                    For ts = xiaFan To 230 Step -speedScan
                        Application.DoEvents()
                        If bolBjthreCancel Then Exit For
                        chuangK = chuangK + (2 * speedScan)
                        .bitmapGraphics.FillPie(tb, bmpRect, ts, chuangK + 4)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Next
                Case Is = "百叶窗式"
            End Select
            '撤资源
            '==================================================================================================================
            .myBitmap.Dispose()
            .bitmapGraphics.Dispose()
            extBmp.Dispose()
            bolBjthreCancel = True
        End With
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subBackEffect
    '子程序目的：处理前景色，纯色，图片，特效图
    '建立日期：2011-02-16
    '更改日期：2011-02-16
    Friend Sub subBackEffect()
        '数据说明：
        '变量名     ：用途
        '======================================================================================================================
        '初始化粒子画布
        '======================================================================================================================
        drawParticle.myBitmap = New Bitmap(WIDTH0, HEIGHT0)
        drawParticle.bitmapGraphics = Graphics.FromImage(drawParticle.myBitmap)
        Dim bmpWork As bitmapWork
        With bmpWork
            Dim cc As Byte, shuZw, CK As Byte
            '构造画布
            '==================================================================================================================
            .myBitmap = New Bitmap(WIDTH0, HEIGHT0)
            .bitmapGraphics = Graphics.FromImage(.myBitmap)
            ' A bare name is looked up under strDicTemp in its first-letter folder, as in
            ' subBackMove; a missing file ends the method before any loop starts.
            cc = funRat(Replace(arrBackPz(intBjLayer).name, "/", "\"), "\")
            Dim extBmp As Bitmap, ckw As Boolean
            If cc = 0 Then  '只有图片名称
                ckw = File.Exists(strDicTemp & "\image\" & Mid(arrBackPz(intBjLayer).name, 1, 1) & "_image\" & arrBackPz(intBjLayer).name)
                If Not ckw Then
                    Exit Sub
                End If
                extBmp = New Bitmap(strDicTemp & "/image/" & Mid(arrBackPz(intBjLayer).name, 1, 1) & "_image/" & arrBackPz(intBjLayer).name)
            Else  '图片名带路径
                ckw = File.Exists(arrBackPz(intBjLayer).name)
                If Not ckw Then
                    Exit Sub
                End If
                extBmp = New Bitmap(arrBackPz(intBjLayer).name)
            End If
            Dim sourX, sourY As Short
            Dim sourWidth, sourHeight As Short
            sourWidth = extBmp.Width + 1
            sourHeight = extBmp.Height
            ' From here extBmp is the canvas-sized stretched copy, so the scroll offsets below are
            ' in canvas pixels.
            .bitmapGraphics.DrawImage(extBmp, 0, 0, WIDTH0, HEIGHT0)
            extBmp = .myBitmap.Clone
            '录制动画
            '==================================================================================================================
            Dim beiNum, speedScan, pauseTime As Short
            Select Case Mid(arrBackPz(intBjLayer).Effect, 6, 2)
                Case Is = "特快" : speedScan = 5
                Case Is = "快速" : speedScan = 4
                Case Is = "中速" : speedScan = 3
                Case Is = "慢速" : speedScan = 2
                Case Is = "特慢" : speedScan = 1
            End Select
            pauseTime = 50

            '构造动画效果
            Dim conWay As String
            conWay = Mid(arrBackPz(intBjLayer).Effect, 1, 4)
            Dim showRect, bmpRect As Rectangle
            Select Case conWay
                ' sourWidth starts as the picture width plus one and then acts as the wrap offset,
                ' growing by speedScan and dropping to 0 once past WIDTH0. With WIDTH0 = 800 and
                ' offset 100, canvas columns 0-99 show picture columns 700-799 and columns 100-799
                ' show columns 0-699. The picture therefore scrolls right and re-enters from the
                ' left.
                Case Is = "左进循环"
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel Then Exit Do
                        sourWidth = sourWidth + speedScan
                        If sourWidth > WIDTH0 Then sourWidth = 0
                        showRect = New Rectangle(0, 0, sourWidth, HEIGHT0)
                        bmpRect = New Rectangle(WIDTH0 - sourWidth, 0, sourWidth, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        showRect = New Rectangle(sourWidth, 0, WIDTH0 - sourWidth, HEIGHT0)
                        bmpRect = New Rectangle(0, 0, WIDTH0 - sourWidth, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop
                ' Same two-part split as 左进循环, with the offset falling by speedScan each frame and
                ' reset to 0 once it is below -WIDTH0.
                Case Is = "右进循环"
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel Then Exit Do
                        sourWidth = sourWidth - speedScan
                        If sourWidth < -WIDTH0 Then sourWidth = 0
                        showRect = New Rectangle(0, 0, sourWidth, HEIGHT0)
                        bmpRect = New Rectangle(WIDTH0 - sourWidth, 0, sourWidth, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        showRect = New Rectangle(sourWidth, 0, WIDTH0 - sourWidth, HEIGHT0)
                        bmpRect = New Rectangle(0, 0, WIDTH0 - sourWidth, HEIGHT0)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop
                ' Vertical form of the split: the top sourHeight rows of the picture go to the
                ' bottom of the canvas and the remaining rows fill the top; the offset falls by
                ' speedScan and returns to 0 once below -HEIGHT0.
                Case Is = "上进循环"
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel Then Exit Do
                        sourHeight = sourHeight - speedScan
                        If sourHeight < -HEIGHT0 Then sourHeight = 0
                        showRect = New Rectangle(0, HEIGHT0 - sourHeight, WIDTH0, sourHeight)
                        bmpRect = New Rectangle(0, 0, WIDTH0, sourHeight)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        showRect = New Rectangle(0, 0, WIDTH0, HEIGHT0 - sourHeight)
                        bmpRect = New Rectangle(0, sourHeight, WIDTH0, HEIGHT0 - sourHeight)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop
                ' The offset rises by speedScan and wraps to 0 once above HEIGHT0. With HEIGHT0 =
                ' 600 and offset 150, picture rows 0-149 appear at canvas rows 450-599 and rows
                ' 150-599 appear at rows 0-449.
                Case Is = "下进循环"
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel Then Exit Do
                        sourHeight = sourHeight + speedScan
                        If sourHeight > HEIGHT0 Then sourHeight = 0
                        showRect = New Rectangle(0, HEIGHT0 - sourHeight, WIDTH0, sourHeight)
                        bmpRect = New Rectangle(0, 0, WIDTH0, sourHeight)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        showRect = New Rectangle(0, 0, WIDTH0, HEIGHT0 - sourHeight)
                        bmpRect = New Rectangle(0, sourHeight, WIDTH0, HEIGHT0 - sourHeight)
                        .bitmapGraphics.DrawImage(extBmp, showRect, bmpRect, GraphicsUnit.Pixel)
                        arrBackPz(intBjLayer).image = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop
                Case Is = "倾盆大雨"
                    Dim rnum As Byte, rItem As Short, rHeight As Short, rainPen As Pen, rainDrops() As rainLine
                    rnum = 30
                    ReDim rainDrops(rnum - 1)
                    Randomize()
                    ' rItem is the column spacing, WIDTH0 divided by 30 and stored as a Short. For
                    ' WIDTH0 = 800 it is 27, so drop 0 starts between x = -23 and -14 and each
                    ' later drop one column further right.
                    rItem = WIDTH0 / rnum
                    For cc = 0 To rnum - 1
                        rainDrops(cc).x = -50 + rItem * (1 + cc) + Int(Rnd() * 10) '随机确定雨点的X轴位置
                        rainDrops(cc).y = Int((Rnd()) * (HEIGHT0 - 300)) '随机确定雨直线的Y轴位置
                        rainDrops(cc).life = True
                    Next
                    rainPen = New Pen(Color.Azure, 1)
                    rHeight = 15
                    ' The drop sprite is a 5 by 15 bitmap holding two short slanted Azure lines;
                    ' it is cloned into extBmp and the work canvas is then replaced by a full-size
                    ' one.
                    .myBitmap = New Bitmap(5, rHeight)
                    .bitmapGraphics = Graphics.FromImage(.myBitmap)
                    .bitmapGraphics.DrawLine(rainPen, 0, 0, 5, rHeight)
                    .bitmapGraphics.DrawLine(rainPen, 3, 8, 5, 16)
                    extBmp = CType(.myBitmap.Clone(), Bitmap)
                    .myBitmap = New Bitmap(WIDTH0, HEIGHT0)
                    .bitmapGraphics = Graphics.FromImage(.myBitmap)
                    speedScan = 200 / speedScan
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel Then Exit Do
                        ' The canvas is cleared to transparent every frame, so only the drops show
                        ' and none of the previous frame remains.
                        .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                        For cc = 0 To rnum - 1
                            If rainDrops(cc).life = True Then
                                .bitmapGraphics.DrawImage(extBmp, rainDrops(cc).x, rainDrops(cc).y, 5, rHeight)
                                ' Drops move 5 right and 10 down per frame, a fixed slant. One
                                ' leaving the bottom or right edge restarts near its own column
                                ' with 0-4 pixels of jitter, at a random height below HEIGHT0 -
                                ' 150.
                                rainDrops(cc).x += 5
                                rainDrops(cc).y += 10
                                If rainDrops(cc).y >= HEIGHT0 Or rainDrops(cc).x >= WIDTH0 Then
                                    Randomize()
                                    rainDrops(cc).x = -50 + rItem * (1 + cc) + Int(Rnd() * 5)
                                    rainDrops(cc).y = Int((Rnd()) * (HEIGHT0 - 150))
                                End If
                            End If
                        Next
                        ' imgParticle receives a clone rather than the canvas, because the canvas
                        ' is cleared again on the next frame.
                        imgParticle = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop
                Case Is = "漫天飞雪"
                    Dim quKs As String, snum As Integer, snowFlake() As particle
                    quKs = strDicAppl & "/image/Icon/常用图片/WZ六角雪花.gif"
                    '无特效图片继续后继动画
                    ckw = File.Exists(quKs)
                    ' Without the snowflake picture the method returns before any frame, leaving
                    ' bolCjthreCancel and imgParticle as they were.
                    If Not ckw Then Exit Sub

                    snum = 30
                    ReDim snowFlake(snum - 1)
                    Randomize()
                    ' Each flake gets a random x from 1 to WIDTH0, a y below HEIGHT0 - 50, a fall
                    ' speed from 1 to just under 7 pixels per frame and a scale below 0.2.
                    For cc = 0 To snum - 1
                        snowFlake(cc).x = Int(Rnd() * WIDTH0 + 1)
                        snowFlake(cc).y = Int((Rnd() * (HEIGHT0 - 50)))
                        snowFlake(cc).speed = Rnd() * 6 + 1
                        snowFlake(cc).life = True
                        snowFlake(cc).scale = Rnd() * 0.2
                        snowFlake(cc).image = New Bitmap(quKs)
                    Next
                    extBmp = snowFlake(0).image
                    sourWidth = snowFlake(0).image.Width
                    sourHeight = snowFlake(0).image.Height
                    ' All flakes are drawn from extBmp through sarc, which covers the whole
                    ' picture; only the destination position and size differ per flake.
                    Dim sarc As Rectangle = New Rectangle(0, 0, sourWidth, sourHeight)
                    .myBitmap = New Bitmap(WIDTH0, HEIGHT0)
                    .bitmapGraphics = Graphics.FromImage(.myBitmap)
                    speedScan = 200 / speedScan
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel = True Then Exit Do
                        .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                        For cc = 0 To snum - 1
                            If snowFlake(cc).life = True Then
                                showRect = New Rectangle(CType(snowFlake(cc).x, Integer), CType(snowFlake(cc).y, Integer), ((sourWidth * snowFlake(cc).scale)), ((sourHeight * snowFlake(cc).scale)))
                                .bitmapGraphics.DrawImage(extBmp, showRect, sarc, GraphicsUnit.Pixel)
                                Randomize()
                                ' Int(Rnd()*20+1) gives 1 to 20, four values for each remainder 0
                                ' to 4. The five drifts +1, -1, +2, -3, +3 are therefore equally
                                ' likely and average +0.4 pixel per frame, a slow rightward drift.
                                CK = Int(Rnd() * 20 + 1) Mod 5
                                Select Case CK
                                    Case 0
                                        snowFlake(cc).x = snowFlake(cc).x + 1
                                    Case 1
                                        snowFlake(cc).x = snowFlake(cc).x - 1
                                    Case 2
                                        snowFlake(cc).x = snowFlake(cc).x + 2
                                    Case 3
                                        snowFlake(cc).x = snowFlake(cc).x - 3
                                    Case 4
                                        snowFlake(cc).x = snowFlake(cc).x + 3
                                End Select
                                snowFlake(cc).y = snowFlake(cc).y + snowFlake(cc).speed
                                ' A flake past the bottom restarts at the top with a new random x;
                                ' its speed and scale stay as they were.
                                If snowFlake(cc).y >= HEIGHT0 Then
                                    snowFlake(cc).x = Int(Rnd() * WIDTH0 + 1)
                                    snowFlake(cc).y = 0
                                End If
                            End If
                        Next
                        imgParticle = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop

                Case Is = "气球飘泊"
                    Dim rCount As Short, qiqCk() As String, airBalloon() As particle
                    Dim qiqShu As Integer, qiqName As String, gdLe As String
                    rCount = 10
                    ReDim airBalloon(rCount - 1)
                    qiqCk = New String() {"WT红热气球.gif", "WT花热气球.gif", "WT黄热气球.gif"}
                    Randomize()
                    For cc = 0 To rCount - 1
                        airBalloon(cc).x = 0
                        ' Ten balloons start at the left edge at random heights from 2 to HEIGHT0
                        ' - 149, with horizontal speeds from 1 to just under 4 pixels per frame.
                        airBalloon(cc).y = Int((Rnd() * (HEIGHT0 - 150))) + 2
                        airBalloon(cc).speed = Rnd() * 3 + 1
                        airBalloon(cc).life = True
                        ' shuZw is 0, 1 or 2 and picks one of the three balloon pictures; a
                        ' missing picture ends the method partway through set-up.
                        shuZw = CType(Int(Rnd() * 3), Byte)
                        qiqName = qiqCk(shuZw)
                        '无特效图片继续后继动画
                        ckw = File.Exists(strDicAppl & "\image\Icon\常用图片\" & qiqName)
                        If Not ckw Then Exit Sub
                        airBalloon(cc).image = New Bitmap(strDicAppl & "/image/Icon/常用图片/" & qiqName)
                        If qiqName = "WT黄热气球.gif" Then
                            airBalloon(cc).scale = Rnd() * 1
                        Else
                            airBalloon(cc).scale = Rnd() * 1
                        End If
                    Next
                    .myBitmap = New Bitmap(WIDTH0, HEIGHT0)
                    .bitmapGraphics = Graphics.FromImage(.myBitmap)
                    speedScan = 200 / speedScan
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel = True Then Exit Do
                        .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                        For cc = 0 To rCount - 1
                            sourWidth = airBalloon(cc).image.Width
                            sourHeight = airBalloon(cc).image.Height
                            ' Here showRect is the whole source picture and bmpRect the
                            ' destination, scaled by this balloon's scale.
                            showRect = New Rectangle(0, 0, sourWidth, sourHeight)
                            bmpRect = New Rectangle(CType(airBalloon(cc).x, Integer), _
                                CType(airBalloon(cc).y, Integer), _
                                CType(Int(sourWidth * airBalloon(cc).scale), Integer), _
                                CType(Int(sourHeight * airBalloon(cc).scale), Integer))
                            .bitmapGraphics.DrawImage(airBalloon(cc).image, bmpRect, _
                                showRect, GraphicsUnit.Pixel)
                            airBalloon(cc).x = airBalloon(cc).x + airBalloon(cc).speed
                            Randomize()
                            ' The vertical jitter values +1, -1, +2, -2 and 0 are equally likely
                            ' and average zero, so balloons wobble without drifting up or down
                            ' overall.
                            CK = Int(Rnd() * 20 + 1) Mod 5
                            Select Case CK
                                Case 0
                                    airBalloon(cc).y = airBalloon(cc).y + 1
                                Case 1
                                    airBalloon(cc).y = airBalloon(cc).y - 1
                                Case 2
                                    airBalloon(cc).y = airBalloon(cc).y + 2
                                Case 3
                                    airBalloon(cc).y = airBalloon(cc).y - 2
                                Case 4
                                    airBalloon(cc).y = airBalloon(cc).y + 0
                            End Select
                            ' Past the right edge a balloon restarts at x = 0 with a new height
                            ' from 10 to HEIGHT0 - 141.
                            If airBalloon(cc).x >= WIDTH0 Then
                                Randomize()
                                airBalloon(cc).x = 0
                                airBalloon(cc).y = Int((Rnd() * (HEIGHT0 - 150))) + 10
                            End If
                        Next
                        imgParticle = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop
                Case Is = "落英缤纷"
                    Dim rCount As Short
                    Dim gdLe As String
                    rCount = 10
                    Dim huaBa() As particle = New particle(rCount - 1) {}, huaBaName() As String
                    huaBaName = New String() {"ZH三叶花瓣.gif", "ZH六角花瓣.gif", _
                        "ZH三白花瓣.gif", "ZH喇叭花瓣.gif", "ZH紫色花瓣.gif", _
                        "ZH四叶花瓣.gif", "ZH黄色花瓣.gif", "ZH一红花瓣.gif"}
                    Randomize()
                    For cc = 0 To rCount - 1
                        ' Petals start at x from -100 to WIDTH0 - 101 and y up to HEIGHT0 - 101.
                        ' They move 1 to just under 6 pixels per frame on both axes, and each uses
                        ' one of the eight names picked by shuZw from 0 to 7.
                        huaBa(cc).x = Int(Rnd() * WIDTH0 - 100)
                        huaBa(cc).y = Int((Rnd() * (HEIGHT0 - 100)))
                        huaBa(cc).speed = Rnd() * 5 + 1
                        huaBa(cc).life = True
                        huaBa(cc).scale = Rnd() * 1.0
                        shuZw = CType(Int(Rnd() * 8), Byte)
                        gdLe = huaBaName(shuZw)
                        '无特效图片继续后继动画
                        ckw = File.Exists(strDicAppl & "\image\Icon\常用图片\" & gdLe)
                        If Not ckw Then Exit Sub
                        huaBa(cc).image = New Bitmap(strDicAppl & "/image/Icon/常用图片/" & gdLe)
                    Next
                    .myBitmap = New Bitmap(WIDTH0, HEIGHT0)
                    .bitmapGraphics = Graphics.FromImage(.myBitmap)
                    speedScan = 200 / speedScan
                    Dim rotate As Single
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel = True Then Exit Do
                        .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                        rotate = rotate + 4
                        For cc = 0 To rCount - 1
                            extBmp = huaBa(cc).image
                            sourWidth = extBmp.Width
                            sourHeight = extBmp.Height
                            showRect = New Rectangle(0, 0, sourWidth, sourHeight)
                            bmpRect = New Rectangle(CType(huaBa(cc).x, Integer), _
                                CType(huaBa(cc).y, Integer), _
                                CType(Int(sourWidth * huaBa(cc).scale), Integer), _
                                CType(Int(sourHeight * huaBa(cc).scale), Integer))
                            .bitmapGraphics.DrawImage(extBmp, bmpRect, showRect, GraphicsUnit.Pixel)
                            ' Adding the same speed to x and y moves each petal along a 45°
                            ' diagonal towards the lower right.
                            huaBa(cc).x = huaBa(cc).x + huaBa(cc).speed
                            huaBa(cc).y = huaBa(cc).y + huaBa(cc).speed
                            If huaBa(cc).y >= HEIGHT0 Or huaBa(cc).x >= WIDTH0 Then
                                Randomize()
                                ' Int(Rnd()*10) is even for five of its ten values, so a petal
                                ' re-enters along the top edge or down the left edge with equal
                                ' odds.
                                shuZw = CType(Int(Rnd() * 10), Byte)
                                If shuZw Mod 2 = 0 Then
                                    huaBa(cc).x = Int(Rnd() * WIDTH0 - 100)
                                    huaBa(cc).y = 0
                                Else
                                    huaBa(cc).x = 0
                                    huaBa(cc).y = Int((Rnd() * (HEIGHT0 - 100)))
                                End If
                            End If
                        Next
                        imgParticle = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop
                Case Is = "火树银花"
                    Dim yHuaS As Integer, ewSW As Integer, Clor As String, yanhua() As fireball
                    ' Fireworks run in bursts of 50 sparks. ewSW counts live sparks, and a new
                    ' burst launches only when it is 0, which is also its starting value.
                    yHuaS = 50 '烟花数量
                    ReDim yanhua(yHuaS - 1)
                    Dim hBalls() As String = New String() {"TF红色星光.gif", "TF绿色星光.gif", _
                        "TF青色星光.gif", "TF黄色星光.gif"}
                    '无特效图片继续后继动画
                    If Not IO.File.Exists(strDicAppl & "\image\Icon\常用图片\TF红色星光.gif") Then Exit Sub

                    extBmp = Image.FromFile(strDicAppl & "/image/Icon/常用图片/TF红色星光.gif")
                    sourWidth = extBmp.Width
                    sourHeight = extBmp.Height
                    bmpRect = New Rectangle(0, 0, sourWidth, sourHeight)
                    Dim dSiz As New Size(100, 100)
                    Dim img3, img2, img1 As System.Drawing.Image
                    ' Three 100 by 100 halo images from funDrawCircle; one is picked by colour
                    ' each time a burst starts.
                    img3 = funDrawCircle(Color.OrangeRed, dSiz, 100)
                    img2 = funDrawCircle(Color.Green, dSiz, 100)
                    img1 = funDrawCircle(Color.Cyan, dSiz, 80)
                    Dim grap As Graphics = myQcmd.PictureBoxBj1.CreateGraphics
                    Clor = Nothing '烟花颜色

                    '构造画布
                    '==================================================================================================================
                    .myBitmap = New Bitmap(WIDTH0, HEIGHT0)
                    .bitmapGraphics = Graphics.FromImage(.myBitmap)
                    '烟花赋值----------------------------------------
                    Dim y As Short, launchX, launchY As Short
                    Randomize()
                    Do
                        Application.DoEvents()
                        If bolCjthreCancel Then Exit Sub
                        '发射烟花弹
                        '==================================================================================================================
                        .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                        If ewSW = 0 Then
                            ' The launch point is random, with x below WIDTH0 - 50 and y below
                            ' HEIGHT0 - 150; the Short y below is a colour index 0 to 3 into
                            ' hBalls.
                            launchX = Int(Rnd() * (WIDTH0 - 50))
                            launchY = Int(Rnd() * (HEIGHT0 - 150))
                            y = Int(Rnd() * 4)
                            For CK = 0 To yHuaS - 1
                                If bolCjthreCancel Then Exit Do
                                yanhua(CK).x = launchX
                                yanhua(CK).y = launchY
                                yanhua(CK).lasted = 0
                                ' CK Mod 8 cycles through eight directions: right, up-right, up,
                                ' up-left, left, down-left, down, down-right, since screen y grows
                                ' downward. Each non-zero component is 1 to 10 pixels per frame.
                                ' The 50 sparks cover the eight directions six or seven times
                                ' each.
                                Select Case (CK Mod 8)
                                    Case 0
                                        yanhua(CK).vx = Int(Rnd() * 10 + 1)
                                        yanhua(CK).vy = -0
                                        Exit Select
                                    Case 1
                                        yanhua(CK).vx = Int(Rnd() * 10 + 1)
                                        yanhua(CK).vy = -Int(Rnd() * 10 + 1)
                                        Exit Select
                                    Case 2
                                        yanhua(CK).vx = -0
                                        yanhua(CK).vy = -Int(Rnd() * 10 + 1)
                                        Exit Select
                                    Case 3
                                        yanhua(CK).vx = -Int(Rnd() * 10 + 1)
                                        yanhua(CK).vy = -Int(Rnd() * 10 + 1)
                                        Exit Select
                                    Case 4
                                        yanhua(CK).vx = -Int(Rnd() * 10 + 1)
                                        yanhua(CK).vy = -0
                                        Exit Select
                                    Case 5
                                        yanhua(CK).vx = -Int(Rnd() * 10 + 1)
                                        yanhua(CK).vy = Int(Rnd() * 10 + 1)
                                        Exit Select
                                    Case 6
                                        yanhua(CK).vx = -0
                                        yanhua(CK).vy = Int(Rnd() * 10 + 1)
                                        Exit Select
                                    Case 7
                                        yanhua(CK).vx = Int(Rnd() * 10 + 1)
                                        yanhua(CK).vy = Int(Rnd() * 10 + 1)
                                        Exit Select
                                End Select
                                yanhua(CK).exist = True
                                ' An even launchX gives every spark the picture chosen by y, with
                                ' Clor to match, and index 3 also maps to "red". An odd launchX
                                ' gives each spark a random one of the first three pictures and
                                ' sets Clor to "red".
                                If launchX Mod 2 = 0 Then
                                    yanhua(CK).image = New Bitmap(strDicAppl & "/image/Icon/常用图片/" & hBalls(y))
                                    Clor = Switch(y = 0, "red", y = 1, "green", y = 2, "cyan", y = 3, "red")
                                Else
                                    yanhua(CK).image = New Bitmap(strDicAppl & "/image/Icon/常用图片/" & hBalls(Int(Rnd() * 3)))
                                    Clor = "red"
                                End If
                                ' Sparks start at scale 0.3 and lose 0.008 per frame, so a spark
                                ' that stays on the canvas reaches scale 0 after about 38 frames.
                                yanhua(CK).scale = 0.3
                            Next
                            ewSW = yHuaS
                            '播放烟花音乐
                            If myQcmd.音效效果Menu.Checked Then
                                If strDoType <> "工具-音乐播放" Then
                                    '判定文件存在否
                                    If Not IO.File.Exists(strDicAppl & "\music\SZ焰火爆炸.mp3") Then Exit Sub
                                    myQcmd.AWMP.URL = strDicAppl & "\music\SZ焰火爆炸.mp3"
                                End If
                            End If
                            '烟花爆炸光晕
                            Dim burstImg As System.Drawing.Image = Switch(Clor = "red", img3, Clor = "green", img2, Clor = "cyan", img1)
                            .bitmapGraphics.DrawImage(burstImg, launchX - 40, launchY - 40)
                            imgParticle = .myBitmap.Clone
                        End If
                        .bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
                        For CK = 0 To yHuaS - 1
                            Application.DoEvents()
                            ' Exit Sub here, as at the top of the loop, leaves without running the
                            ' closing lines that set bolCjthreCancel and clear imgParticle.
                            If bolCjthreCancel Then Exit Sub
                            If yanhua(CK).exist = True Then
                                yanhua(CK).scale -= 0.008
                                showRect = New Rectangle(CType(yanhua(CK).x, Integer), CType(yanhua(CK).y, Integer), _
                                    CType(Int(sourWidth * yanhua(CK).scale), Integer), CType(Int(sourHeight * yanhua(CK).scale), Integer))
                                .bitmapGraphics.DrawImage(yanhua(CK).image, showRect, bmpRect, GraphicsUnit.Pixel)
                                yanhua(CK).x = yanhua(CK).x + yanhua(CK).vx
                                ' Adding 0.04 × lasted² to vy makes each spark fall faster over
                                ' time; at lasted = 10 the extra drop is 4 pixels that frame, so
                                ' upward sparks slow, turn and fall.
                                yanhua(CK).y = CType(yanhua(CK).y + (yanhua(CK).vy + 0.04 * yanhua(CK).lasted * yanhua(CK).lasted), Single)
                                yanhua(CK).lasted = yanhua(CK).lasted + 1
                                ' A spark dies at any canvas edge or when its scale is used up.
                                ' Each death lowers ewSW, and once all 50 are gone the next frame
                                ' launches a new burst.
                                If yanhua(CK).x <= 0 Or yanhua(CK).x >= WIDTH0 _
                                    Or yanhua(CK).y <= 0 Or yanhua(CK).y >= HEIGHT0 Or yanhua(CK).scale <= 0 Then
                                    yanhua(CK).exist = False
                                    ewSW = ewSW - 1
                                End If
                            End If
                        Next
                        imgParticle = .myBitmap.Clone
                        Threading.Thread.Sleep(pauseTime)
                    Loop
                Case Is = "燃烧"
            End Select
            ' Reached after Exit Do or an unmatched mode: the effect is marked finished and
            ' imgParticle is set to Nothing.
            bolCjthreCancel = True
            imgParticle = Nothing
        End With
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subEffectView
    '子程序目的：DatagridView1 Cell 的双击效果
    '更改日期：2011-08-31
    '------------------------------------------------------------------------------
    Friend Sub subEffectView()
        '数据说明：
        '变量名     ：用途
        '----------------------------------------------------------------------------------------------------------------------
        Dim ColNum, RowNo As Integer, colName, cellValue As String
        ' Responds to DataGridView1's current cell. It records the row and column, writes the
        ' cell's value into the layer array chosen by strDoType, and starts the thread that
        ' replays the change. Mode and speed sit in separate columns but are stored together as
        ' "<mode>-<speed>", the form that subBackMove and subBackEffect parse.
        Try
            RowNo = myQcmd.DataGridView1.CurrentCell.RowIndex
            ColNum = myQcmd.DataGridView1.CurrentCell.ColumnIndex
            colName = myQcmd.DataGridView1.Columns(ColNum).Name
            ' RowNo and ColNum are read before CurrentCell is cleared; any exception, such as
            ' there being no current cell, ends the method.
            myQcmd.DataGridView1.CurrentCell = Nothing
        Catch exErr As Exception
            Exit Sub
        End Try
        Try
            ' cellValue holds the clicked cell's value, such as an entry name or a speed word.
            cellValue = myQcmd.DataGridView1.Rows(RowNo).Cells(ColNum).Value
        Catch exErr As Exception
            Exit Sub
        End Try
        ' The same cell is made current again once its value has been read.
        myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1.Item(ColNum, RowNo)
        Select Case strDoType
            Case Is = "编辑-歌词-音乐前景"
                intQjLayer = RowNo
            Case Is = "编辑-歌词-音乐背景"
                intBjLayer = RowNo
            Case Is = "编辑-文字"
                Select Case colName
                    Case Is = "inWay"
                        ' Mid(inway, 5, 3) keeps the separator and the speed, so "瞬间进出-中速" with
                        ' the new value "平面扫描" becomes "平面扫描-中速". The speed column instead keeps
                        ' the first five characters and appends the new speed.
                        arrWordPz(RowNo).inway = cellValue & Mid(arrWordPz(RowNo).inway, 5, 3)
                    Case Is = "speedIn"
                        arrWordPz(RowNo).inway = Mid(arrWordPz(RowNo).inway, 1, 5) & cellValue
                    Case Else
                        Exit Sub
                End Select
                ' bolWzthreCancel is cleared first so the word thread does not stop at once, and
                ' the thread receives RowNo as its argument.
                bolWzthreCancel = False
                Dim wzThread As New Threading.Thread(AddressOf thrWordMove)
                wzThread.Start(RowNo)
            Case Is = "编辑-背景"
                intBjLayer = 0
            Case Is = "编辑-前景"
                myQcmd.PictureBoxBj1.Refresh()
        End Select
        Select Case strDoType
            ' intBjLayer, set in the Select above, is the layer the started threads animate, while
            ' the edit itself is written to arrBackPz(RowNo).
            Case Is = "编辑-歌词-音乐背景", "编辑-背景"
                '背景
                Select Case colName
                    Case Is = "inWay"
                        If cellValue = "图片淡入" Then arrBackPz(0).image = New Bitmap(WIDTH0, HEIGHT0)
                        ' The new mode is joined with the row's speedIn cell. "平面扫描" with "快速"
                        ' makes inWay "平面扫描-快速", which subBackMove reads as mode 平面扫描 with step 4.
                        arrBackPz(RowNo).inWay = cellValue & "-" & myQcmd.DataGridView1.Rows(RowNo).Cells("speedIn").Value
                    Case Is = "speedIn"
                        arrBackPz(RowNo).inWay = myQcmd.DataGridView1.Rows(RowNo).Cells("inWay").Value & "-" & cellValue
                    Case Is = "effect"
                        arrBackPz(RowNo).Effect = cellValue & "-" & myQcmd.DataGridView1.Rows(RowNo).Cells("speedEff").Value
                    Case Is = "speedEff"
                        intBjLayer = RowNo
                        arrBackPz(RowNo).Effect = myQcmd.DataGridView1.Rows(RowNo).Cells("effect").Value & "-" & cellValue
                    Case Is = "wlfs"
                        ' The wlfs column sets tcWay, puts a clone of drawBack.myBitmap into the
                        ' row's image cell, and saves it as intCmId.jpg under strDicAppl/image.
                        ' subBackShow checks that file first for ZH, TF and TH pattern names.
                        arrBackPz(RowNo).tcWay = cellValue
                        Dim myNext As Image
                        myNext = New Bitmap(arrBackPz(RowNo).name)
                        myNext = drawBack.myBitmap.Clone
                        myQcmd.DataGridView1.Rows(RowNo).Cells("image").Value = myNext
                        myNext.Save(strDicAppl & "/image/" & intCmId & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
                End Select
                Select Case colName
                    Case Is = "inWay", "speedIn"
                        ' subBackMove sets bolBjthreCancel True when it finishes and tests it
                        ' every frame, so it is cleared before the new thread starts.
                        bolBjthreCancel = False
                        Dim bjThread As New Threading.Thread(AddressOf subBackMove)
                        bjThread.Start()
                    Case Is = "effect", "speedEff"
                        ' A running effect is told to stop, and given time to, before the new one starts.
                        If bolCjthreCancel = False Then
                            bolCjthreCancel = True
                            Threading.Thread.Sleep(200)
                        End If
                        bolCjthreCancel = False
                        Dim cjThread As New Threading.Thread(AddressOf subBackEffect)
                        cjThread.Start()
                End Select
            Case Is = "编辑-歌词-音乐前景", "编辑-前景"
                '前景
                Select Case colName
                    Case Is = "inWay"
                        arrFronPz(RowNo).inWay = cellValue & "-" & myQcmd.DataGridView1.Rows(RowNo).Cells("speedIn").Value
                    Case Is = "speedIn"
                        arrFronPz(RowNo).inWay = myQcmd.DataGridView1.Rows(RowNo).Cells("inWay").Value & "-" & cellValue
                    Case Else
                        Exit Sub
                End Select
                ' The foreground and GIF threads are signalled to stop; a new subFronMove thread
                ' starts only when the row is not a GIF layer.
                arrFronPz(RowNo).move = True
                bolQjthreCancel = True
                bolGifthreCancel = True
                intQjLayer = RowNo
                If arrFronPz(RowNo).gifShow Then
                Else
                    bolQjthreCancel = False
                    Dim qjThread As New Threading.Thread(AddressOf subFronMove)
                    qjThread.Start()
                End If
        End Select
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subStartBj
    '子程序目的：背景色
    '建立日期：2011-09-17
    '更改日期：2011-09-19
    Friend Sub subStartBj()
        '数据说明：
        '变量名     ：用途
        '======================================================================================================================
        '背景色->运行前->恢复初始状态
        '======================================================================================================================
        If myQcmd.Label2.Visible Then
            ' When Label2 is visible, both labels are reset and hidden; Label2 is first placed
            ' just to the right of PictureBoxBj1.
            With myQcmd.Label2
                .Image = Nothing
                .Text = "0:0"
                .AutoSize = True
                .Visible = True
                .Left = myQcmd.PictureBoxBj1.Left + myQcmd.PictureBoxBj1.Width
                .Visible = False
            End With
            myQcmd.Label1.Text = Nothing
            myQcmd.Label1.Visible = False
        End If
        ' Layer 0 is set to the default picture from strDicAppl/image/Icon/常用图片; nothing here
        ' checks that the file exists before Image.FromFile reads it.
        arrBackPz(0).name = "CW光影之三.jpg"  '预设背景名称
        Dim mbm As Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/" & arrBackPz(0).name)
        arrBackPz(0).image = mbm
        ' ReDim without Preserve drops all word and foreground entries, leaving three and two
        ' empty ones.
        ReDim arrWordPz(2)
        ReDim arrFronPz(1)
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subGetBackPz
    '子程序目的：下载，提取背景文件
    '建立日期：2011-09-17
    '------------------------------------------------------------------------------
    '数据说明：
    '变量名     ：用途
    '-------------------------------------------------------------
    Friend Sub subGetBackPz()
        Try
            Dim vsv As String, ckw As Boolean
            Dim cc As Short, jbPzZw As String, webPath As String, strLetter As String
            ' myRowQt(3) holds the background record as '|' separated fields. funGetString reads
            ' them with indexes 1 to 7 as name, inWay, Effect, colour one, colour two, jbWay and
            ' tcWay.
            vsv = myRowQt(3).ToString
            ' An empty record, or any exception while parsing, falls back to subDefaultBack, which
            ' overwrites every field set so far.
            If Len(vsv) > 0 Then
                '文件地址
                jbPzZw = funGetString(vsv, "|", 1)
                arrBackPz(0).name = jbPzZw
                ' With bolNet set, a bare picture name missing from strDicTemp is fetched from
                ' strDicWeb/image/<first character>_image/ into the same relative path under
                ' strDicTemp. Names with a backslash and the literal "color" are not downloaded.
                If bolNet Then
                    '判断文件的位置是在硬盘上，还是网上
                    cc = InStrRev(jbPzZw, "\")
                    If cc = 0 Then  '表示只有文件名，无路径
                        If jbPzZw = "color" Then
                            myQcmd.PictureBoxBj1.BackColor = arrBackPz(0).color1
                        Else
                            strLetter = Mid(jbPzZw, 1, 1)
                            webPath = strDicWeb & "/image/" & strLetter & "_image/" & jbPzZw
                            jbPzZw = strDicTemp & "\image\" & strLetter & "_image\" & jbPzZw
                            ckw = File.Exists(jbPzZw)
                            If Not ckw Then
                                myQcmd.提示Status.Text = "正在搜索资源，请稍候！"
                                intCdlTime = 0
                                subDownFile(webPath, jbPzZw)
                            End If
                        End If
                    End If
                End If
                ' The picture box shows arrBackPz(0).image as it stands; this method loads no
                ' image for the new name.
                myQcmd.PictureBoxBj1.BackgroundImage = arrBackPz(0).image
                '进入方式
                arrBackPz(0).inWay = funGetString(vsv, "|", 2)
                '过场特效
                arrBackPz(0).Effect = funGetString(vsv, "|", 3)
                '颜色一
                jbPzZw = "," & funGetString(vsv, "|", 4) & ","
                arrBackPz(0).color1 = Color.FromArgb(255, CType(funGetString(jbPzZw, ",", 1), Integer), _
                    CType(funGetString(jbPzZw, ",", 2), Integer), _
                    CType(funGetString(jbPzZw, ",", 3), Integer))
                '颜色二
                jbPzZw = "," & funGetString(vsv, "|", 5) & ","
                arrBackPz(0).color2 = Color.FromArgb(255, CType(funGetString(jbPzZw, ",", 1), Integer), _
                    CType(funGetString(jbPzZw, ",", 2), Integer), _
                    CType(funGetString(jbPzZw, ",", 3), Integer))
                '渐变方式
                arrBackPz(0).jbWay = funGetString(vsv, "|", 6)
                '图片特殊效果
                arrBackPz(0).tcWay = funGetString(vsv, "|", 7)
            Else
                subDefaultBack()
            End If
        Catch exErr As Exception
            subDefaultBack()
        End Try

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subDefaultBack
    '子程序目的：预设背景
    '建立日期：2011-02-05
    '更改日期：2011-02-05
    '------------------------------------------------------------------------------
    '数据说明：
    '变量名     ：用途
    '-------------------------------------------------------------
    Friend Sub subDefaultBack()
        ' Restores layer 0 to fixed settings. Neither "瞬间进出" nor "正常显示" has a Case in subBackMove
        ' or subBackEffect, so with these values those routines draw no frames. tcWay "斜角平铺"
        ' selects the offset-row tiling in funDrawTcImage.
        arrBackPz(0).name = "CW光影之三.jpg"  '预设背景名称
        arrBackPz(0).image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/" & arrBackPz(0).name)
        arrBackPz(0).inWay = "瞬间进出-中速"
        arrBackPz(0).Effect = "正常显示-中速"
        arrBackPz(0).color1 = Color.FromArgb(255, 0, 0, 0)
        arrBackPz(0).color2 = Color.FromArgb(255, 255, 255, 255)
        arrBackPz(0).jbWay = "左右对半"
        arrBackPz(0).tcWay = "斜角平铺"
    End Sub
End Module
