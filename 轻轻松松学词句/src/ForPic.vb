' Shows a paged sheet of picture thumbnails, drawn into the shared image imgSlt, next to the main
' command window, and turns a click on a thumbnail into the background or foreground picture of
' the grid's current row. The four navigation labels move the shared counter intPageNo, have
' subDrawPageSlt render that page into imgSlt, then draw imgSlt straight onto the form; Paint
' redraws the same image. Hit testing reads arrSLT, whose rows hold a thumbnail's left, top and
' file path. Closing disposes imgSlt and empties arrSLT and collPicture, so they must be filled
' again before paging works.
Imports System.ComponentModel

Public Class ForPic
    Dim maxY As Integer
    Dim picSW, picSH As Integer, drawFron() As bitmapWork
    Dim eX, eY As Integer   '记录鼠标的位置，主要用于边框缩放
    Private Shared _Itself As ForPic
    ''' <summary>
    ''' Hands out one live instance, creating a new one whenever the previous form was never made or
    ''' has been closed and disposed.
    ''' </summary>
    Public Shared ReadOnly Property Itself() As ForPic
        Get
            If _Itself Is Nothing OrElse _Itself.IsDisposed Then
                _Itself = New ForPic
            End If
            Return _Itself
        End Get
    End Property
    Private Sub ForPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Docks the form against the right edge of myQcmd, at the same top and height.
        Me.Location = New Point(myQcmd.Left + myQcmd.Width, myQcmd.Top)
        Me.Height = myQcmd.Height
    End Sub
    '功能：单击窗体
    Private Sub ForPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' 单击的缩略图成为表格当前行的背景或前景图片
        Dim k, intRow As Integer
        Dim strPic As String = Nothing
        Dim imgPic As Bitmap
        ' Only acts while thumbnails exist and the edit mode string begins with "编辑"; other modes
        ' ignore clicks.
        If arrSLT Is Nothing Or Mid(strDoType, 1, 2) <> "编辑" Then Exit Sub
        For k = 0 To UBound(arrSLT, 1)
            If arrSLT(k, 2) <> Nothing Then
                ' Each thumbnail covers an SLTDX-square from its stored left and top, right and
                ' bottom edges excluded: with left 0 and SLTDX 80, x 79 hits and x 80 does not. If
                ' several squares match, the last one wins.
                If e.X >= Val(arrSLT(k, 0)) And e.X < Val(arrSLT(k, 0)) + SLTDX And e.Y >= Val(arrSLT(k, 1)) And e.Y < Val(arrSLT(k, 1)) + SLTDX Then strPic = arrSLT(k, 2)
            End If
        Next
        If strPic = Nothing Then Exit Sub
        Try
            ' With no cell selected, reading RowIndex throws, which becomes the hint below.
            intRow = myQcmd.DataGridView1.CurrentCell.RowIndex
        Catch ex As Exception
            MsgBox("必须先在表格中选定图片所在的行！", vbOKOnly + vbInformation, "友情提示")
            Exit Sub
        End Try
        imgPic = New Bitmap(strPic)
        Select Case strDoType
            Case "编辑-背景", "编辑-歌词-音乐背景"
                arrBackPz(intRow).name = strPic
                arrBackPz(intRow).image = imgPic
                ' Records this row as the active background layer.
                intBjLayer = intRow
                myQcmd.DataGridView1.Rows(intRow).Cells("image").Value = imgPic
                ' 与"背景颜色"相反：开放图片的各列，锁定颜色列
                subGridColumnEditOk(intRow, ",inWay,speedIn,effect,speedEff,wlfs,")
                ' The picture columns open and the colour columns lock, so one row holds either a
                ' picture or a colour background.
                subGridColumnEditCancel(intRow, ",colorBack,colorFron,jbfs,")
            Case "编辑-前景", "编辑-歌词-音乐前景"
                arrFronPz(intRow).name = strPic
                ' Records whether the loaded picture is an animated image.
                arrFronPz(intRow).gifShow = ImageAnimator.CanAnimate(imgPic)
                ' The source area starts as the whole picture, matching the "0,0,w,h" text written
                ' to the souArea cell below.
                arrFronPz(intRow).souRect = New RectangleF(0, 0, imgPic.Width, imgPic.Height)
                ' 新图层没有大小时取图片大小，不超出画面
                If arrFronPz(intRow).size.IsEmpty Then arrFronPz(intRow).size = New Size(Math.Min(imgPic.Width, WIDTH0), Math.Min(imgPic.Height, HEIGHT0))
                intQjLayer = intRow
                ' Runs after intQjLayer points at this row and before the row is shown; the grid
                ' cells then copy the layer's image, and its location and size as "x,y" text.
                subDrawFronImage()
                arrFronPz(intRow).show = True
                myQcmd.DataGridView1.Rows(intRow).Cells("image").Value = arrFronPz(intRow).image
                myQcmd.DataGridView1.Rows(intRow).Cells("location").Value = arrFronPz(intRow).location.X & "," & arrFronPz(intRow).location.Y
                myQcmd.DataGridView1.Rows(intRow).Cells("size").Value = arrFronPz(intRow).size.Width & "," & arrFronPz(intRow).size.Height
                myQcmd.DataGridView1.Rows(intRow).Cells("souArea").Value = "0,0," & imgPic.Width & "," & imgPic.Height
        End Select
        myQcmd.PictureBoxBj1.Refresh()
    End Sub
    Private Sub ForPic_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        eX = e.X    '计算鼠标的位置（边框缩放）
        eY = e.Y
    End Sub
    Private Sub ForPic_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            ' Any failure, such as imgSlt not yet drawn or already disposed, is swallowed and the
            ' form stays unpainted.
            e.Graphics.DrawImage(imgSlt, 0, 0)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ForPic_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Steps run in order inside one Try, so a failure while disposing skips clearing
            ' arrSLT and collPicture.
            imgSlt.Dispose()
            arrSLT = Nothing
            collPicture.Clear()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ForPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click

    End Sub
    Private Sub labelHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelHome.Click
        Dim picSW As Int16 = Me.Width
        Dim picSH As Int16 = (Me.Height - StatusStrip1.Height)    '除去状态栏的高度
        Dim iX As Byte, iY As Byte, pagePicture As Int16
        Dim wdSize As Size = New Size(picSW, picSH)
        intPageNo = 1
        subDrawPageSlt(intPageNo, wdSize)
        ' Int truncates: width 500 with SLTDX 80 gives 6 columns, height 330 gives 4 rows, so 24
        ' thumbnails per page.
        iX = Int(picSW / SLTDX)    '横向放的张数
        iY = Int(picSH / SLTDX)    '纵向放的张数
        pagePicture = iX * iY
        Dim totalPicture As Int16 = collPicture.Count
        ' Next is enabled once the count reaches one full page; with exactly one page,
        ' labelNext_Click finds no page 2 and restores the counter.
        If totalPicture >= pagePicture Then
            labelHome.Enabled = True
            labelNext.Enabled = True
            labelFront.Enabled = False
            labelEnd.Enabled = False
        Else
            labelHome.Enabled = True
            labelNext.Enabled = False
            labelFront.Enabled = False
            labelEnd.Enabled = False
        End If
        '下面用图片绘制方式
        Dim gx As Graphics = Me.CreateGraphics()
        ' Draws on a temporary surface; Paint later repaints the same imgSlt.
        gx.Clear(Color.Black)
        gx.DrawImage(imgSlt, 0, 0)
        gx.Dispose()
    End Sub
    Private Sub labelNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelNext.Click
        Dim picSW As Int16 = Me.Width
        Dim picSH As Int16 = (Me.Height - StatusStrip1.Height)    '除去状态栏的高度
        Dim allPage As Byte, wdSize As Size = New Size(picSW, picSH), gx As Graphics

        allPage = funAllPage()                       '获得总页面数
        intPageNo = intPageNo + 1

        ' Stepping past the last page is undone and nothing is redrawn.
        If intPageNo > allPage Then
            intPageNo = intPageNo - 1
            Exit Sub
        Else
            subDrawPageSlt(intPageNo, wdSize)
        End If
        '下面用图片绘制方式
        If intPageNo < allPage Then
            labelHome.Enabled = True
            labelNext.Enabled = True
            labelFront.Enabled = True
            labelEnd.Enabled = True
        Else
            labelHome.Enabled = True
            labelNext.Enabled = False
            labelFront.Enabled = True
            labelEnd.Enabled = False
        End If
        gx = Me.CreateGraphics()
        gx.Clear(Color.Black)
        gx.DrawImage(imgSlt, 0, 0)
        gx.Dispose()

    End Sub

    Private Sub labelFront_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelFront.Click
        Dim picSW As Int16 = Me.Width
        Dim picSH As Int16 = (Me.Height - StatusStrip1.Height)    '除去状态栏的高度
        Dim allPage As Byte, wdSize As Size = New Size(picSW, picSH), gx As Graphics

        allPage = funAllPage()                       '获得总页面数
        intPageNo = intPageNo - 1

        ' Stepping below page 1 is undone and nothing is redrawn.
        If intPageNo < 1 Then
            intPageNo = intPageNo + 1
            Exit Sub
        Else
            subDrawPageSlt(intPageNo, wdSize)
        End If

        '下面用图片绘制方式
        If intPageNo > 1 Then
            labelHome.Enabled = True
            labelNext.Enabled = True
            labelFront.Enabled = True
            labelEnd.Enabled = True
        Else
            labelHome.Enabled = False
            labelNext.Enabled = True
            labelFront.Enabled = True
            labelEnd.Enabled = True
        End If
        gx = Me.CreateGraphics()
        gx.Clear(Color.Black)
        gx.DrawImage(imgSlt, 0, 0)
        gx.Dispose()
    End Sub
    Private Sub labelEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelEnd.Click
        Dim picSW As Int16 = Me.Width
        Dim picSH As Int16 = (Me.Height - StatusStrip1.Height)    '除去状态栏的高度
        Dim allPage As Byte, wdSize As Size = New Size(picSW, picSH), gx As Graphics
        allPage = funAllPage()                       '获得总页面数
        ' With no pictures allPage is 0, so page 0 is requested.
        intPageNo = allPage
        subDrawPageSlt(intPageNo, wdSize)

        '下面用图片绘制方式
        If allPage > 1 Then
            labelHome.Enabled = True
            labelNext.Enabled = False
            labelFront.Enabled = True
            labelEnd.Enabled = True
        Else
            labelHome.Enabled = True
            labelNext.Enabled = False
            labelFront.Enabled = False
            labelEnd.Enabled = False
        End If
        gx = Me.CreateGraphics()
        gx.Clear(Color.Black)
        gx.DrawImage(imgSlt, 0, 0)
        gx.Dispose()
    End Sub
    Public Function funAllPage() As Byte
        Dim picSW As Int16 = Me.Width
        Dim picSH As Int16 = (Me.Height - StatusStrip1.Height)    '除去状态栏的高度
        Dim wdSize As Size = New Size(picSW, picSH)
        Dim iX, iY As Byte, ixy As Int16, pageP As Single, pageZ As Int16, pageA As Byte

        ' Uses the same column and row arithmetic as labelHome_Click, so the page count agrees
        ' with the buttons enabled there.
        iX = Int(picSW / SLTDX)    '横向放的张数
        iY = Int(picSH / SLTDX)    '纵向放的张数
        ixy = iX * iY

        '计算页面数
        pageZ = collPicture.Count
        ' Rounds up: 25 pictures at 24 per page gives 1.04, so 2 pages; exactly 24 gives 1; none
        ' gives 0. The result must fit a Byte (0 to 255).
        pageP = pageZ / ixy
        If pageP = Int(pageP) Then
            pageA = pageP                    '页数
        Else
            pageA = Int(pageP) + 1                    '页数
        End If
        Return pageA
    End Function
End Class
