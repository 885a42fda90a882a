' Runs three learning modes in one form, chosen in Load by strDoType: a full-screen slideshow of
' sentences, an idiom chain game steered with the arrow keys, and a word-to-picture matching game
' played with the mouse. In every mode a separate thread, thrShowPicture, builds each frame from
' the shared layer arrays (arrBackPz, arrWordPz, arrWord, arrSnake, arrFronPz) in the shared
' drawBack bitmap and copies it to the form, while the UI thread changes those arrays. The
' slideshow loop subPlayCm and the chain loop threPlayWordPoint run on the UI thread. They pump
' messages with DoEvents so menu and key handlers keep working, and they end when booThreadStop is
' set. The drawing thread ends when bolShowPic is cleared; handlers that rebuild what it draws
' clear the flag, Join the old thread and start a new one. Most menu handlers set a speed, colour
' or count field that is read on the next frame, and keep their group's check marks exclusive.
Imports System.IO

Partial Public Class ForBc
    ''' <summary>
    ''' One moving or placed item. In the chain game arrWord holds falling idiom tiles, arrTrap the
    ''' fires, and arrSnake the body with the head at index 0; there arrow is a direction name such
    ''' as "UpArrow". In the matching game arrWord holds word tiles, and arrow is the picture file
    ''' name the word must be matched to. life marks a tile that can still be hit or clicked.
    ''' </summary>
    Private Structure particle   '结构定义
        Dim x As Integer   '粒子的坐标
        Dim y As Integer
        Dim life As Boolean   '是否存活
        Dim word As String   'WWYL文件名
        Dim image As Image
        Dim arrow As String   '方向
    End Structure
    ''' <summary>
    ''' Number of word tiles in one matching round. Arrays dimensioned 23 hold indices 0 to 23, and
    ''' Load refuses a data set of DCMTS entries or fewer.
    ''' </summary>
    Private Const DCMTS As Byte = 24
    ''' <summary>
    ''' Ends the UI-thread loops subPlayCm and threPlayWordPoint at their next DoEvents check;
    ''' starts True.
    ''' </summary>
    Private booThreadStop As Boolean = True
    ''' <summary>
    ''' Set by threGetWord when no idiom begins with the fourth character of the last eaten idiom;
    ''' threPlayWordPoint then treats the chain as ended.
    ''' </summary>
    Private booGameOver As Boolean = False
    ''' <summary>
    ''' In the slideshow this holds the reveal style name that subPlayCm switches on. The chain game
    ''' reuses it as a stage number: 0 at the start of a round and 3 once the chain has ended, so
    ''' the closing segment and the score are added only on the first ended frame.
    ''' </summary>
    Private intOutWay As String = "由小到大"
    Private intTime As Integer = 0
    Private myBrush As SolidBrush = New SolidBrush(Color.Yellow)
    ''' <summary>
    ''' Shared by two modes. In the slideshow it is the percent of the reveal done per 50 ms frame
    ''' (1, 3 or 5); in the chain game it is the number of pixels each live tile falls per frame (1,
    ''' 2 or 3).
    ''' </summary>
    Private intWordSpeed As Short = 1
    ''' <summary>
    ''' 4000 divided by this gives the number of 50 ms frames a finished entry stays on screen: 50
    ''' gives 80 frames (4 s), 80 gives 50 frames, and 100 gives 40.
    ''' </summary>
    Private intCmSpeed As Short = 50
    Private intSleepTime As Single = 10
    ''' <summary>
    ''' Number of fires subGetTrap places; the 障碍数目 menu sets 20, RECT (40) or 80.
    ''' </summary>
    Private intTrapNumber As Integer = RECT
    ''' <summary>
    ''' Side in pixels of word tiles, fires and body segments as drawn; it also keeps random
    ''' positions away from the right edge.
    ''' </summary>
    Private Const RECT As Integer = 40
    ''' <summary>
    ''' Direction last asked for by an arrow key. subGetWay may replace it when the head reaches an
    ''' edge.
    ''' </summary>
    Private strKey As String
    ''' <summary>
    ''' Direction applied on the previous frame; a difference from strKey resets intMoveStep to 1.
    ''' </summary>
    Private strKeyOld As String
    ''' <summary>
    ''' Pixels the head and body move per frame. Each key press adds 1, so repeated presses in one
    ''' direction speed the head up; a turn or an eaten tile drops it back to 1.
    ''' </summary>
    Private intMoveStep As Integer = 1
    ''' <summary>
    ''' Score: +1 for each right match and −2 for each wrong one, −2 for a burn when sound is on,
    ''' and an ended chain adds its idiom count.
    ''' </summary>
    Private intBcjf As Integer = 0
    ''' <summary>
    ''' intWordW and intWordH are the matching tile size, SLTDX+3 by SLTDX−20 (93 by 70 for SLTDX
    ''' 90). The two indexes hold the current word choice and grid cell choice.
    ''' </summary>
    Private intWordW, intWordH, intWordIndex, intImageIndex As Short
    ''' <summary>
    ''' Parallel lists filled from the database: a word and its picture file name share an index.
    ''' Load trims both to the usable rows.
    ''' </summary>
    Private arrCmLb(), arrQjLb() As String
    ''' <summary>
    ''' Tells thrShowPicture to draw the arrFronPz(0) overlay. subSldk sets it part way through the
    ''' reveal, and 单词配对开始 clears it.
    ''' </summary>
    Private bolWtdh As Boolean
    ''' <summary>
    ''' Working area of the primary screen. The full-screen modes size the form, the frame bitmap
    ''' and every random position from it.
    ''' </summary>
    Private recWorkArea As Rectangle
    Private arrWord(), arrTrap(), arrSnake() As particle
    ''' <summary>
    ''' Set by clicks in ForBc_MouseUp. A match is judged only once both are True, and both are then
    ''' cleared.
    ''' </summary>
    Private bolImageSelect, bolWordSelect As Boolean
    ''' <summary>
    ''' Keeps thrShowPicture looping; clearing it ends that thread after its current pass.
    ''' </summary>
    Private bolShowPic As Boolean = True
    ''' <summary>The drawing thread now running thrShowPicture; one runs at a time.</summary>
    Private thrShow As Threading.Thread
    Private Shared _Itself As ForBc

    ''' <summary>
    ''' The left-click handler is attached here instead of through a Handles clause; it returns at
    ''' once outside the matching game.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseUp, AddressOf ForBc_MouseUp
    End Sub

    ''' <summary>
    ''' Returns one shared form and makes a new one once the previous instance has been disposed, so
    ''' a disposed form is never handed out.
    ''' </summary>
    Public Shared ReadOnly Property Itself() As ForBc
        Get
            If _Itself Is Nothing OrElse _Itself.IsDisposed Then
                _Itself = New ForBc()
            End If
            Return ForBc._Itself
        End Get
    End Property

    ''' <summary>
    ''' Arrow keys only record the wanted direction in strKey; threPlayWordPoint applies it on its
    ''' next frame through subGetWay.
    ''' </summary>
    Private Sub ForBc_KeyDown(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles Me.KeyDown
        ' Keys are ignored while 成语接龙开始 is enabled, which in the chain game is the case between
        ' rounds.
        If 成语接龙开始MenuItem.Enabled Then
            Exit Sub
        End If
        '取得点击的键
        Select Case e.KeyCode
            Case Keys.Up : strKey = "UpArrow"
            Case Keys.Down : strKey = "DownArrow"
            Case Keys.Left : strKey = "LeftArrow"
            Case Keys.Right : strKey = "RightArrow"
        End Select
        ' Any key, arrow or not, adds a pixel of speed. subGetWay resets the speed when the
        ' direction really changes.
        intMoveStep = intMoveStep + 1
    End Sub

    ''' <summary>
    ''' Puts module state shared with other forms back to its resting values. It then stops both UI
    ''' loops and the drawing thread, silences the player on myQcmd and restarts that form's
    ''' BackgroundWorkerShow.
    ''' </summary>
    Private Sub ForBc_Disposed(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles Me.Disposed
        arrFourCm = Nothing
        colFourKey.Clear()
        intStart = 0
        SLTDX = 60
        imgSlt = Nothing

        ' booThreadStop ends subPlayCm or threPlayWordPoint at their next check, and bolShowPic
        ' False ends the drawing thread.
        booThreadStop = True
        myQcmd.AWMP.Ctlcontrols.stop()
        myQcmd.AWMP.URL = Nothing
        bolShowPic = False
        bolShowPictureStop = False
        myQcmd.BackgroundWorkerShow.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Sets the form up for the mode named by strDoType. Each case sizes the form, gives the shared
    ''' drawBack a frame bitmap and sets the background before it starts thrShowPicture, because
    ''' that thread draws into drawBack from its first pass.
    ''' </summary>
    Private Sub ForBc_Load(ByVal sender As Object, _
             ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read first, because the two full-screen cases size the form and the frame bitmap from
        ' it, and the chain game's random positions use it too.
        recWorkArea = Screen.PrimaryScreen.WorkingArea()
        ' KeyPreview lets the form see the arrow keys before a focused control takes them;
        ' ForBc_KeyDown depends on this.
        Me.KeyPreview = True
        Label1.BackgroundImage = Image.FromFile(strDicAppl & "/image/Icon/菜单背景倒.jpg")
        ' The menu takes the form's font, which Windows gives it too; Mono's menu font is larger,
        ' and the titles would run under the hint strip Label1.
        MenuStrip1.Font = Me.Font
        界面背景MenuItem.Enabled = True
        Select Case strDoType
            Case "学习-词句联播"
                Me.Text = "词句联播"
                Me.Height = recWorkArea.Height
                Me.Width = recWorkArea.Width
                Me.Location() = New Point(recWorkArea.X, recWorkArea.Y)
                drawBack.myBitmap = New Bitmap(recWorkArea.Width, _
                    recWorkArea.Height)
                drawBack.bitmapGraphics = _
                    Graphics.FromImage(drawBack.myBitmap)
                词句联播开始MenuItem.Enabled = True
                成语接龙开始MenuItem.Enabled = False
                成语接龙终止MenuItem.Enabled = False
                单词配对开始Menu.Enabled = False
                词句联播设置MenuItem.Enabled = True
                界面背景MenuItem.Enabled = True
                词句联播终止MenuItem.Enabled = False
                ' The slideshow starts on black; subPlayCm adds text only once 词句联播开始 is clicked.
                subDrawBackground("一团漆黑")
                bolShowPic = True
                thrShow = New Threading.Thread _
                    (AddressOf thrShowPicture)
                thrShow.Start()
            Case "学习-词语接龙"
                Me.Text = "成语接龙    玩家级别：★    积分＝0"
                Me.Height = recWorkArea.Height
                Me.Width = recWorkArea.Width
                Me.Location() = New Point(recWorkArea.X, recWorkArea.Y)
                drawBack.myBitmap = New Bitmap(recWorkArea.Width, _
                    recWorkArea.Height)
                drawBack.bitmapGraphics = _
                    Graphics.FromImage(drawBack.myBitmap)
                成语接龙开始MenuItem.Enabled = True
                成语接龙设置MenuItem.Enabled = True
                词句联播开始MenuItem.Enabled = False
                词句联播设置MenuItem.Enabled = False
                单词配对开始Menu.Enabled = False
                界面背景MenuItem.Enabled = True
                ' Tiles start falling at 1 pixel per frame, the 落字速度慢 value.
                intWordSpeed = 1
                Label1.Text = "提示：用方向键控制龙头，原方向连续按加速，转向时速度复原，碰边自动转向，碰词块身体加长，碰火焰失败！"
                ' The loading notice is drawn straight onto the form, because the drawing thread
                ' has not started yet and the data load below blocks the UI thread.
                Dim g As Graphics = Me.CreateGraphics()
                Dim f As New Font("宋体", 30, FontStyle.Bold, _
                    GraphicsUnit.Point)
                Dim str As String = "正在加载接龙数据，请稍候......"
                ' Rough centring that takes each character as twice the font size in points. For
                ' 18 characters at 30 points on a form 1920 pixels wide, x = (1920 − 30×18×2) / 2
                ' = 420.
                Dim fltX As Single = ((Me.Width() - f.SizeInPoints() _
                    * Len(str) * 2) / 2)
                Dim myBrush As New SolidBrush(Color.Orange)
                g.DrawString(str, f, myBrush, fltX, Me.Height() / 3)
                g.Dispose()
                Dim intUB As Integer
                ' UBound throws while arrFourCm has not been filled. intUB then stays 0, and the
                ' load below runs.
                Try
                    intUB = UBound(arrFourCm)
                Catch ex As Exception
                End Try
                ' Data are loaded only when fewer than 101 idioms are in memory; funGetFourCm(4,
                ' 1) is the same call 四字成语 makes. On failure the form stays open without a drawing
                ' thread.
                If intUB < 100 Then
                    Dim boolGet As Boolean = funGetFourCm(4, 1)
                    If boolGet = False Then
                        MsgBox("加载数据失败!", MsgBoxStyle.Information, "友情提示")
                        Exit Sub
                    End If
                End If
                ' The background must come first, because subGetTrap reloads the file named in
                ' arrBackPz(0).name and paints the fires onto it.
                subDrawBackground("CS崇山峻岭.jpg")
                subGetTrap()
                bolShowPic = True
                thrShow = New Threading.Thread _
                    (AddressOf thrShowPicture)
                thrShow.Start()
            Case "学习-单词配对"
                界面背景MenuItem.Enabled = False
                Me.Text = "单词配对"
                Dim intX, intY As Short
                intX = Screen.PrimaryScreen.Bounds.Width()
                intY = Screen.PrimaryScreen.Bounds.Height()
                ' Matching uses a fixed 726×540 window placed over the main form.
                Me.Height = 540
                Me.Width = 726
                Me.Location() = myQcmd.Location()
                ' Grid cell size for this mode. Disposed and 退出本窗口 set it back to 60.
                SLTDX = 90
                intWordW = SLTDX + 3
                intWordH = SLTDX - 20
                ' Picture matching is offered only online, where missing pictures can be
                ' downloaded.
                If bolNet Then
                    物品类Menu.Checked = True
                    汉英配对Menu.Checked = False
                    图文配对Menu.Enabled = True
                Else
                    图文配对Menu.Checked = False
                    汉英配对Menu.Checked = True
                    图文配对Menu.Enabled = False
                End If
                Me.ContextMenuStrip = ContextMenuStrip1
                intStart = 0
                drawBack.myBitmap = New Bitmap(726, 540)
                drawBack.bitmapGraphics = _
                    Graphics.FromImage(drawBack.myBitmap)
                Label1.Text = "游戏规则：先后单击对应的单词或图片。选中单词后右击有提示。"
                Label1.Left -= 70
                ' Only rows that have a picture column are requested; the loop below filters them
                ' further.
                strSql = "select CM,QJ from yybj0 where (len(QJ) > 0 )"
                strCQ = "QT"
                ' funDataJoin fills myTableQt with the query result and reports whether it
                ' succeeded.
                Dim b As Boolean = funDataJoin("yybj0.mdb", "yybj0", "<DB_PASSWORD>", 0, strCQ)
                If b Then
                    Dim intR As Short = myTableQt.Rows.Count
                    ' Sized for every row; trimmed below to the rows that are kept.
                    ReDim arrCmLb(intR - 1), arrQjLb(intR - 1)
                    Dim intI, intP, intQ, intJ As Short
                    Dim strCm, strQj As String
                    ' intJ counts kept rows and is the next free slot, so kept entries stay packed
                    ' from index 0.
                    For intI = 0 To intR - 1
                        myRowQt = myTableQt.Rows.Item(intI)
                        strCm = myRowQt(0)
                        strQj = myRowQt(1)
                        ' Only picture entries with exactly two "/" are kept.
                        intP = funCountString(strQj, "/")
                        If intP = 2 Then
                            ' Keeps the text from the third character to three characters past the
                            ' first ".". For example, in "A/B.gif/" the "." is at position 4, so
                            ' Mid(…, 3, 5) gives "B.gif".
                            intQ = InStr(strQj, ".")
                            strQj = Mid(strQj, 3, intQ + 1)
                            If strQj <> "XY讲课男孩.gif" Then '跳过初级dos图片
                                arrCmLb(intJ) = strCm
                                arrQjLb(intJ) = strQj
                                intJ += 1
                            End If
                        End If
                    Next
                    ' The table and row are released once their data are copied into the two
                    ' arrays.
                    myTableQt.Dispose()
                    myRowQt.Delete()
                    ' subGetWordImage draws DCMTS entries at random from these lists, so more than
                    ' 24 kept rows are required.
                    If intJ <= DCMTS Then
                        MsgBox("数据不足，退出！", MsgBoxStyle.Information, "友情提示")
                        Me.Close()
                        Exit Sub
                    End If
                    ' Trims both arrays to the kept rows. UBound is then intJ − 1, and
                    ' subGetWordImage uses it as its range.
                    ReDim Preserve arrCmLb(intJ - 1), arrQjLb(intJ - 1)
                    subGetWordImage()
                    bolShowPic = True
                    thrShow = New Threading.Thread _
                        (AddressOf thrShowPicture)
                    thrShow.Start()
                Else
                    MsgBox("获取数据失败，退出！", MsgBoxStyle.Information, "友情提示")
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Starts the slideshow on the UI thread. subPlayCm returns only when 词句联播终止 or closing the
    ''' form sets booThreadStop.
    ''' </summary>
    Private Sub 词句联播开始MenuItem_Click(ByVal sender As Object, _
               ByVal e As System.EventArgs) _
               Handles 词句联播开始MenuItem.Click
        ' Cleared before subPlayCm runs; otherwise its first check would end it at once.
        booThreadStop = False
        ' Layer 1 of arrWordPz is replaced with a blank 1×1 bitmap before subPlayCm starts filling
        ' layer 0.
        arrWordPz(1).image = New Bitmap(1, 1)
        词句联播设置MenuItem.Enabled = False
        词句联播终止MenuItem.Enabled = True
        词句联播开始MenuItem.Enabled = False
        界面背景MenuItem.Enabled = False
        ' The drawing thread is restarted if 词句联播终止 has stopped it.
        If Not bolShowPic Then
            bolShowPic = True
            thrShow = New Threading.Thread _
                (AddressOf thrShowPicture)
            thrShow.Start()
        End If
        subPlayCm()
    End Sub

    ''' <summary>
    ''' Acts only while a show is running. booThreadStop ends subPlayCm at its next frame check, and
    ''' clearing bolShowPic ends the drawing thread.
    ''' </summary>
    Private Sub 词句联播终止MenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles 词句联播终止MenuItem.Click
        If booThreadStop = False Then
            booThreadStop = True
            bolShowPic = False
            词句联播设置MenuItem.Enabled = True
            词句联播终止MenuItem.Enabled = False
            词句联播开始MenuItem.Enabled = True
            界面背景MenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The slideshow loop. Like threPlayWordPoint it runs on the UI thread with DoEvents and ends
    ''' on booThreadStop. Each entry of arrListSave is drawn in myBrush into text layer 0, which
    ''' thrShowPicture draws, brought in the intOutWay style by intWordSpeed percent a 50 ms frame,
    ''' then held for 4000/intCmSpeed frames (快 2 s, 中 2.5 s, 慢 4 s). The list wraps round.
    ''' </summary>
    Private Sub subPlayCm()
        ' intI indexes arrListSave and starts at 0, so each show begins with the first entry.
        Dim intI, intP, intW, intH As Integer
        Dim strWord As String
        Dim bmpFull As Bitmap
        ' 72-pixel bold text. Each entry is measured and rendered once at this size and then cut
        ' or scaled on each frame.
        Dim myFont As New Font("宋体", 72, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim myGraphics As Graphics = Me.CreateGraphics
        Do
            strWord = arrListSave(intI)
            ' 与打字识记相同：在"，"后换行，逗号留在首行
            intP = InStr(strWord, "，")
            ' Example: "ab，cd" becomes "ab，", a line break and "cd", and MeasureString then gives
            ' the size of both lines.
            If intP > 0 Then strWord = Mid(strWord, 1, intP) & vbCrLf & Trim(Mid(strWord, intP + 1))
            Dim sizeWord As SizeF = myGraphics.MeasureString(strWord, myFont)
            ' The bitmap is exactly the measured text size, so every reveal style below works in
            ' its coordinates.
            bmpFull = New Bitmap(CInt(sizeWord.Width), CInt(sizeWord.Height))
            Dim g As Graphics = Graphics.FromImage(bmpFull)
            g.DrawString(strWord, myFont, myBrush, 0, 0)
            g.Dispose()
            ' 比屏幕宽的词句按屏宽缩小
            If bmpFull.Width > recWorkArea.Width Then bmpFull = New Bitmap(bmpFull, _
                recWorkArea.Width, bmpFull.Height * recWorkArea.Width \ bmpFull.Width)
            intP = 0
            Do   '出现过程，intP为完成的百分数
                Application.DoEvents()
                If booThreadStop Then Exit Sub
                ' Percent done, capped at 100 so the last frame shows the whole bitmap. With
                ' intWordSpeed 3 it runs 3, 6, … 99, 100, which is 34 frames, about 1.7 s.
                intP = Math.Min(intP + intWordSpeed, 100)
                ' Kept at 1 pixel or more, because a zero-sized Bitmap or clone rectangle is not
                ' accepted.
                intW = Math.Max(1, bmpFull.Width * intP \ 100)
                intH = Math.Max(1, bmpFull.Height * intP \ 100)
                Select Case intOutWay
                    Case "左右扩展"   '居中的一段逐步加宽
                        ' Cuts the middle intW columns out of the full bitmap and centres them, so
                        ' the text opens outward from the middle.
                        arrWordPz(0).image = bmpFull.Clone(New Rectangle((bmpFull.Width - intW) \ 2, _
                            0, intW, bmpFull.Height), bmpFull.PixelFormat)
                        arrWordPz(0).location = New Point((recWorkArea.Width - intW) \ 2, _
                            (recWorkArea.Height - bmpFull.Height) \ 2)
                    Case "自右向左"   '从右边缘移到居中
                        arrWordPz(0).image = bmpFull
                        ' x = W − (W + w)·p/200 starts at W, just past the right edge, and reaches
                        ' (W − w)/2 at p = 100. For W 1920 and w 600, p 100 gives 1920 − 1260 =
                        ' 660.
                        arrWordPz(0).location = New Point(recWorkArea.Width - (recWorkArea.Width _
                            + bmpFull.Width) * intP \ 200, (recWorkArea.Height - bmpFull.Height) \ 2)
                    Case Else   '由小到大
                        ' A scaled copy grows from 1 pixel to full size around the centre of the
                        ' area; any other style name also ends up here.
                        arrWordPz(0).image = New Bitmap(bmpFull, intW, intH)
                        arrWordPz(0).location = New Point((recWorkArea.Width - intW) \ 2, _
                            (recWorkArea.Height - intH) \ 2)
                End Select
                Threading.Thread.Sleep(50)
            Loop While intP < 100
            ' Hold time in 50 ms frames. DoEvents and the stop check keep running, so menus still
            ' answer during the pause.
            For intH = 1 To 4000 \ intCmSpeed   '停留，切换越快停得越短
                Application.DoEvents()
                If booThreadStop Then Exit Sub
                Threading.Thread.Sleep(50)
            Next
            ' Wraps to 0 after the last entry, so the show repeats until it is stopped.
            intI = (intI + 1) Mod (UBound(arrListSave) + 1)
        Loop
    End Sub
    ''' <summary>
    ''' Starts a chain round. It picks a start direction and a start idiom, builds the first falling
    ''' tiles and a one-segment body, then runs threPlayWordPoint on the UI thread until the round
    ''' is stopped or lost.
    ''' </summary>
    Private Sub 成语接龙开始MenuItem_Click(ByVal sender As Object, _
             ByVal e As System.EventArgs) _
             Handles 成语接龙开始MenuItem.Click
        成语接龙设置MenuItem.Enabled = False
        成语接龙开始MenuItem.Enabled = False
        成语接龙终止MenuItem.Enabled = True
        界面背景MenuItem.Enabled = False
        Label1.Text = "操作提示：按方向键改变龙头方向，连续按加速，反方向按速度复原。"
        ' With sound on, the background music repeats 10 times; otherwise the player is cleared.
        If 声音打开MenuItem.Checked Then
            myQcmd.AWMP.settings.playCount() = 10
            myQcmd.AWMP.URL = strDicAppl & "\music\QS轻松音乐.mp3"
        Else
            ForQcmd.Itself.AWMP.URL = Nothing
        End If

        ' Clears the ended state of the previous round. intOutWay 0 lets a chain that ends later
        ' add its closing segment once.
        booGameOver = False
        intOutWay = 0
        Dim UB, intI As Integer
        Dim strWord As String
        Randomize()
        ' 1 to 100, so mod 4 can pick any of the four directions. strKeyOld is set to match, so
        ' the first frame does not count as a turn.
        intI = Int(Rnd() * 100) + 1
        Select Case intI Mod 4
            Case 0 : strKey = "UpArrow" : strKeyOld = strKey
            Case 1 : strKey = "DownArrow" : strKeyOld = strKey
            Case 2 : strKey = "LeftArrow" : strKeyOld = strKey
            Case 3 : strKey = "RightArrow" : strKeyOld = strKey
        End Select
        UB = UBound(arrFourCm)
        Randomize()
        ' Index 1 to UB − 1. Its first character keys the group of idioms the first tiles come
        ' from.
        intI = (Int(Rnd() * (UB - 1) + 1))   '将成语表的第一个字Key的Value取出
        strWord = Mid(arrFourCm(intI), 1, 1)   '取得第一个字
        subGetWord(strWord)   '取得Key的Value成语组
        ' The head's start position uses the form's Width and Height, which Load set to the
        ' working area.
        intI = Int(Rnd() * (Width - RECT) + 5)
        ' Drops the previous round's body; index 0 is the head.
        ReDim arrSnake(0)
        arrSnake(0).x = intI
        intI = Int(Rnd() * (Height - 100) + 25)
        arrSnake(0).y = intI
        arrSnake(0).life = True
        arrSnake(0).word = "snak.gif"
        arrSnake(0).arrow = strKey
        arrSnake(0).image = Image.FromFile _
            (strDicAppl & "/image/Icon/" & arrSnake(0).word)
        If Not bolShowPic Then
            bolShowPic = True
            thrShow = New Threading.Thread _
                (AddressOf thrShowPicture)
            thrShow.Start()
        End If
        ' The head starts at 2 pixels per frame.
        intMoveStep = 2
        ' Must be cleared just before the loop; otherwise the loop's first check would end it at
        ' once.
        booThreadStop = False
        ' Does not return until the round ends. A Yes in subGameOver starts the next round inside
        ' this call.
        threPlayWordPoint()
    End Sub

    ''' <summary>
    ''' booThreadStop ends threPlayWordPoint at its next check. The drawing thread also ends, and
    ''' the music is cleared.
    ''' </summary>
    Private Sub 成语接龙终止MenuItem_Click(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles 成语接龙终止MenuItem.Click
        booThreadStop = True
        bolShowPic = False
        成语接龙开始MenuItem.Enabled = True
        成语接龙终止MenuItem.Enabled = False
        成语接龙设置MenuItem.Enabled = True
        界面背景MenuItem.Enabled = True
        ForQcmd.Itself.AWMP.URL = Nothing
    End Sub

    ''' <summary>
    ''' Stops the music, both UI loops and the drawing thread, and resets module values before the
    ''' form closes.
    ''' </summary>
    Private Sub 退出本窗口MenuItem_Click(ByVal sender As Object, _
                        ByVal e As System.EventArgs) _
                        Handles 退出本窗口MenuItem.Click
        myQcmd.AWMP.Ctlcontrols.stop()
        myQcmd.AWMP.URL = Nothing
        booThreadStop = True
        bolShowPic = False
        intStart = 1
        SLTDX = 60
        imgSlt = Nothing
        Me.Close()
    End Sub
    ''' <summary>
    ''' Deals a new matching round. bolBjthreCancel ends a running subSldk reveal, and bolWtdh False
    ''' removes the overlay, before subGetWordImage replaces the tiles and the grid.
    ''' </summary>
    Private Sub 单词配对开始Menu_Click(ByVal sender As Object, _
                     ByVal e As System.EventArgs) _
            Handles 单词配对开始Menu.Click
        '中断gif背景线程
        myQcmd.AWMP.URL = Nothing
        bolGifthreCancel = True
        '中断背景线程
        bolBjthreCancel = True
        subDrawBackground("一团漆黑")
        Refresh()
        bolWtdh = False
        subGetWordImage()
        ' intStart steps through 0, 1, 2, 3, 4 and back to 0 on each new round.
        intStart += 1
        If intStart >= 5 Then intStart = 0
    End Sub

    ''' <summary>
    ''' Colour handlers. subPlayCm reads myBrush when it renders each entry, so a new colour shows
    ''' from the next entry on. Each handler keeps one colour item checked.
    ''' </summary>
    Private Sub 红色ToolStripMenuItem_Click(ByVal sender As Object, _
                  ByVal e As System.EventArgs) _
                  Handles 红色ToolStripMenuItem.Click
        myBrush = New SolidBrush(Color.Red)
        红色ToolStripMenuItem.Checked = True
        紫红ToolStripMenuItem.Checked = False
        黄色ToolStripMenuItem1.Checked = False
        青色ToolStripMenuItem.Checked = False
        蓝色ToolStripMenuItem.Checked = False
        绿色ToolStripMenuItem.Checked = False
        白色ToolStripMenuItem.Checked = False
    End Sub
    Private Sub 紫红ToolStripMenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 紫红ToolStripMenuItem.Click
        myBrush = New SolidBrush(Color.Fuchsia)
        红色ToolStripMenuItem.Checked = False
        紫红ToolStripMenuItem.Checked = True
        黄色ToolStripMenuItem1.Checked = False
        青色ToolStripMenuItem.Checked = False
        蓝色ToolStripMenuItem.Checked = False
        绿色ToolStripMenuItem.Checked = False
        白色ToolStripMenuItem.Checked = False
    End Sub
    Private Sub 黄色ToolStripMenuItem1_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 黄色ToolStripMenuItem1.Click
        myBrush = New SolidBrush(Color.Yellow)
        红色ToolStripMenuItem.Checked = False
        紫红ToolStripMenuItem.Checked = False
        黄色ToolStripMenuItem1.Checked = True
        青色ToolStripMenuItem.Checked = False
        蓝色ToolStripMenuItem.Checked = False
        绿色ToolStripMenuItem.Checked = False
        白色ToolStripMenuItem.Checked = False
    End Sub
    Private Sub 青色ToolStripMenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 青色ToolStripMenuItem.Click
        myBrush = New SolidBrush(Color.Cyan)
        红色ToolStripMenuItem.Checked = False
        紫红ToolStripMenuItem.Checked = False
        黄色ToolStripMenuItem1.Checked = False
        青色ToolStripMenuItem.Checked = True
        蓝色ToolStripMenuItem.Checked = False
        绿色ToolStripMenuItem.Checked = False
        白色ToolStripMenuItem.Checked = False
    End Sub
    Private Sub 蓝色ToolStripMenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 蓝色ToolStripMenuItem.Click
        myBrush = New SolidBrush(Color.Blue)
        红色ToolStripMenuItem.Checked = False
        紫红ToolStripMenuItem.Checked = False
        黄色ToolStripMenuItem1.Checked = False
        青色ToolStripMenuItem.Checked = False
        蓝色ToolStripMenuItem.Checked = True
        绿色ToolStripMenuItem.Checked = False
        白色ToolStripMenuItem.Checked = False
    End Sub
    Private Sub 绿色ToolStripMenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 绿色ToolStripMenuItem.Click
        myBrush = New SolidBrush(Color.LightGreen)
        红色ToolStripMenuItem.Checked = False
        紫红ToolStripMenuItem.Checked = False
        黄色ToolStripMenuItem1.Checked = False
        青色ToolStripMenuItem.Checked = False
        蓝色ToolStripMenuItem.Checked = False
        绿色ToolStripMenuItem.Checked = True
        白色ToolStripMenuItem.Checked = False
    End Sub
    Private Sub 白色ToolStripMenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 白色ToolStripMenuItem.Click
        myBrush = New SolidBrush(Color.White)
        红色ToolStripMenuItem.Checked = False
        紫红ToolStripMenuItem.Checked = False
        黄色ToolStripMenuItem1.Checked = False
        青色ToolStripMenuItem.Checked = False
        蓝色ToolStripMenuItem.Checked = False
        绿色ToolStripMenuItem.Checked = False
        白色ToolStripMenuItem.Checked = True
    End Sub

    ''' <summary>
    ''' Reveal speeds: 5, 3 or 1 percent per frame, so a full reveal takes 20, 34 or 100 frames of
    ''' 50 ms (1, 1.7 or 5 s).
    ''' </summary>
    Private Sub 文字变化快MenuItem_Click(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles 文字变化快MenuItem.Click
        intWordSpeed = 5
        文字变化快MenuItem.Checked = True
        文字变化中MenuItem.Checked = False
        文字变化慢MenuItem.Checked = False
    End Sub
    Private Sub 文字变化中MenuItem_Click(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles 文字变化中MenuItem.Click
        intWordSpeed = 3
        文字变化快MenuItem.Checked = False
        文字变化中MenuItem.Checked = True
        文字变化慢MenuItem.Checked = False
    End Sub
    Private Sub 文字变化慢MenuItem_Click(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles 文字变化慢MenuItem.Click
        intWordSpeed = 1
        文字变化快MenuItem.Checked = False
        文字变化中MenuItem.Checked = False
        文字变化慢MenuItem.Checked = True
    End Sub
    ''' <summary>
    ''' Hold speeds, read when the next hold begins: 100, 80 or 50 gives 40, 50 or 80 frames (2, 2.5
    ''' or 4 s).
    ''' </summary>
    Private Sub 词目切换快MenuItem_Click(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles 词目切换快MenuItem.Click
        intCmSpeed = 100
        词目切换快MenuItem.Checked = True
        词目切换中MenuItem.Checked = False
        词目切换慢MenuItem.Checked = False
    End Sub
    Private Sub 词目切换中MenuItem_Click(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles 词目切换中MenuItem.Click
        intCmSpeed = 80
        词目切换快MenuItem.Checked = False
        词目切换中MenuItem.Checked = True
        词目切换慢MenuItem.Checked = False
    End Sub
    Private Sub 词目切换慢MenuItem_Click(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles 词目切换慢MenuItem.Click
        intCmSpeed = 50
        词目切换快MenuItem.Checked = False
        词目切换中MenuItem.Checked = False
        词目切换慢MenuItem.Checked = True
    End Sub

    ''' <summary>
    ''' Reveal styles. subPlayCm reads intOutWay on every frame, so a change takes effect during the
    ''' current reveal.
    ''' </summary>
    Private Sub 由小到大MenuItem_Click(ByVal sender As Object, _
                  ByVal e As System.EventArgs) _
                  Handles 由小到大MenuItem.Click
        intOutWay = "由小到大"
        由小到大MenuItem.Checked = True
        左右扩展MenuItem.Checked = False
        自右向左MenuItem.Checked = False
    End Sub
    Private Sub 左右扩展MenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 左右扩展MenuItem.Click
        intOutWay = "左右扩展"
        由小到大MenuItem.Checked = False
        左右扩展MenuItem.Checked = True
        自右向左MenuItem.Checked = False
    End Sub
    Private Sub 自右向左MenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 自右向左MenuItem.Click
        intOutWay = "自右向左"
        由小到大MenuItem.Checked = False
        左右扩展MenuItem.Checked = False
        自右向左MenuItem.Checked = True
    End Sub
    ''' <summary>
    ''' subPlayCm has no case for "自上而下", so this value reveals like 由小到大; it also leaves all three
    ''' style items unchecked.
    ''' </summary>
    Private Sub 自上而下MenuItem_Click(ByVal sender As Object, _
                    ByVal e As System.EventArgs)
        intOutWay = "自上而下"
        由小到大MenuItem.Checked = False
        左右扩展MenuItem.Checked = False
        自右向左MenuItem.Checked = False
    End Sub

    ''' <summary>
    ''' Reloads arrFourCm with funGetFourCm(4, 3) and reports the result in Label1; the wait cursor
    ''' covers the blocking load.
    ''' </summary>
    Private Sub 四字词语ToolStripMenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles 四字词语ToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim intUB As Integer
        Try
            intUB = UBound(arrFourCm)
        Catch ex As Exception
        End Try
        四字词语ToolStripMenuItem.Checked = True
        四字成语ToolStripMenuItem.Checked = False
        Dim boolGet As Boolean = funGetFourCm(4, 3)
        If boolGet = True Then
            Label1.Text = "操作提示：数据加载成功！"
        Else
            Label1.Text = "操作提示：数据加载失败！"
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Same reload with funGetFourCm(4, 1), the call Load makes.
    ''' </summary>
    Private Sub 四字成语ToolStripMenuItem_Click(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                Handles 四字成语ToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim intUB As Integer
        Try
            intUB = UBound(arrFourCm)
        Catch ex As Exception
        End Try
        四字词语ToolStripMenuItem.Checked = False
        四字成语ToolStripMenuItem.Checked = True
        Dim boolGet As Boolean = funGetFourCm(4, 1)
        If boolGet = True Then
            Label1.Text = "操作提示：数据加载成功！"
        Else
            Label1.Text = "操作提示：数据加载失败！"
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Falling speeds for chain tiles: 3, 2 or 1 pixel per 50 ms frame, which is 60, 40 or 20
    ''' pixels a second. The field is shared with the slideshow reveal speed.
    ''' </summary>
    Private Sub 落字速度快MenuItem_Click(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles 落字速度快MenuItem.Click
        intWordSpeed = 3
        落字速度快MenuItem.Checked = True
        落字速度中MenuItem.Checked = False
        落字速度慢MenuItem.Checked = False
    End Sub

    Private Sub 落字速度中MenuItem_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                               Handles 落字速度中MenuItem.Click
        intWordSpeed = 2
        落字速度快MenuItem.Checked = False
        落字速度中MenuItem.Checked = True
        落字速度慢MenuItem.Checked = False
    End Sub
    Private Sub 落字速度慢MenuItem_Click(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles 落字速度慢MenuItem.Click
        intWordSpeed = 1
        落字速度快MenuItem.Checked = False
        落字速度中MenuItem.Checked = False
        落字速度慢MenuItem.Checked = True
    End Sub

    Private Sub 障碍数目中MenuItem_Click(ByVal sender As Object, _
                        ByVal e As System.EventArgs) _
                        Handles 障碍数目中MenuItem.Click
        ' Clearing the flag makes the running drawing loop exit at its next check, which is waited
        ' for. The traps are then rebuilt, and a fresh drawing thread is started.
        Me.bolShowPic = False
        ' Join returns once the loop finishes its current pass and sleep and then sees bolShowPic
        ' False.
        thrShow.Join()
        Me.intTrapNumber = RECT
        障碍数目中MenuItem.Checked = True
        障碍数目少MenuItem.Checked = False
        障碍数目多MenuItem.Checked = False
        ' subGetTrap reloads the background file and paints the new number of fires, so fires from
        ' the old count do not remain.
        subGetTrap()
        bolShowPic = True
        thrShow = New Threading.Thread _
            (AddressOf thrShowPicture)
        thrShow.Start()
    End Sub
    ''' <summary>
    ''' Same as 障碍数目中, with 80 fires.
    ''' </summary>
    Private Sub 障碍数目多MenuItem_Click(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles 障碍数目多MenuItem.Click
        Me.bolShowPic = False
        thrShow.Join()
        intTrapNumber = 80
        障碍数目中MenuItem.Checked = False
        障碍数目少MenuItem.Checked = False
        障碍数目多MenuItem.Checked = True
        subGetTrap()
        bolShowPic = True
        thrShow = New Threading.Thread _
            (AddressOf thrShowPicture)
        thrShow.Start()
    End Sub
    ''' <summary>
    ''' Same as 障碍数目中, with 20 fires.
    ''' </summary>
    Private Sub 障碍数目少MenuItem_Click(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles 障碍数目少MenuItem.Click
        Me.bolShowPic = False
        thrShow.Join()
        intTrapNumber = 20
        障碍数目中MenuItem.Checked = False
        障碍数目少MenuItem.Checked = True
        障碍数目多MenuItem.Checked = False
        subGetTrap()
        bolShowPic = True
        thrShow = New Threading.Thread _
                    (AddressOf thrShowPicture)
        thrShow.Start()
    End Sub

    ''' <summary>
    ''' Sets the music file on the main form's player. 成语接龙开始 later sets its own file when sound is
    ''' checked.
    ''' </summary>
    Private Sub 声音打开MenuItem_Click(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles 声音打开MenuItem.Click
        声音打开MenuItem.Checked = True
        声音关闭MenuItem.Checked = False
        ForQcmd.Itself.AWMP.URL = strDicAppl & "\music\PQ轻松音乐.mp3"
    End Sub
    ''' <summary>
    ''' Stops and clears the player. Hit sounds also check 声音打开, so they stop too.
    ''' </summary>
    Private Sub 声音关闭MenuItem_Click(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles 声音关闭MenuItem.Click
        声音打开MenuItem.Checked = False
        声音关闭MenuItem.Checked = True
        myQcmd.AWMP.Ctlcontrols.stop()
        ForQcmd.Itself.AWMP.URL = Nothing
    End Sub
    ''' <summary>
    ''' Background choices. Each file name goes to subChangeBackground; for 用户图片, subDrawBackground
    ''' opens a file dialog instead.
    ''' </summary>
    Private Sub 时空密码MenuItem_Click(ByVal sender As Object, _
                  ByVal e As System.EventArgs) _
                  Handles 时空密码MenuItem.Click
        subChangeBackground("CY时空密码.jpg")
    End Sub
    Private Sub 荒山野岭MenuItem_Click(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles 荒山野岭MenuItem.Click
        subChangeBackground("CW光影之三.jpg")
    End Sub
    ''' <summary>
    ''' 黄土高坡 loads CS崇山峻岭.jpg, the same file Load uses for the chain game.
    ''' </summary>
    Private Sub 黄土高坡MenuItem_Click(ByVal sender As Object, _
                        ByVal e As System.EventArgs) _
                        Handles 黄土高坡MenuItem.Click
        subChangeBackground("CS崇山峻岭.jpg")
    End Sub
    Private Sub 南山白云MenuItem_Click(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles 南山白云MenuItem.Click
        subChangeBackground("CS南山白云.jpg")
    End Sub
    Private Sub 用户图片MenuItem_Click(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                             Handles 用户图片MenuItem.Click
        subChangeBackground("用户图片")
    End Sub

    ''' <summary>
    ''' 界面背景: as in the 障碍数目 handlers, the drawing thread is stopped and waited for while the
    ''' background it draws is replaced, and a fresh one is started after. Fires are painted into the
    ''' background itself. A new background therefore needs subGetTrap to run again, and the fires
    ''' get new positions.
    ''' </summary>
    Private Sub subChangeBackground(ByVal strFileName As String)
        bolShowPic = False
        thrShow.Join()
        subDrawBackground(strFileName)
        ' Only the chain game has fires to repaint.
        If strDoType = "学习-词语接龙" Then subGetTrap()
        bolShowPic = True
        thrShow = New Threading.Thread _
            (AddressOf thrShowPicture)
        thrShow.Start()
    End Sub

    ''' <summary>
    ''' Fills arrWord with idiom tiles that begin with strWord. arrFourCm must keep idioms grouped
    ''' by first character, with colFourKey giving the index where each group starts; the scan stops
    ''' at the first idiom outside the group. A group of seven or fewer is taken whole, and a larger
    ''' one as a run around a random point.
    ''' </summary>
    Private Sub subGetWord(ByVal strWord As String)
        Dim intUB, intR, intI, intJ As Integer
        intI = 0
        Dim collWord As New Collection
        ' This local drawBack hides the module field of the same name. Tiles are therefore drawn
        ' on a private 40×40 bitmap, not on the frame the drawing thread shows.
        Dim drawBack As bitmapWork
        intUB = UBound(arrFourCm)
        ' Index in arrFourCm where the group for this first character starts.
        Dim intS As Integer = colFourKey(strWord)
        Dim strCm As String
        For intR = intS To intUB
            strCm = arrFourCm(intR)
            If Mid(strCm, 1, 1) = strWord Then
                collWord.Add(strCm)
            Else
                Exit For
            End If
        Next
        ' Collection items are numbered from 1.
        intUB = collWord.Count()
        Randomize()
        If intUB <= 7 Then
            ' Small group: one tile per idiom, at a random x from 5 to W − 36 and y from 25 to H −
            ' 76.
            ReDim arrWord(intUB - 1)
            For intR = 0 To intUB - 1
                arrWord(intR).word = collWord.Item(intR + 1)
                arrWord(intR).x = Int(Rnd() * (recWorkArea.Width() _
                                 - RECT) + 5)
                arrWord(intR).y = Int(Rnd() * (recWorkArea.Height() _
                                - 100) + 25)
                arrWord(intR).life = True
            Next
        Else
            ReDim arrWord(6)
            ' Large group: a random start from 1 to n − 1, with tiles taken forward from it and
            ' then backward below it until six are placed. For n 10 and start 8: items 8, 9, 10,
            ' then 7, 6, 5.
            intI = Int(Rnd() * (intUB - 1) + 1)  '先取intR成语后续的后几个成语
            intJ = 0
            For intR = intI To intUB
                arrWord(intJ).word = collWord(intR)
                arrWord(intJ).x = Int(Rnd() * (recWorkArea.Width() - RECT) + 5)
                arrWord(intJ).y = Int(Rnd() * (recWorkArea.Height() - 75))
                arrWord(intJ).life = True
                intJ += 1
                If intJ >= 6 Then GoTo 计数打印满
            Next
            If intJ < 6 Then
                For intR = intI - 1 To 1 Step -1   '向前再取几个成语
                    arrWord(intJ).word = collWord.Item(intR)
                    arrWord(intJ).x = Int(Rnd() * (recWorkArea.Width() - RECT) + 5)
                    arrWord(intJ).y = Int(Rnd() * (recWorkArea.Height() - 75))
                    arrWord(intJ).life = True
                    intJ += 1
                    If intJ >= 6 Then GoTo 计数打印满
                Next
            End If
        End If
计数打印满:
        collWord.Clear()

        Dim myWhiteBrush As SolidBrush = _
            New SolidBrush(Color.White)
        Dim myBrush As SolidBrush = _
            New SolidBrush(Color.Blue)
        Dim myFont As New Font("宋体", 12, FontStyle.Regular, _
              GraphicsUnit.Pixel)
        Dim myRectangle As New Rectangle(0, 0, RECT, RECT)
        drawBack.myBitmap = New Bitmap(RECT, RECT)
        drawBack.bitmapGraphics = Graphics.FromImage _
            (drawBack.myBitmap)
        intUB = UBound(arrWord)
        ' Each tile is a blue disk with the idiom's first two characters on one line and the last
        ' two on the line below.
        For intR = 0 To intUB
            drawBack.bitmapGraphics.FillEllipse _
                (myBrush, myRectangle)
            drawBack.bitmapGraphics.DrawString _
                (Mid(arrWord(intR).word, 1, 2), _
                 myFont, myWhiteBrush, 7, 7)
            ' The second line is at y = 9 + 11 = 20 at 96 DPI, where a 12-pixel font is 9 points.
            drawBack.bitmapGraphics.DrawString _
                (Mid(arrWord(intR).word, 3, 2), _
                 myFont, myWhiteBrush, 7, _
                   myRectangle.Y + myFont.SizeInPoints() + 11)
            ' Each tile gets its own clone, because the scratch bitmap is redrawn for the next
            ' tile and disposed after the loop.
            arrWord(intR).image = drawBack.myBitmap.Clone()
        Next
        drawBack.bitmapGraphics.Dispose()
        drawBack.myBitmap.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the next tile set after a tile is eaten, keyed on the fourth character of the idiom
    ''' at the tail. It runs on its own thread, but threPlayWordPoint joins it at once, so the game
    ''' loop waits for the new tiles. Apart from the key and the failure path it matches subGetWord,
    ''' except that the forward pass may fill all seven slots.
    ''' </summary>
    Private Sub threGetWord()
        Dim intUB, intR, intI, intJ As Integer
        Const intS As Integer = 0
        intUB = UBound(arrSnake)
        ' The newest segment is the idiom just eaten; the next idiom must begin with its fourth
        ' character.
        Dim strWord As String = Mid(arrSnake(intUB).word, 4, 1)
        Dim collWord As New Collection
        Dim drawBack As bitmapWork
        intUB = UBound(arrFourCm)
        ' A character with no group makes the lookup throw. The chain then ends through
        ' booGameOver, and arrWord keeps its current tiles.
        Try
            intI = colFourKey(strWord)
        Catch ex As Exception
            booGameOver = True
            Exit Sub
        End Try
        Dim strCm As String
        For intR = intI To intUB
            strCm = arrFourCm(intR)
            If Mid(strCm, 1, 1) = strWord Then
                collWord.Add(strCm)
            Else
                Exit For
            End If
        Next
        Randomize()
        intUB = collWord.Count()
        If intUB <= 7 Then
            ReDim arrWord(intUB - 1)
            For intR = 0 To intUB - 1
                arrWord(intR).word = collWord.Item(intR + 1)
                arrWord(intR).x = Int(Rnd() * (recWorkArea.Width() _
                                 - RECT) + 5)
                arrWord(intR).y = Int(Rnd() * (recWorkArea.Height() _
                                - 100) + 25)
                arrWord(intR).life = True
            Next
        Else
            ReDim arrWord(6)
            ' The forward pass here stops at seven tiles, and the backward pass at six.
            intI = Int(Rnd() * (intUB - 1) + 1)  '先取intR成语后续的后几个成语
            intJ = 0
            For intR = intI To intUB
                arrWord(intJ).word = collWord(intR)
                arrWord(intJ).x = Int(Rnd() * (recWorkArea.Width() - RECT) + 5)
                arrWord(intJ).y = Int(Rnd() * (recWorkArea.Height() - 75))
                arrWord(intJ).life = True
                intJ += 1
                If intJ >= 7 Then GoTo 计数打印满
            Next
            If intJ < 6 Then
                For intR = intI - 1 To 1 Step -1   '向前再取几个成语
                    arrWord(intJ).word = collWord.Item(intR)
                    arrWord(intJ).x = Int(Rnd() * (recWorkArea.Width() - RECT) + 5)
                    arrWord(intJ).y = Int(Rnd() * (recWorkArea.Height() - 75))
                    arrWord(intJ).life = True
                    intJ += 1
                    If intJ >= 6 Then GoTo 计数打印满
                Next
            End If
        End If
计数打印满:
        collWord.Clear()

        Dim myWhiteBrush As SolidBrush = _
            New SolidBrush(Color.White)
        Dim myBrush As SolidBrush = _
            New SolidBrush(Color.Blue)
        Dim myFont As New Font("宋体", 12, FontStyle.Regular, _
              GraphicsUnit.Pixel)
        ' intS is 0, the origin of the disk in the tile bitmap.
        Dim myRectangle As New Rectangle(intS, intS, RECT, RECT)
        drawBack.myBitmap = New Bitmap(RECT, RECT)
        drawBack.bitmapGraphics = Graphics.FromImage _
            (drawBack.myBitmap)
        intUB = UBound(arrWord)
        For intR = 0 To intUB
            drawBack.bitmapGraphics.FillEllipse _
                (myBrush, myRectangle)
            drawBack.bitmapGraphics.DrawString _
                (Mid(arrWord(intR).word, 1, 2), _
                 myFont, myWhiteBrush, 7, 7)
            drawBack.bitmapGraphics.DrawString _
                (Mid(arrWord(intR).word, 3, 2), _
                 myFont, myWhiteBrush, 7, _
                   myRectangle.Y + myFont.SizeInPoints() + 11)
            arrWord(intR).image = drawBack.myBitmap.Clone()
        Next
        drawBack.bitmapGraphics.Dispose()
        drawBack.myBitmap.Dispose()
    End Sub

    Private Sub threPlayWordPoint()     '在线程中显示游动粒子，Sleep可避免cpu负荷大
        Dim intS, intB, intE, intI, intHx, intHy As Integer
        Dim drawBack As bitmapWork
        Dim strS As String
        ' intSL is the 35-pixel gap at which a new segment is placed behind the tail.
        Dim intSL As Integer = 35
        Dim myBrush As New SolidBrush(Color.Blue)
        Dim myRectangle As New Rectangle(0, 0, RECT, RECT)
        ' A plain blue disk, used only as the image of the closing segment added when the chain
        ' ends.
        drawBack.myBitmap = New Bitmap(RECT, RECT)
        drawBack.bitmapGraphics = Graphics.FromImage _
         (drawBack.myBitmap)
        drawBack.bitmapGraphics.FillEllipse(myBrush, _
           myRectangle)
        intE = UBound(arrWord)

        Do
            Application.DoEvents()
            ' The loop exits only through this stop flag, the one in the falling pass, or a burn.
            If booThreadStop Then Exit Do
            intB = arrSnake(0).x   '保存龙头移动前的位置
            intI = arrSnake(0).y

            '获取龙头的新位置
            subGetWay()

            intHx = arrSnake(0).x   '保存龙头移动后的位置
            intHy = arrSnake(0).y

            ' Body segments are updated from the tail toward the head, and each follows the one
            ' before it. If the directions match, the segment moves by intMoveStep and takes the
            ' other coordinate from its predecessor. If they differ, it keeps going along its own
            ' axis until it reaches the predecessor's coordinate on that axis, then takes that
            ' direction and jumps to 35 pixels behind it.
            intE = UBound(arrSnake)   '龙头前进后的身体各节的定位
            For intS = intE To 1 Step -1
                If arrSnake(intS).arrow = _
                    arrSnake(intS - 1).arrow Then
                    Select Case arrSnake(intS).arrow
                        Case "UpArrow"
                            arrSnake(intS).y -= intMoveStep
                            arrSnake(intS).x = arrSnake(intS - 1).x
                        Case "DownArrow"
                            arrSnake(intS).y += intMoveStep
                            arrSnake(intS).x = arrSnake(intS - 1).x
                        Case "LeftArrow"
                            arrSnake(intS).x -= intMoveStep
                            arrSnake(intS).y = arrSnake(intS - 1).y
                        Case "RightArrow"
                            arrSnake(intS).x += intMoveStep
                            arrSnake(intS).y = arrSnake(intS - 1).y
                    End Select
                Else
                    strS = arrSnake(intS - 1).arrow
                    Select Case strS
                        ' Example: a segment moving left at x 305 follows one now moving up at
                        ' (300, 200). It moves left until x ≤ 300, then goes up from (300, 235).
                        Case "UpArrow"   '原来向上前进时向下转
                            If arrSnake(intS).arrow = _
                            "LeftArrow" Then
                                If arrSnake(intS).x <= _
                                   arrSnake(intS - 1).x Then
                                    arrSnake(intS).arrow = _
                                    arrSnake(intS - 1).arrow
                                    arrSnake(intS).y = _
                                        arrSnake(intS - 1).y + 35
                                    arrSnake(intS).x = _
                                        arrSnake(intS - 1).x
                                Else
                                    arrSnake(intS).x -= intMoveStep
                                End If
                            Else
                                If arrSnake(intS).x >= arrSnake(intS - 1).x Then
                                    arrSnake(intS).arrow = _
                                    arrSnake(intS - 1).arrow
                                    arrSnake(intS).y = _
                                        arrSnake(intS - 1).y + 35
                                    arrSnake(intS).x = _
                                        arrSnake(intS - 1).x
                                Else
                                    arrSnake(intS).x += intMoveStep
                                End If
                            End If

                        Case "DownArrow"   '原来向下前进时向上转
                            If arrSnake(intS).arrow = _
                            "LeftArrow" Then
                                If arrSnake(intS).x <= arrSnake(intS - 1).x Then
                                    arrSnake(intS).arrow = _
                                    arrSnake(intS - 1).arrow
                                    arrSnake(intS).y = _
                                        arrSnake(intS - 1).y - 35
                                    arrSnake(intS).x = _
                                        arrSnake(intS - 1).x
                                Else
                                    arrSnake(intS).x -= intMoveStep
                                End If
                            Else
                                If arrSnake(intS).x >= arrSnake(intS - 1).x Then
                                    arrSnake(intS).arrow = _
                                    arrSnake(intS - 1).arrow
                                    arrSnake(intS).y = _
                                        arrSnake(intS - 1).y - 35
                                    arrSnake(intS).x = _
                                        arrSnake(intS - 1).x
                                Else
                                    arrSnake(intS).x += intMoveStep
                                End If
                            End If

                        Case "LeftArrow"   '原来向左前进时向行转
                            If arrSnake(intS).arrow = _
                            "UpArrow" Then
                                If arrSnake(intS).y <= arrSnake(intS - 1).y Then
                                    arrSnake(intS).arrow = _
                                    arrSnake(intS - 1).arrow
                                    arrSnake(intS).x = _
                                        arrSnake(intS - 1).x + 35
                                    arrSnake(intS).y = _
                                        arrSnake(intS - 1).y
                                Else
                                    arrSnake(intS).y -= intMoveStep
                                End If
                            Else
                                If arrSnake(intS).y >= arrSnake(intS - 1).y Then
                                    arrSnake(intS).arrow = _
                                    arrSnake(intS - 1).arrow
                                    arrSnake(intS).x = _
                                        arrSnake(intS - 1).x + 35
                                    arrSnake(intS).y = _
                                        arrSnake(intS - 1).y
                                Else
                                    arrSnake(intS).y += intMoveStep
                                End If
                            End If

                        Case "RightArrow"   '原来向右前进时向行转
                            If arrSnake(intS).arrow = _
                            "UpArrow" Then
                                If arrSnake(intS).y <= arrSnake(intS - 1).y Then
                                    arrSnake(intS).arrow = arrSnake(intS - 1).arrow
                                    arrSnake(intS).x = arrSnake(intS - 1).x - 35
                                    arrSnake(intS).y = arrSnake(intS - 1).y
                                Else
                                    arrSnake(intS).y -= intMoveStep
                                End If
                            Else
                                If arrSnake(intS).y >= arrSnake(intS - 1).y Then
                                    arrSnake(intS).arrow = arrSnake(intS - 1).arrow
                                    arrSnake(intS).x = arrSnake(intS - 1).x - 35
                                    arrSnake(intS).y = arrSnake(intS - 1).y
                                Else
                                    arrSnake(intS).y += intMoveStep
                                End If
                            End If
                    End Select
                End If
            Next   '身体移动完成
            ' The chain has ended. Speed drops to 1, fires and tiles are no longer checked, and
            ' the loop keeps running, so the head can still be steered until the round is stopped.
            If booGameOver Then  '用全局变量控制
                intMoveStep = 1
                ' Only on the first ended frame, while intOutWay is still 0, a blank segment is
                ' added and the idiom count is scored.
                If intOutWay <= 2 Then
                    intE = UBound(arrSnake)   '增加身体一节，动态数组
                    strS = "    "
                    ReDim Preserve arrSnake(intE + 1)
                    arrSnake(intE + 1).word = strS
                    arrSnake(intE + 1).life = True
                    arrSnake(intE + 1).image = drawBack.myBitmap.Clone()
                    arrSnake(intE + 1).arrow = arrSnake(intE).arrow
                    strS = arrSnake(intE).arrow
                    Select Case strS
                        Case "UpArrow"   '原来向上前进
                            arrSnake(intE + 1).x = arrSnake(intE).x
                            arrSnake(intE + 1).y = arrSnake(intE).y + intSL
                        Case "DownArrow"   '原来向下前进
                            arrSnake(intE + 1).x = arrSnake(intE).x
                            arrSnake(intE + 1).y = arrSnake(intE).y - intSL
                        Case "LeftArrow"   '原来向左前进
                            arrSnake(intE + 1).x = arrSnake(intE).x + intSL
                            arrSnake(intE + 1).y = arrSnake(intE).y
                        Case "RightArrow"   '原来向右前进
                            arrSnake(intE + 1).x = arrSnake(intE).x - intSL
                            arrSnake(intE + 1).y = arrSnake(intE).y
                    End Select
                    ' UBound(arrSnake)-1 leaves out the head and the blank tail segment. For example,
                    ' a head, 5 idioms and the blank give UBound 6, which counts 5. It is added once,
                    ' with the blank segment.
                    intBcjf += UBound(arrSnake) - 1
                End If
                ' Later frames skip the block above but still rewrite the label.
                intOutWay = 3
                Label1.Text = "恭喜！本次接龙完成，接龙总数 = " _
                            & (UBound(arrSnake) - 1).ToString
                ' The message starts at the middle of the working area.
                Label1.Left = Int(recWorkArea.Width / 2)
            Else
                ' Fires are checked before tiles, with a 35-pixel box on both axes. A head at
                ' (100, 100) and a fire at (130, 70) differ by 30 and 30, so the head burns.
                intE = UBound(arrTrap)   '龙头 碰 火焰
                For intS = 0 To intE
                    intB = arrTrap(intS).x
                    intI = arrTrap(intS).y
                    If (Math.Abs(intHx - intB) <= 35 And _
                     Math.Abs(intHy - intI) <= 35) Then
                        If 声音打开MenuItem.Checked Then
                            subSoundPlay("SZ扑的一声.wav")
                            ' The 2-point loss is inside the sound check, so it is taken only with
                            ' sound on.
                            intBcjf -= 2
                        End If
                        界面背景MenuItem.Enabled = True
                        成语接龙设置MenuItem.Enabled = True
                        成语接龙开始MenuItem.Enabled = True
                        成语接龙终止MenuItem.Enabled = False
                        ' subGameOver sets booThreadStop and asks the player. Yes starts a new
                        ' round inside this call, and Exit Do ends this loop once that round
                        ' returns.
                        subGameOver(0)
                        Exit Do
                    End If
                Next
                ' Tiles use a wider 38-pixel box, only live tiles count, and at most one tile is
                ' eaten per frame.
                intE = UBound(arrWord)   '龙头 碰 词块
                For intS = 0 To intE
                    intB = arrWord(intS).x
                    intI = arrWord(intS).y      '判断十字碰撞，有一定范围
                    If ((Math.Abs(intHx - intB) <= 38 And Math.Abs(intHy - intI) _
                            <= 38) And arrWord(intS).life = True) Then
                        If 声音打开MenuItem.Checked Then subSoundPlay("SZ咚的一声.wav")
                        intMoveStep = 1
                        arrWord(intS).life = False
                        strS = arrWord(intS).word
                        intE = UBound(arrSnake)   '增加身体一节，动态数组
                        ReDim Preserve arrSnake(intE + 1)
                        arrSnake(intE + 1).word = strS
                        ' The tile's image moves to the new segment and the tile drops its own
                        ' reference, so the drawing thread shows it only as part of the body.
                        arrSnake(intE + 1).image = arrWord(intS).image
                        arrWord(intS).image = Nothing
                        arrSnake(intE + 1).life = True
                        ' The new segment takes the tail's direction and sits intSL pixels behind
                        ' the tail, on the side opposite to that direction.
                        arrSnake(intE + 1).arrow = arrSnake(intE).arrow
                        strS = arrSnake(intE).arrow
                        Select Case strS
                            Case "UpArrow"   '原来向上前进
                                arrSnake(intE + 1).x = arrSnake(intE).x
                                arrSnake(intE + 1).y = arrSnake(intE).y + intSL
                            Case "DownArrow"   '原来向下前进
                                arrSnake(intE + 1).x = arrSnake(intE).x
                                arrSnake(intE + 1).y = arrSnake(intE).y - intSL
                            Case "LeftArrow"   '原来向左前进
                                arrSnake(intE + 1).x = arrSnake(intE).x + intSL
                                arrSnake(intE + 1).y = arrSnake(intE).y
                            Case "RightArrow"   '原来向右前进
                                arrSnake(intE + 1).x = arrSnake(intE).x - intSL
                                arrSnake(intE + 1).y = arrSnake(intE).y
                        End Select
                        ' Replaces arrWord with the next tile set; Exit For follows because the
                        ' array being scanned has changed.
                        Dim thrGetWord As New Threading.Thread(AddressOf threGetWord)
                        thrGetWord.Start()
                        thrGetWord.Join()
                        Exit For
                    End If
                Next
            End If
            ' Live tiles fall intWordSpeed pixels. At H − 5 they stop and count as gone. DoEvents
            ' here also keeps keys and menus working between tiles.
            intE = UBound(arrWord)   '逐字符落下, 即每次下落一个字符被显示
            For intS = 0 To intE
                Application.DoEvents()
                If booThreadStop Then Exit Do
                If arrWord(intS).life Then
                    arrWord(intS).y += intWordSpeed
                    If arrWord(intS).y >= recWorkArea.Height - 5 Then arrWord(intS).life = False
                End If
            Next
            ' About 20 frames a second, the same pace as the drawing thread.
            Threading.Thread.Sleep(50)

        Loop
    End Sub


    ''' <summary>
    ''' Places intTrapNumber fires at random and paints them into the background image. The
    ''' background is reloaded from the file named in arrBackPz(0).name on each call, so fires from
    ''' an earlier call do not remain. Collisions use arrTrap's coordinates, not the painted image.
    ''' </summary>
    Private Sub subGetTrap()
        ReDim arrTrap(intTrapNumber - 1)
        Dim intR, intI As Short
        Dim drawBack As bitmapWork
        Dim imgSltNew As Image = Nothing
        Randomize()
        For intI = 0 To intTrapNumber - 1
            arrTrap(intI).word = "WZ一堆柴火.gif"
            imgSltNew = New Bitmap(strDicAppl & "/image/Icon/常用图片/" & arrTrap(intI).word)
            arrTrap(intI).image = imgSltNew
            ' x runs from 5 to W − 51 and y from 25 to H − 126.
            arrTrap(intI).x = Int(Rnd() * (recWorkArea.Width() - RECT - 15) + 5)
            arrTrap(intI).y = Int(Rnd() * (recWorkArea.Height() - 150) + 25)
            arrTrap(intI).life = True
        Next

        drawBack.myBitmap = New Bitmap _
            (recWorkArea.Width, recWorkArea.Height)
        drawBack.bitmapGraphics = Graphics.FromImage _
            (drawBack.myBitmap)
        Dim myBitmap As Bitmap = _
            New Bitmap(arrBackPz(0).name)
        ' The file is stretched to the working area, the same way subDrawBackground draws it.
        drawBack.bitmapGraphics.DrawImage(myBitmap, 0, 0, _
            recWorkArea.Width, recWorkArea.Height)

        Dim intW As Short = arrTrap(0).image.Width()
        Dim intH As Short = arrTrap(0).image.Height()
        Dim recPicture As New Rectangle(0, 0, intW, intH)
        For intI = 0 To intTrapNumber - 1
            Dim rec1 As Rectangle = _
                New Rectangle(arrTrap(intI).x, arrTrap(intI).y, _
                    RECT, RECT)
            ' Every fire is drawn from arrTrap(0)'s image, scaled to 40×40.
            drawBack.bitmapGraphics.DrawImage _
                (arrTrap(0).image, rec1, recPicture, _
                        GraphicsUnit.Pixel)
        Next
        ' The clone becomes the layer thrShowPicture draws first; Refresh then repaints the form.
        arrBackPz(0).image = drawBack.myBitmap.Clone()
        drawBack.myBitmap.Dispose()
        drawBack.bitmapGraphics.Dispose()
        imgSltNew.Dispose()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Sets arrBackPz(0) to the chosen background: black, a file the user picks, or a named file
    ''' from the local cache, downloaded first when online. It also gives the module's drawBack,
    ''' which the drawing thread fills, a new bitmap the size of the working area. For file
    ''' backgrounds it stores the path in arrBackPz(0).name, where subGetTrap reads it.
    ''' </summary>
    Private Sub subDrawBackground(ByVal strFileName As String)
        ' Local scratch bitmap, separate from ModSm.drawBack.
        Dim drawBack As bitmapWork
        drawBack.myBitmap = New Bitmap(recWorkArea.Width, recWorkArea.Height)
        drawBack.bitmapGraphics = Graphics.FromImage(drawBack.myBitmap)
        Dim img As Image = Nothing
        ' Replaces the frame bitmap the drawing thread draws into.
        ModSm.drawBack.myBitmap = New Bitmap(recWorkArea.Width, recWorkArea.Height)
        ModSm.drawBack.bitmapGraphics = Graphics.FromImage(ModSm.drawBack.myBitmap)

        If strFileName = "一团漆黑" Then
            Dim brushBlack As SolidBrush = New SolidBrush(Color.Black)
            drawBack.bitmapGraphics.FillRectangle(brushBlack, 0, 0, recWorkArea.Width, recWorkArea.Height)
            arrBackPz(0).image = drawBack.myBitmap.Clone()
        ElseIf strFileName = "用户图片" Then
            Dim strFile As String
            With OpenFileDialog1
                .InitialDirectory = "C:\"    '打开文件的目录
                .Filter = "(*.jpg)|*.jpg|(*.bmp)|*.bmp|(*.gif)|*.gif"   '文件类型
                .Title = ("选择图片文件")   '标题
                .ShowDialog()    '打开对话框
                strFile = .FileName       '获取文件路径和文件名
            End With
            ' If no file exists at the chosen path, the call ends and the old background stays.
            If File.Exists(strFile) = False Then
                MsgBox("没有选择文件！", MsgBoxStyle.Information, "友情提示")
                Exit Sub
            End If
            img = New Bitmap(strFile)
            drawBack.bitmapGraphics.DrawImage(img, 0, 0, recWorkArea.Width, recWorkArea.Height)
            arrBackPz(0).image = drawBack.myBitmap.Clone()
            arrBackPz(0).name = strFile
        Else
            If bolNet Then
                ' Cache path strDicTemp\image\name. Online, a missing file is fetched from
                ' strDicWeb, from a folder named after the file's first character: for a name
                ' starting with "C", image/C_image/.
                Dim strTmp_File As String = strDicTemp & "\image\" & strFileName
                If File.Exists(strTmp_File) = False Then
                    Dim strI As String = Mid(strFileName, 1, 1)
                    Dim strURLi As String = strDicWeb & "/image/" & strI & "_image/" & strFileName
                    subDownFile(strURLi, strTmp_File)
                End If
            ElseIf File.Exists(strDicTemp & "\image\" & strFileName) = False Then
                ' Offline, a background already in the cache is still used.
                Exit Sub
            End If

            ' Tiled ground: the tile picture is sheared into a parallelogram and repeated over the
            ' whole frame, and then 5 to 24 small decorations are scattered on it.
            If strFileName = "CJ黄土高坡.jpg" Then
                img = New Bitmap(strDicAppl & "/image/TH地面图案.gif")
                Dim intAx, intAy As Integer
                intAx = Int(recWorkArea.Width / img.Width) + 1
                intAy = Int(recWorkArea.Height / img.Height) + 1

                Dim intPz As Integer = img.Width
                Dim intPh As Integer = img.Height
                ' Width of the sheared tile, w + √2·w: for w 100, Int(241.42) = 241.
                Dim intPicture As Integer = Int(intPz + intPz * Math.Sqrt(2))

                drawBack.myBitmap = New Bitmap(intPicture, intPh)
                drawBack.bitmapGraphics = Graphics.FromImage(drawBack.myBitmap)
                Dim destPoint(2) As Point
                ' The three points set the upper-left, upper-right and lower-left corners. The top
                ' edge starts √2·w to the right of the bottom edge, which gives the slant.
                destPoint(0) = New Point(0 + Int(Math.Sqrt(2) * intPz), 0)
                destPoint(1) = New Point(0 + intPz + Int(Math.Sqrt(2) * intPz), 0)
                destPoint(2) = New Point(0, intPh)
                drawBack.bitmapGraphics.DrawImage(img, destPoint)

                Dim rec As Rectangle = New Rectangle(0, 0, intPicture, intPh)
                Dim rec1 As Rectangle
                Dim intAj, intAi As Integer
                For intAj = 1 To intAy
                    For intAi = -1 To intAx
                        ' Columns start at −1 so the slanted tiles also cover the left edge. Tiles
                        ' are placed w apart and overlap by their slanted part.
                        rec1 = New Rectangle((intAi - 1) * intPz, (intAj - 1) * intPh, intPicture + 1, intPh)
                        ModSm.drawBack.bitmapGraphics.DrawImage(drawBack.myBitmap, rec1, rec, GraphicsUnit.Pixel)
                    Next
                Next
                drawBack.myBitmap.Dispose()
                drawBack.bitmapGraphics.Dispose()

                Randomize()
                Dim intNumber, intI, intXP, intYP As Integer
                ' Between 5 and 24 decorations.
                intNumber = Int(Rnd() * 20 + 5)
                Dim strFile As String = ",WZ小麻石一.gif,ZH两棵小草.gif,ZH开花小草.gif,ZH绿杆紫花.gif," _
                        & "ZS开花小草.gif,ZH红黄一叶.gif,ZS两棵小草.gif," _
                        & "ZS一棵小树.gif,WZ小麻石二.gif,"
                ' The list starts and ends with a comma, so its 10 commas hold 9 names, and the
                ' index runs from 1 to 9.
                Dim intUB As Integer = funCountString(strFile, ",") - 1
                Dim intW As Integer = RECT
                Dim intH As Integer = RECT
                For intI = 1 To intNumber
                    intXP = Int(Rnd() * (recWorkArea.Width() - intW) + 1)
                    intYP = Int(Rnd() * (recWorkArea.Height() - intH) + 1)
                    img = Image.FromFile(strDicAppl & "/image/" & funGetString(strFile, ",", _
                                         Int(1 + Rnd() * intUB)))
                    rec = New Rectangle(0, 0, img.Width, img.Height)
                    ' Each decoration is drawn at 40×40 wherever it lands inside the frame.
                    rec1 = New Rectangle(intXP, intYP, intW, intH)
                    ModSm.drawBack.bitmapGraphics.DrawImage(img, rec1, rec, GraphicsUnit.Pixel)
                Next
                img = ModSm.drawBack.myBitmap.Clone()
                ModSm.drawBack.bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
            Else
                ' Any other name is loaded from the cache folder and stretched to the working
                ' area; the path is kept for subGetTrap.
                Dim strFile As String = strDicTemp & "/image/" & strFileName
                img = Image.FromFile(strFile)
                drawBack.bitmapGraphics.DrawImage(img, 0, 0, recWorkArea.Width, recWorkArea.Height)
                arrBackPz(0).image = drawBack.myBitmap.Clone()
                arrBackPz(0).name = strFile
            End If
        End If


        ' Only the slideshow repaints here; in the chain game subGetTrap does its own Refresh.
        If strDoType = "学习-词句联播" Then Me.Refresh()
    End Sub

    ''' <summary>
    ''' Ends a chain round and asks the player what to do next. intWay 0 is a burn (Yes restarts, No
    ''' stops); intWay 3 is a win (Yes restarts, No closes the form). A restart runs 成语接龙开始 inside
    ''' this call.
    ''' </summary>
    Private Sub subGameOver(ByVal intWay As Integer)
        ' Set first, so the calling loop ends when this call returns.
        booThreadStop = True
        If intWay = 0 Then  '游戏因碰到火焰 而失败
            ForQcmd.Itself.AWMP.URL = Nothing
            Dim str, str1 As String
            Dim x As Integer
            str = "游戏因碰到火焰而失败，是重新开始还是中止？" & vbCrLf & _
                  "如果重新开始，请单击'是'" & vbCrLf & _
                  "如果要中止，请单击'否'"
            str1 = "友情提示"
            x = MessageBox.Show(str, str1, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            If x = DialogResult.Yes Then   '是
                成语接龙开始MenuItem.PerformClick()
            Else
                成语接龙终止MenuItem.PerformClick()
            End If
        End If
        If intWay = 3 Then  '胜利结束
            Dim str, str1 As String
            Dim x As Integer
            str = "恭喜！游戏胜利结束，是重新开始还是退出接龙游戏？" & vbCrLf & _
                  "如果重新开始，请单击'是'" & vbCrLf & _
                  "如果退出接龙，请单击'否'"
            str1 = "友情提示"
            x = MessageBox.Show(str, str1, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
            MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            If x = DialogResult.Yes Then   '是
                成语接龙开始MenuItem.PerformClick()
            Else
                Me.退出本窗口MenuItem.PerformClick()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves the head one step in strKey's direction and turns it at the edges. A request opposite
    ''' to the last direction skips this frame's move; strKeyOld then takes the new direction, so
    ''' the head goes that way from the next frame. At an edge the head turns toward the larger half
    ''' of the area.
    ''' </summary>
    Private Sub subGetWay()
        ' A turn costs the speed built up so far.
        If strKeyOld <> strKey Then intMoveStep = 1
        Select Case strKey
            Case "UpArrow"   '原来向上前进时向下转
                If strKeyOld = "DownArrow" Then
                Else
                    ' Example: in an area 1920 wide, a head moving up at (1200, 30) reaches the
                    ' top limit. Since 1200 > 960 it turns left, to x 1200 − step.
                    If arrSnake(0).y > 30 Then
                        strKey = "UpArrow"
                        arrSnake(0).y -= intMoveStep
                    ElseIf arrSnake(0).x > Int(recWorkArea.Width / 2) Then
                        strKey = "LeftArrow"
                        arrSnake(0).x -= intMoveStep
                    Else
                        strKey = "RightArrow"
                        arrSnake(0).x += intMoveStep
                    End If
                End If
            Case "DownArrow"
                If strKeyOld = "UpArrow" Then
                Else
                    ' Bottom limit at H − 65; the right limit is W − 45 and the left limit x 10.
                    If arrSnake(0).y < recWorkArea.Height - 65 Then
                        strKey = "DownArrow"
                        arrSnake(0).y += intMoveStep
                    ElseIf arrSnake(0).x > Int(recWorkArea.Width / 2) Then
                        strKey = "LeftArrow"
                        arrSnake(0).x -= intMoveStep
                    Else
                        strKey = "RightArrow"
                        arrSnake(0).x += intMoveStep
                    End If
                End If

            Case "LeftArrow"
                If strKeyOld = "RightArrow" Then
                Else
                    If arrSnake(0).x > 10 Then
                        strKey = "LeftArrow"
                        arrSnake(0).x -= intMoveStep
                    ElseIf arrSnake(0).y > Int(recWorkArea.Height / 2) Then
                        strKey = "UpArrow"
                        arrSnake(0).y -= intMoveStep
                    Else
                        strKey = "DownArrow"
                        arrSnake(0).y += intMoveStep
                    End If
                End If

            Case "RightArrow"
                If strKeyOld = "LeftArrow" Then
                Else
                    If arrSnake(0).x < recWorkArea.Width - 45 Then
                        strKey = "RightArrow"
                        arrSnake(0).x += intMoveStep
                    ElseIf arrSnake(0).y > Int(recWorkArea.Height / 2) Then
                        strKey = "UpArrow"
                        arrSnake(0).y -= intMoveStep
                    Else
                        strKey = "DownArrow"
                        arrSnake(0).y += intMoveStep
                    End If
                End If
        End Select
        ' Both are written back, so an edge turn becomes the current direction and does not count
        ' as a key turn on the next frame.
        strKeyOld = strKey
        arrSnake(0).arrow = strKey
    End Sub

    ''' <summary>
    ''' A drawing loop that runs on its own thread. Each pass composes the frame in the shared
    ''' drawBack bitmap, then copies it to the form. It ends when bolShowPic is False. Each draw
    ''' step swallows its exceptions, because the UI thread replaces these arrays while the loop
    ''' reads them. It pumps no messages: this thread owns no window, and under Mono DoEvents here
    ''' read the window's X events off the UI thread and could crash in XFilterEvent.
    ''' </summary>
    Private Sub thrShowPicture()  '显示图片
        ' One Graphics on the form for the thread's lifetime.
        Dim myGraphics As Graphics = Me.CreateGraphics
        Dim intR As Short
        While True
            If Not bolShowPic Then Exit Sub
            If strDoType = "学习-单词配对" Then
                Try
                    Dim intSX, intSY, intS As Short
                    ' During play the picture grid is centred: for the 726×540 form and SLTDX 90,
                    ' (726 − 540)/2 − 3 = 90 and (540 − 360)/2 = 90. After the round it is drawn
                    ' at 0, 0.
                    If arrBackPz(0).name = "GameStart" Then
                        intSX = (Me.Width - SLTDX * 6) / 2 - 3
                        intSY = (Me.Height - SLTDX * 4) / 2
                    Else
                        intSX = 0
                        intSY = 0
                    End If
                    drawBack.bitmapGraphics.DrawImage _
                       (arrBackPz(0).image, intSX, intSY)
                    ' arrFronPz has 24 entries during play; the same index also draws the word
                    ' tile, since arrWord has the same length.
                    intS = UBound(arrFronPz)
                    If intS > 1 Then
                        For intR = 0 To intS
                            If arrWord(intR).image IsNot Nothing Then
                                drawBack.bitmapGraphics.DrawImage _
                                    (arrWord(intR).image, _
                                     arrWord(intR).x, arrWord(intR).y)
                            End If
                            If Not arrFronPz(intR).image Is Nothing Then
                                drawBack.bitmapGraphics.DrawImage _
                                 (arrFronPz(intR).image, _
                                  arrFronPz(intR).location)
                            End If
                        Next
                    End If
                    If bolWtdh Then
                        drawBack.bitmapGraphics.DrawImage _
                           (arrFronPz(0).image, arrFronPz(0).location)
                    End If
                Catch ex As Exception
                End Try
            End If
            If strDoType = "学习-词句联播" Then
                Try
                    drawBack.bitmapGraphics.DrawImage _
                    (arrBackPz(0).image, 0, 0)
                Catch ex As Exception
                End Try
                Try
                    Dim intS As Short = UBound(arrWordPz)
                    For intR = 0 To intS
                        If arrWordPz(intR).image IsNot Nothing Then
                            drawBack.bitmapGraphics.DrawImage _
                                                    (arrWordPz(intR).image, arrWordPz(intR).location)
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If
            If strDoType = "学习-词语接龙" Then
                Try
                    drawBack.bitmapGraphics.DrawImage _
                    (arrBackPz(0).image, 0, 0)
                    Dim intS As Short = UBound(arrWord)
                    For intR = 0 To intS
                        If arrWord(intR).image IsNot Nothing Then
                            drawBack.bitmapGraphics.DrawImage _
                                         (arrWord(intR).image, arrWord(intR).x, arrWord(intR).y)
                        End If
                    Next
                Catch ex As Exception
                End Try
                Try
                    Dim intS As Short = UBound(arrSnake)
                    For intR = 0 To intS
                        If arrSnake(intR).image IsNot Nothing Then
                            drawBack.bitmapGraphics.DrawImage _
                                       (arrSnake(intR).image, arrSnake(intR).x, arrSnake(intR).y)
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If
            ' Copies the finished frame to the form.
            Try
                myGraphics.DrawImage(drawBack.myBitmap, 0, 0)
            Catch ex As Exception
            End Try
            ' The matching game redraws every 30 ms, the other modes every 50 ms.
            If strDoType = "学习-单词配对" Then
                Threading.Thread.Sleep(30)
            Else
                Threading.Thread.Sleep(50)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Deals a matching round. It draws DCMTS entries, makes sure each picture is in the cache,
    ''' shuffles the words into arrWord, builds the grid image through subDrawPageSlt and renders
    ''' the word tiles around the grid. arrSnake serves as a temporary list and is left as Nothing.
    ''' </summary>
    Private Sub subGetWordImage()
        Dim intJ As Short = UBound(arrCmLb)
        ReDim arrSnake(23), arrWord(23)
        collPicture.Clear()
        Randomize()
        Dim boolFind As Boolean
        Dim str As String = ""
        Dim intI As Short = 1
        Do
            ' Entries are drawn at random and can repeat.
            Dim intN As Short = Int(Rnd() * intJ)
            arrSnake(intI - 1).word = arrCmLb(intN)
            str = Mid(arrQjLb(intN), 1, 1)
            arrSnake(intI - 1).arrow = arrQjLb(intN)
            ' collPicture receives the pictures in deal order, while arrWord below gets the words
            ' in shuffled order.
            collPicture.Add(arrQjLb(intN))
            Dim strFileTmp As String = strDicTemp & "\image\" & str _
                          & "_image\" & arrQjLb(intN)
            If Not File.Exists(strFileTmp) Then
                If bolNet Then
                    Dim strRW As String = strDicWeb & "\image\" _
                                 & str _
                                 & "_image\" & arrQjLb(intN)
                    subDownFile(strRW, strFileTmp)
                Else
                    ' Offline with a picture missing, the deal ends here, before arrWord and the
                    ' tiles are built.
                    Exit Sub
                End If
            End If
            intI += 1
        Loop While intI <= DCMTS
        ' A random order of 1 to 24 by rejection: a number already in intS is drawn again. Empty
        ' slots hold 0, which is never drawn, so they never match.
        Dim intS(DCMTS - 1) As Short
        Randomize()
        Dim intM As Short = 0
        Do
            intJ = Int(Rnd() * DCMTS + 1)
            boolFind = False  '在一个序号被查找集合中搜索，并返回结果，有则为真 
            For intI = 0 To DCMTS - 1  '遍历intS数组中每个值
                If intS(intI) = intJ Then
                    boolFind = True
                    Exit For
                Else
                    boolFind = False
                End If
            Next
            If boolFind = False Then  '为假时将没在表中的j赋值到表里
                intS(intM) = intJ
                intM += 1
            End If
            If intM >= DCMTS Then Exit Do
        Loop While True
        For intI = 0 To DCMTS - 1
            ' The values in intS start at 1, hence the − 1.
            arrWord(intI).word = arrSnake(intS(intI) - 1).word
            arrWord(intI).arrow = _
                arrSnake(intS(intI) - 1).arrow
            arrWord(intI).life = True
        Next
        arrSnake = Nothing
        ' Fresh layers: arrFronPz collects the tiles placed on the grid, and the name GameStart
        ' makes the grid draw centred and lets MouseUp accept clicks.
        ReDim arrBackPz(0), arrFronPz(23)
        arrBackPz(0).name = "GameStart"

        Dim intX, intY As Short
        ' The grid image is requested at the form size minus two cells each way: 546×360 for
        ' 726×540, which fits the 6×4 grid of 90-pixel cells.
        intX = Me.Width() - SLTDX * 2
        intY = Me.Height() - SLTDX * 2
        Dim sizeSource As Size
        sizeSource = New Size(intX, intY)
        intPageNo = 1
        subDrawPageSlt(intPageNo, sizeSource)
        If imgSlt IsNot Nothing Then
            arrBackPz(0).image = imgSlt
        End If
        ' Words are measured with a Graphics from the form and drawn on a scratch bitmap the size
        ' of one tile.
        Dim myFont As New Font("宋体", 12, FontStyle.Regular)
        Dim myGraphics As Graphics = Me.CreateGraphics
        Dim drawBack As bitmapWork
        drawBack.myBitmap = New Bitmap _
           (intWordW, intWordH)
        drawBack.bitmapGraphics = _
             Graphics.FromImage(drawBack.myBitmap)
        Dim myImage As Image = _
            Image.FromFile(strDicAppl & _
         "/image/Icon/常用图片/TF蓝圆背景.gif")
        Dim stringSize As SizeF
        Dim fltAy As Single = -3
        Dim fltAxc As Short = 1
        Dim fltX, fltY As Single
        For intI = 0 To DCMTS - 1
            Select Case intI
                Case 0 To 7
                    ' The tiles form a clockwise ring around the grid. Top row: x = −2 + 90i at y
                    ' 22, so tile 7 is at 628; tiles are 93 wide and overlap by 3.
                    fltX = fltAxc + (intI + 1) * fltAy + intI * intWordW
                    fltY = 22
                Case 8 To 11
                    ' Right column under tile 7, at x 629, every 85 pixels from y 107: 107, 192,
                    ' 277, 362.
                    fltX = arrWord(7).x + 1
                    fltY = arrWord(7).y _
                            + intWordH + 15 + (intI - 8) * intWordH _
                            + (intI - 8) * 15
                Case 12 To 19
                    ' Bottom row from x 628 leftward in steps of 90, at y 362 + 85 = 447.
                    fltX = arrWord(7).x _
                                    - (intI - 12) * fltAy - _
                                    (intI - 12) * intWordW
                    fltY = arrWord(11).y _
                                     + SLTDX - 5
                Case 20 To 23
                    ' Left column at tile 0's x, rising from y 362 to 107.
                    fltX = arrWord(0).x
                    fltY = arrWord(19).y - intWordH - _
                            15 - (intI - 20) * intWordH - _
                            (intI - 20) * 15
            End Select
            arrWord(intI).x = fltX
            arrWord(intI).y = fltY
            drawBack.bitmapGraphics.DrawImage(myImage, 0, 0, intWordW, intWordH)
            stringSize = myGraphics.MeasureString(arrWord(intI).word, myFont)
            ' The word is centred across the tile, with x clamped at 0 when the word is wider than
            ' the tile.
            fltX = (intWordW - stringSize.Width) / 2
            If fltX < 0 Then fltX = 0
            fltY = intWordH / 2 - 8
            drawBack.bitmapGraphics.DrawString(arrWord(intI).word, _
                    myFont, Brushes.White, fltX, fltY)
            ' Each tile gets its own clone; the scratch bitmap is then cleared to transparent for
            ' the next one.
            arrWord(intI).image = drawBack.myBitmap.Clone()
            drawBack.bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
        Next
    End Sub


    ''' <summary>
    ''' A right click fills the context menu's two items with the selected word and its meaning from
    ''' colYyck0; the part of the entry after its first space goes through funStringJm(2, …).
    ''' Nothing changes until a word tile has been selected.
    ''' </summary>
    Private Sub ForBc_MouseDown(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.MouseEventArgs) _
                Handles MyBase.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If bolWordSelect Then
                Dim strS As String = arrWord(intWordIndex).word
                If colYyck0.Contains(arrWord(intWordIndex).word) Then
                    Dim strC As String = colYyck0(arrWord(intWordIndex).word)
                    Dim intP As Short = InStr(strC, " ")
                    strC = Trim(Mid(strC, intP + 1))
                    strC = funStringJm(2, strC)
                    单词MenuItem.Text = "选中的单词：" & strS
                    词意MenuItem.Text = "词意：" & strC
                Else
                    单词MenuItem.Text = "选中的单词：" & strS
                    词意MenuItem.Text = "词意：（此单词在库中还未录入！）"
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' The left click of the matching game, added in New. A click on a live word tile selects the
    ''' word and a click on a free cell of the picture grid selects the picture, in either order.
    ''' Once both are chosen they are compared by picture name, since a picture can be picked
    ''' twice. As in the chain game, a match plays the hit sound and scores 1, and the tile moves
    ''' onto the cell; a wrong pair plays the failure sound and costs 2. After the last match
    ''' subSldk reveals the grid over the whole window, and a new round is offered.
    ''' </summary>
    Private Sub ForBc_MouseUp(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Clicks count only in the matching game, with the left button, while a round is in play.
        If strDoType <> "学习-单词配对" Or e.Button <> System.Windows.Forms.MouseButtons.Left _
            Or arrBackPz(0).name <> "GameStart" Then Exit Sub
        Dim intI As Short
        ' 与thrShowPicture相同的图片区原点
        Dim intSX As Short = (Me.Width - SLTDX * 6) / 2 - 3
        Dim intSY As Short = (Me.Height - SLTDX * 4) / 2
        ' If tiles overlap, the last one under the pointer is taken.
        For intI = 0 To UBound(arrWord)
            If arrWord(intI).life And New Rectangle(arrWord(intI).x, arrWord(intI).y, _
                intWordW, intWordH).Contains(e.Location) Then
                bolWordSelect = True
                intWordIndex = intI
            End If
        Next
        ' The grid is 6 cells across and 4 down, each SLTDX pixels.
        If e.X >= intSX And e.X < intSX + SLTDX * 6 And e.Y >= intSY And e.Y < intSY + SLTDX * 4 Then
            ' 格子按行排列，每行6格
            intI = Int((e.Y - intSY) / SLTDX) * 6 + Int((e.X - intSX) / SLTDX)
            If arrFronPz(intI).image Is Nothing Then   '已配对的格子不能再选
                bolImageSelect = True
                intImageIndex = intI
            End If
        End If
        If Not (bolWordSelect And bolImageSelect) Then Exit Sub
        ' The tile's picture name is compared with the name arrSLT holds in column 2 for that
        ' cell.
        If arrWord(intWordIndex).arrow = arrSLT(intImageIndex, 2) Then
            If 声音打开MenuItem.Checked Then subSoundPlay("SZ咚的一声.wav")
            intBcjf += 1
            arrWord(intWordIndex).life = False
            ' 词块移到格子上，竖直居中
            arrFronPz(intImageIndex).location = New Point(intSX + CInt(arrSLT(intImageIndex, 0)), _
                intSY + CInt(arrSLT(intImageIndex, 1)) + (SLTDX - intWordH) \ 2)
            arrFronPz(intImageIndex).image = arrWord(intWordIndex).image
            ' 绘图线程只在图片区重画底图，原处以底色块盖住旧词块
            arrWord(intWordIndex).image = New Bitmap(intWordW, intWordH)
            Graphics.FromImage(arrWord(intWordIndex).image).Clear(Me.BackColor)
        Else
            If 声音打开MenuItem.Checked Then subSoundPlay("SZ扑的一声.wav")
            intBcjf -= 2
        End If
        ' Both choices are cleared after a right pair and after a wrong one.
        bolWordSelect = False
        bolImageSelect = False
        ' Any live tile means the round goes on.
        For intI = 0 To UBound(arrWord)
            If arrWord(intI).life Then Exit Sub
        Next
        ' 全部配对完成：全图铺满窗口（不再按格子偏移），词块撤下，再揭示
        arrBackPz(0).name = "GameOver"
        ' Placed tiles are dropped, and bolBjthreCancel False lets subSldk run its reveal.
        ReDim arrFronPz(23)
        bolBjthreCancel = False
        subSldk()
        单词配对开始Menu.Enabled = True
        ' Yes deals a new round through the start menu; No closes the form.
        If MessageBox.Show("恭喜！本轮配对全部完成，积分 = " & intBcjf & vbCrLf & _
            "是否开始新一轮？", "友情提示", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            单词配对开始Menu.PerformClick()
        Else
            退出本窗口MenuItem.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Reveals the finished picture from the middle outward. The background is first stretched to
    ''' the whole window. A strip centred on the window then widens by 6 pixels every 50 ms until it
    ''' passes the left edge, and each step's partial image becomes arrBackPz(0). For a window 726
    ''' wide the strip starts at x 358 and takes 121 steps, about 6 s.
    ''' </summary>
    Private Sub subSldk()
        Dim drawBack As bitmapWork
        drawBack.myBitmap = New Bitmap(Me.Width, Me.Height)
        drawBack.bitmapGraphics = _
           Graphics.FromImage(drawBack.myBitmap)
        Try
            drawBack.bitmapGraphics.DrawImage _
           (arrBackPz(0).image, 0, 0, Me.Width, Me.Height)
            arrBackPz(0).image = _
                drawBack.myBitmap.Clone()
            ' The scratch bitmap is cleared to transparent, so each step's image holds only the
            ' revealed strip.
            drawBack.bitmapGraphics.Clear _
                      (Color.FromArgb(0, 0, 0, 0))
        Catch ex As Exception
        End Try
        Dim intR, intG, intW As Short
        Dim fltIO, fltOI As Single
        Dim fltX, fltY As Single
        Dim recSldk As Rectangle
        intG = 10
        intW = 3
        fltX = CShort((Me.Width - 10) / 2)
        ' bolWtdh turns on once the strip's left edge passes two-fifths of the half-width: x 143.2
        ' for a window 726 wide.
        fltIO = fltX * 2 / 5
        ' The full stretched picture is kept here, because arrBackPz(0).image is replaced on every
        ' step.
        Dim myImage As Image = arrBackPz(0).image
        For intR = fltX To -intW Step -intW
            Application.DoEvents()
            ' 单词配对开始 sets bolBjthreCancel to end the reveal early.
            If bolBjthreCancel Then Exit Sub
            intG += (intW * 2)
            recSldk = New Rectangle(intR, 0, intG, Me.Height)
            Try
                drawBack.bitmapGraphics.DrawImage _
                    (myImage, recSldk, recSldk, GraphicsUnit.Pixel)
                arrBackPz(0).image = _
                    drawBack.myBitmap.Clone()
            Catch ex As Exception
            End Try
            If intR <= fltIO And bolWtdh = False Then
                bolWtdh = True
            End If
            Threading.Thread.Sleep(50)
        Next intR
    End Sub

    ''' <summary>
    ''' Keeps one of 图文配对 and 汉英配对 checked, decided by this item's state after the click.
    ''' </summary>
    Private Sub 图文配对Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 图文配对Menu.Click
        If 图文配对Menu.Checked = True Then
            汉英配对Menu.Checked = False
        Else
            汉英配对Menu.Checked = True
        End If
    End Sub

    Private Sub 汉英配对Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 汉英配对Menu.Click
        If 汉英配对Menu.Checked = True Then
            图文配对Menu.Checked = False
        Else
            图文配对Menu.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Categories: checking one unchecks the other four; unchecking one leaves the others as they
    ''' are.
    ''' </summary>
    Private Sub 人物类Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 人物类Menu.Click
        If 人物类Menu.Checked = True Then
            动物类Menu.Checked = False
            植物类Menu.Checked = False
            物品类Menu.Checked = False
            行为类Menu.Checked = False
        End If
    End Sub

    Private Sub 动物类Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 动物类Menu.Click
        If 动物类Menu.Checked = True Then
            人物类Menu.Checked = False
            植物类Menu.Checked = False
            物品类Menu.Checked = False
            行为类Menu.Checked = False
        End If
    End Sub

    Private Sub 植物类Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 植物类Menu.Click
        If 植物类Menu.Checked = True Then
            动物类Menu.Checked = False
            人物类Menu.Checked = False
            物品类Menu.Checked = False
            行为类Menu.Checked = False
        End If
    End Sub

    Private Sub 物品类Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 物品类Menu.Click
        If 物品类Menu.Checked = True Then
            动物类Menu.Checked = False
            植物类Menu.Checked = False
            人物类Menu.Checked = False
            行为类Menu.Checked = False
        End If
    End Sub

    Private Sub 行为类Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 行为类Menu.Click
        If 行为类Menu.Checked = True Then
            动物类Menu.Checked = False
            植物类Menu.Checked = False
            物品类Menu.Checked = False
            人物类Menu.Checked = False
        End If
    End Sub


End Class
