' Drives the form's music and lyric display and its picture compositing loop. On each tick,
' Timer状态栏 reads the player position and updates the time label and progress bar. When the
' position enters a new lyric line, the tick renders that line into the word layers, builds a
' per-tick width table for the sweeping highlight, and starts foreground, background and effect
' threads for that line's index. The BackgroundWorkerShow completion handler then loops every 50
' ms, compositing background, particle, foreground and word layers into drawBack and painting the
' result on PictureBoxBj1 until bolShowPictureStop is set. Both routines share intPageNo,
' intStart, intGclong, arrSoundZx and the layer arrays.
Option Strict Off
Option Explicit On

Partial Public Class ForQcmd
	Inherits System.Windows.Forms.Form

#Region "窗体变量定义"
#End Region

#Region "主界面TIMER绘制"
	Private Sub Timer状态栏_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer状态栏.Tick
		'首先显示状态栏信息
		Dim my_Bitmap As bitmapWork
		Dim my_Graphics As Graphics
		Dim i As Integer
		'时钟变量（已多少秒啦_必须放后面）
		intMcTime = intMcTime + Timer状态栏.Interval / 1000
		Dim arr_lrcLine As Integer 
		Dim Int_closeTime As Integer 
		Dim Int_intStart As Integer 
		Dim sngStart As Single, sngStop As Single
		Dim intgShz As Single 
		Dim Str_tsbVK As String
		Dim fontGdi As Font
		Dim myBrush As SolidBrush, myBrushDD As SolidBrush
		Dim stringFormat1 As New StringFormat, stringFormat2 As New StringFormat
		Dim rtStr As RectangleF 
		Dim rectSm As RectangleF, rectDd As RectangleF 
		Dim strYy As String, strPz   As String 
		Dim sngCs As Single 
		Dim vUbSound As Integer, intZx As Integer
		Dim Lngintgcyc As Single 
		Dim lngIntgc As Single
		dim lngint As Single
		Dim myTask1 as threading.Thread,gifMove as ClassGif
		Dim myTask4 as threading.Thread,gifInstant as ClassGif
		dim w as integer,myTask2 as threading.Thread,myTask3 as threading.Thread,myTask11 as threading.Thread

		If strDoType = "学习-打字识记" Then
			' Converts the elapsed seconds to minutes and divides the typed count by them. For
			' example, 30 seconds and 50 characters gives 50/0.5 = 100 per minute.
			sngCs = intMcTime / 60
			Label2.Text = "当前平均打字速度 = " & intStart / sngCs & "(字/分)"
		ElseIf strDoType = "工具-音乐播放" or strDoType = "编辑-歌词-行序" Then
			If (AWMP.playState <> WMPLib.WMPPlayState.wmppsPlaying) Then Exit Sub 
			If (not Timer状态栏.Enabled) Then Exit Sub 
			Select Case AWMP.playState
				Case WMPLib.WMPPlayState.wmppsBuffering
					提示Status.Text = "正在缓冲" '6
				Case WMPLib.WMPPlayState.wmppsTransitioning
					提示Status.Text = "正在连接" '9
				Case WMPLib.WMPPlayState.wmppsReady
					提示Status.Text = "准备就绪 " '10
			End Select

			Lngintgcyc = AWMP.Ctlcontrols.currentPosition
			' Reads the duration string as mm:ss, taking the first two characters as minutes and
			' everything from the fourth character on as seconds. For example, "03:25" gives 205.
			Int_closeTime = (60 * Val(Mid(AWMP.currentMedia.durationString, 1, 2)) + Val(Mid(AWMP.currentMedia.durationString, 4))) 
			' Once the position reaches the duration, the running threads are cancelled, the
			' buttons are reset and arrFronPz is re-dimensioned to 51 empty entries.
			If Lngintgcyc >= Int_closeTime Then
				subThreCancel()
				subCancelButton(",播放,停止,")
				'初始化回复控制值
				ReDim arrFronPz(50)
				Exit Sub  
			End If
			' The progress bar shows the position as a whole percentage, so 102.5 of 205 seconds
			' gives 50.
			myQcmd.ToolStripProgressBar1.Value = Int(100 * (Lngintgcyc / Int_closeTime))  
			Int_intStart=(int(lngIntgcyc/60)) '分钟数
			
			' Builds the seconds part as at most five characters, zero-padded below 10. Mod on a
			' Single keeps the fraction, so 75.3 seconds shows as "01:15.3" and 7.25 shows as
			' "00:07.25".
			If Lngintgcyc < 60 Then
				If Lngintgcyc < 10 Then
					Str_tsbVK = Mid(("0" & Mid(Lngintgcyc.ToString , 1, 5)), 1, 5) '秒数，加小数点（两位，不够补0，数值取5位）
				Else
					Str_tsbVK = Mid(Lngintgcyc.ToString , 1, 5) '秒数，加小数点（两位，不够补0，数值取5位）
				End If
			Else
				intgShz = Lngintgcyc Mod 60
				If intgShz < 10 Then
					Str_tsbVK = Mid(("0" & Mid(intgShz.ToString, 1, 5)), 1, 5) '秒数，加小数点（两位，不够补0，数值取5位）
				Else
					Str_tsbVK = Mid(intgShz.ToString, 1, 5) '秒数，加小数点（两位，不够补0，数值取5位）
				End If
			End If
			文件Status.Text = Strings.Right("0" & Int_intStart.ToString , 2) & ":" & Str_tsbVK
			
			' Everything below this point only runs when lyrics are loaded.
			If bolLrc = False Then Exit Sub

			my_Graphics = PictureBoxBj1.CreateGraphics
			Try
				' Each line's stop time is the next line's start, so the last line usable as a
				' start is UBound minus one. If the array was never sized, UBound throws and the
				' tick ends here.
				arr_lrcLine = UBound(arrSoundPz) - 1
			Catch ex As Exception
				Exit Sub
			End Try 

			stringFormat1 = New StringFormat
			stringFormat2 = New StringFormat
			my_Bitmap = New  bitmapWork
			If strSql <> Nothing Then
				'把当前行滚动
				Try
					' While strSql is set, layer 2 scrolls up one pixel per tick and wraps to
					' HEIGHT0 - 10 once it has fully left the top.
					arrWordPz(2).location.Y  = arrWordPz(2).location.Y -1
					If arrWordPz(2).location.Y <= -arrWordPz(2).size.Height Then arrWordPz(2).location.Y = HEIGHT0 - 10
				Catch  ex As Exception
					Exit Sub
				End Try
			End If

			'设置歌词的文本或背景截取范围
			fontGdi = New Font("隶书", 16, FontStyle.Regular)
			rectDd = New RectangleF(0, 0, arrWordPz(1).size.Width, arrWordPz(1).size.Height)
			rectSm = New RectangleF(0, arrWordPz(1).location.Y, arrWordPz(1).size.Width,  arrWordPz(1).size.Height)
			' GidiPlus填充图形所用的画刷 
			myBrushDD = new  SolidBrush(Color.FromArgb(255, 255, 255,255))
			myBrush = New SolidBrush(Color.FromArgb(255, 0, 255, 255))
			For i = 0 To arr_lrcLine
				
				sngStart = 60 * Val(Mid(arrSoundPz(i).startTime, 1, 2)) + Val(Mid(arrSoundPz(i).startTime, 4))
				sngStop = 60 * Val(Mid(arrSoundPz(i + 1).startTime, 1, 2)) + Val(Mid(arrSoundPz(i + 1).startTime, 4))
				
			' Marking entry i+1 as started makes each lyric line trigger only once per playback,
			' and the Exit For stops the search after the first match.
			If Lngintgcyc >= sngStart And Lngintgcyc < sngStop And arrSoundPz(i+1).start = False Then
					intPageNo = i '当前播放的段落序号	
					arrSoundPz(i+1).start =True
					intStart= 0
					'按歌词空间的分页计算展示
					'1、先初始化保存段落变量的背景颜色与字体
					intGclong=2
					' imgColorMusic holds the current line in cyan and is later revealed gradually
					' on layer 0. Layer 1 gets the current and next lines in white, drawn into
					' rectDd.
					my_Bitmap.myBitmap = New Bitmap(CInt(arrWordPz(0).size.Width), CInt(arrWordPz(0).size.Height))
					my_Bitmap.bitmapGraphics = Graphics.FromImage(my_Bitmap.myBitmap )
					my_Bitmap.bitmapGraphics.DrawString(arrSoundPz(i).name, fontGdi, myBrush,0,0)
					imgColorMusic =my_Bitmap.myBitmap .Clone
					my_Bitmap.myBitmap  = New Bitmap(CInt(arrWordPz(1).size.Width), CInt(arrWordPz(1).size.Height))
					my_Bitmap.bitmapGraphics = Graphics.FromImage(my_Bitmap.myBitmap )
					strPz=arrSoundPz(i).name & Chr(13) & Chr(10) & arrSoundPz(i+1).name
					'设置文本的水平对齐方式 
					stringFormat2.Alignment = StringAlignment.Near
					my_Bitmap.bitmapGraphics.DrawString(strPz, fontGdi, myBrushDD, rectDd, stringFormat2)
					arrWordPz(1).image =CType (my_Bitmap.myBitmap.Clone , Bitmap )
					
					' WordTime is a run of per-character weight digits ending in a two-digit
					' total. The default for a w-character line is w ones plus w, so four
					' characters give "1111,04".
					If arrSoundPz(i).WordTime <> Nothing Then
						strYy=arrSoundPz(i).WordTime
					Else
						' 放此行的播放秒数
						w=len(arrSoundPz(i).name)
						strYy= strDup(w, "1") & "," & Strings.Right("0" & w.ToString ,2)
					End If
					
					sngCs =fontGdi.Size  '纸张的字距长度
					'一个声音的播放时间段，平均显示字符串时间，字符显示速度
					vUbSound=(1+int(arrSoundPz(i).number  * 1000 /Timer状态栏.Interval))  ' 声音秒数/时钟间隔=每秒钟几次
					Redim arrSoundZx (vUbSound)
					intZx =- 1
					'w动画行堆栈
					For w= 0 To vUbSound - 1
						'大动画行堆栈
						lngIntgc= Val((Mid(strYy,w+1,1) ))  '取左边第几个字符(转为数值型)
						lngint= vUbSound * lngIntgc / (1 + Val(Strings.Right(strYy, 2)))
						Lngintgcyc= (sngCs*2) / (Lngint+1)
						For intgShz= 1 To Int(lngint+1)
							intZx=intZx+1
							If intZx >= vUbSound - 1 Then Exit For 
							arrSoundZx(intZx )=Lngintgcyc
						Next
						If intZx >=vUbSound - 1 Then Exit For
					Next
					
					' 动画
					Try

						' intQjLayer tells the foreground thread which layer to work on. Entries
						' whose inWay does not begin with 瞬间进出 get a movement thread, plus a GIF
						' thread when gifShow is set. Entries that do begin with it are simply
						' shown, starting a GIF thread if needed.
						If arrFronPz(i).name <> Nothing Then
							intQjLayer = i '当前播放的段落序号
							If (Mid(arrFronPz(i).inWay, 1, 4) <> "瞬间进出" ) Then
								If arrFronPz(i).gifShow =True Then '/* GIF动画线程 */ 
									bolGifthreCancel = False 
									gifMove = New ClassGif
									gifMove.intGifLayer = i
									myTask11 = new  Threading.Thread(AddressOf gifMove.subShowGif)
									myTask11.Start()
									arrFronPz(i).show = True
								else
									
								End If
								bolQjthreCancel = False
								myTask1 = new Threading.Thread(AddressOf modDrawFronImage.SubFronMove)
								myTask1.Start()
							else
								If arrFronPz(i).gifShow =True Then
									bolGifthreCancel = False
									gifInstant = New ClassGif
									gifInstant.intGifLayer = i
								 myTask4 = New Threading.Thread(AddressOf gifInstant.subShowGif)
								 myTask4.Start()
								End If
								arrFronPz(i).show = True
							End if
						end if
		
						If (arrBackPz(i).name <> Nothing)  Then
							intBjLayer = i
							If (Mid(arrBackPz(i).inWay, 1, 4) <> "瞬间进出" ) Then
								' Raising the cancel flag and sleeping 50 ms gives an already
								' running background thread a chance to see the flag and stop
								' before it is cleared for the new thread. The effect thread below
								' follows the same handshake.
								If bolBjthreCancel = False Then
									bolBjthreCancel = True
									Threading.Thread.Sleep(50)
								End If
								bolBjthreCancel = False
								myTask2 = new Threading.Thread(AddressOf modDrawBackImage.SubBackMove)
								myTask2.Start()
							End If
						End If
						' 选择特效----------------
						If (arrBackPz(i).Effect <> Nothing)  Then
							If (Mid(arrBackPz(i).Effect, 1, 4) <> "正常显示" ) Then
								If bolCjthreCancel = False Then
									bolCjthreCancel = True
									Threading.Thread.Sleep(50)
								End If
								bolCjthreCancel = False
								myTask3 = new Threading.Thread(AddressOf modDrawBackImage.SubBackEffect)
								myTask3.Start()
							End If
						End If

					Catch ex As Exception
						Exit Sub
					End Try

					Exit For
				End if
			Next

			' If the timer was disabled during this tick, the highlight source is dropped so no
			' further sweep is drawn.
			If Timer状态栏.Enabled = false Then
				imgColorMusic = Nothing
				Exit Sub  
			End if


			' 如果第一个颜色块不印下，继续上次的显示进度，绘图
			if imgColorMusic IsNot Nothing then
				Try
					' Each tick widens the revealed width by the next step in arrSoundZx and
					' copies that slice of imgColorMusic onto a fresh layer-0 bitmap. intGclong
					' restarts at 2 for every line. Once intStart runs past the array, the index
					' throws and the last image stays in place.
					intGclong = intGclong + arrSoundZx(intStart)	'相加赋值
					intStart = intStart + 1 		'当前走的字符数

					rtStr = New Rectangle(0,0,intGclong,fontGdi.Height + 2)

					my_Bitmap.myBitmap = New Bitmap(CInt(arrWordPz(0).size.Width), CInt(arrWordPz(0).size.Height))
					my_Bitmap.bitmapGraphics = Graphics.FromImage(my_Bitmap.myBitmap)

					my_Bitmap.bitmapGraphics.DrawImage(imgColorMusic, rtStr, rtStr, GraphicsUnit.Pixel)  ' 如上所示输出在单层对象中
  
					arrWordPz(0).image=CType (my_Bitmap.myBitmap.Clone , bitmap )
			
				Catch ex As Exception
					Exit Sub
				End Try 
			end if
	End If
End Sub
#End Region

	Private Sub AWMP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AWMP.Enter

	End Sub


	Private Sub AWMP_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles AWMP.PlayStateChange
		' When the media ends, the play and stop labels return to their idle images and the stop
		' label shows a no-entry cursor.
		If (AWMP.playState = WMPLib.WMPPlayState.wmppsMediaEnded) Then
			myQcmd.labelPlay.ImageKey = "play.gif"
			myQcmd.labelStop.ImageKey ="stop_a.gif"
			myQcmd.labelStop.Cursor  = System.Windows.Forms.Cursors.No
		End If
	End Sub
 
	Private Sub BackgroundWorkerShow_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerShow.RunWorkerCompleted
		Dim my_Graphics As Graphics
		my_Graphics = myQcmd.PictureBoxBj1.CreateGraphics
		
		'刷新图片展示  
		Dim Byt_ShowLong As Byte , sngShowLong As Single ,Str_winTe as String,intxx As Short ,intyy As Short
		Dim intLayerMax As Short 
		' Each frame sleeps 50 ms, and intAllTime advances by 0.05 seconds per pass to match.
		Byt_ShowLong = 50
		sngShowLong = Byt_ShowLong / 1000
		
		 Do 
		 	'程序归还系统进行必要的处理
			System.Windows.Forms.Application.DoEvents()
		 	If bolShowPictureStop=True Then Exit Do '自己定制触发事件，这里取消线程
			intAllTime= intAllTime + sngShowLong
			If booReg = True And bolWritReg = Not (True)  Then
				bolWritReg = True
				Str_winTe = myQcmd.Text
				myQcmd.Text =  Replace(Str_winTe,"未注册","已注册")
			End If
			' Once the counter passes 10, the status text and tip image reset and the counter
			' drops to 5. After that the reset repeats roughly every 50 frames.
			intCdlTime = intCdlTime+0.1
			If intCdlTime > 10 Then
				提示Status.Text = "就绪："
				intCdlTime = 5
				LabTpts.Image = nothing
			End If
			' With the display menu checked, the full layer stack is composed. Otherwise only
			' background 0 is drawn.
			If myQcmd.显示方式Menu .Checked=true then
				If arrBackPz(0).image IsNot Nothing Then
					' When there are several background layers, the one chosen by the timer
					' through intBjLayer is drawn.
					intLayerMax = UBound(arrBackPz,1)
					Try
						If intLayerMax >0 Then
							drawBack.bitmapGraphics.DrawImage(arrBackPz(intBjLayer).image, 0,0, WIDTH0, HEIGHT0)
						Else
							drawBack.bitmapGraphics.DrawImage(arrBackPz(0).image, 0,0, WIDTH0, HEIGHT0)
						End If
					Catch  ex As Exception
					End Try
				End If
				' The particle image is only overlaid while the effect thread is not cancelled.
				If bolCjthreCancel = Not (True) Then '自己定制触发事件，这里取消线程
					If imgParticle IsNot Nothing then
						Try
							drawBack.bitmapGraphics.DrawImage(imgParticle, 0,0, WIDTH0, HEIGHT0)
						Catch  ex As Exception
						End Try
					End If
				End If
			
				If arrFronPz IsNot Nothing Then
					intLayerMax = UBound(arrFronPz,1)
					' In music modes, a foreground layer shows once its inTime is at or beyond the
					' current lyric line index. In other modes it shows once inTime is reached in
					' elapsed seconds. A moving layer also starts its thread only while
					' bolQjthreCancel is True, so these threads start one at a time, and the move
					' flag prevents a restart.
					If InStr(strDoType, "音乐") > 0 Then
						' 如果是播放音乐，在歌词定位过快的情况下或者倒退时，特别检查一下所有动画的层位定位
						For intxx= 0 To intLayerMax
							If strDoType = "工具-音乐播放" And AWMP.playState = WMPLib.WMPPlayState.wmppsStopped Then
								Exit For
							End If
							intyy = arrFronPz(intxx).inTime
							If intyy >= intPageNo Then
								If arrFronPz(intxx).show = True Then
									Try
										drawBack.bitmapGraphics.DrawImage(arrFronPz(intxx).image, arrFronPz(intxx).location.X, arrFronPz(intxx).location.Y,arrFronPz(intxx).size.Width, _
										arrFronPz(intxx).size.Height)
									Catch ex As Exception
									End Try 
								End If
							End If
						Next
					Else
						For intxx= 0 To intLayerMax
							If intMcTime >= arrFronPz(intxx).inTime Then  
								If Mid(arrFronPz(intxx).inWay, 1, 4) <> "瞬间进出" And arrFronPz(intxx).move = False Then '自己定制触发事件，这里取消线程
									If bolQjthreCancel = True Then
										bolQjthreCancel = False
										arrFronPz(intxx).move = true 
										intQjLayer = intxx	
										'启动前景移动线程
										Dim myFrom as threading.Thread 
										myFrom = new  Threading.Thread(AddressOf modDrawFronImage.SubFronMove)
										myFrom.Start()
									End If
								End If  
								If arrFronPz(intxx).show = True Then
									Try
										drawBack.bitmapGraphics.DrawImage(arrFronPz(intxx).image, arrFronPz(intxx).location.X, arrFronPz(intxx).location.Y,arrFronPz(intxx).size.Width, _
										arrFronPz(intxx).size.Height)
									Catch ex As Exception
									End Try 
								End If
							End If
						Next
					End If
				End If
			Else
				If arrBackPz(0).image IsNot Nothing Then drawBack.bitmapGraphics.DrawImage(arrBackPz(0).image, 0,0, WIDTH0, HEIGHT0)
			End If

			if arrWordPz Is Nothing  = False Then
				intLayerMax = UBound(arrWordPz,1)
				' Drawing from the highest index down puts layer 0, the highlight, on top of layer
				' 1's white text.
				For intxx= intLayerMax To 0 Step -1  '正反最先最后一层
					If arrWordPz(intxx).show = True And arrWordPz(intxx).image Isnot nothing Then
						Try
							drawBack.bitmapGraphics.DrawImage(arrWordPz(intxx).image, arrWordPz(intxx).location.X, arrWordPz(intxx).location.Y)
						Catch ex As Exception
						End Try 
					End If
				Next intxx			
			End if

			Try
				' The frame is assembled in drawBack's bitmap first, so the picture box receives
				' it in a single draw.
				my_Graphics.DrawImage(drawBack.myBitmap ,0,0)
			Catch ex As Exception
			End Try
		 	Threading.Thread.Sleep(Byt_ShowLong)
		Loop 
	End Sub

	Private Sub BackgroundWorkerShow_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerShow.ProgressChanged
	End Sub

	Private Sub UploadImage(ByVal Str_Path As String, ByVal Str_Filename As String)
		Try
			' Sends the local file Str_Filename to the address Str_Path using the stored username
			' and password. Any error is shown in a message box rather than passed up to the
			' caller.
			Dim objClient As New Net.WebClient
			objClient.Credentials = New Net.NetworkCredential(Str_Username, Str_Password)
			objClient.UploadFile(Str_Path, Str_Filename)
		Catch ex As Exception
			MsgBox(ex.ToString())
		End Try
	End Sub

	Public Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.Hide, Optional ByVal Wait As Boolean = True, Optional ByVal Timeout As Integer = -1) As Integer

	End Function

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
	funHaxTest()
	End Sub

#Region "配置IE优先"
	Private Sub 系统配置优先Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 系统配置优先Menu.Click
	End Sub
#End Region

	Private Sub picCtrl_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCtrl.MouseHover
	End Sub
End Class
