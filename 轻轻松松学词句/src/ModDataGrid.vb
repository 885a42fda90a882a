' Helpers for the editor's single grid, myQcmd.DataGridView1, and for the layer arrays behind it
' (arrBackPz, arrFronPz, arrWordPz, arrSoundPz), with grid row N standing for array element N.
' Column factories build the columns, and subGridInitialization resets the grid's look and
' placement. The EditCancel and EditOk routines lock or unlock named cells and paint them in the
' two module colours. The subEdit routines respond when a cell of a back, front or word layer is
' chosen: some open a colour or font dialog and redraw the layer at once, while others show a drag
' overlay (picCtrl) or action buttons and leave the change to a later confirm step. The last two
' routines turn the selected ListBoxLb entry into a file path for a sound or a wallpaper.
Imports ybwjc.ModHs

Imports System.Data.OleDb
''' <summary>
''' Both colours are fully opaque; locked cells get colorReadOnly and unlocked cells get
''' colorReadCan, so a cell's back colour shows which state it was last put in.
''' </summary>
Module ModDataGrid
    Dim colorReadOnly As Color = Color.FromArgb(Byte.MaxValue, 57, 69, 74)
    Dim colorReadCan As Color = Color.FromArgb(Byte.MaxValue, 42, 43, 63)

#Region "创建表格"

    ''' <summary>
    ''' No return type is declared, so callers get the CalendarColumn typed as Object.
    ''' </summary>
    Function createDataColumn(ByVal strName As String, ByVal strCaption As String)
        Dim myColumn1 As New ClassData.CalendarColumn()
        myColumn1.Name = strName
        myColumn1.HeaderText = strCaption

        Return myColumn1
    End Function
    ''' <summary>
    ''' Stretch scales each cell image to fill the whole cell, ignoring its aspect ratio.
    ''' </summary>
    Function createImageColumn(ByVal strName As String, ByVal strCaption As String) As DataGridViewImageColumn

        Dim myColumn1 As New DataGridViewImageColumn()
        myColumn1.Name = strName
        myColumn1.HeaderText = strCaption
        myColumn1.ImageLayout = DataGridViewImageCellLayout.Stretch

        Return myColumn1
    End Function
    ''' <summary>
    ''' DisplayStyleForCurrentCellOnly draws the drop-down button only in the current cell.
    ''' </summary>
    Function CreateComboBoxColumn(ByVal strName As String, ByVal strCaption As String, ByVal strList As String) As DataGridViewComboBoxColumn
        Dim combCol As New DataGridViewComboBoxColumn()
        Dim intPoint As Integer
        combCol.Name = strName
        combCol.HeaderText = strCaption
        combCol.DisplayStyleForCurrentCellOnly = True

        ' The loop adds one item fewer than funCountString reports, while subGridColumnEditCancel
        ' loops over the full count, so the two expect differently counted lists.
        Dim intCount = funCountString(strList, ",") - 1
        For intPoint = 1 To intCount
            combCol.Items.Add(funGetString(strList, ",", intPoint))
        Next

        Return combCol
    End Function

    ''' <summary>
    ''' intWithe becomes the row-header width; the grid always ends up at 594 by 120 pixels at (0,
    ''' 399), whatever its earlier placement.
    ''' </summary>
    Friend Sub subGridInitialization(ByVal intWithe As Integer)
        With myQcmd.DataGridView1

            ' Columns and rows are both cleared, so every caller must add its columns again before
            ' filling rows.
            .Columns.Clear()
            .Rows.Clear()
            ' 编辑-声音 turns on EditOnEnter for its sound cell; with it Mono opens an editor on the
            ' first cell of the next grid as its rows are added and writes it back empty.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            '设置网络线样式
            .CellBorderStyle = DataGridViewCellBorderStyle.Single


            '表头样式
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised

            '表头字体
            .Font = New Font("宋体", 9, FontStyle.Regular)


            .ForeColor = Color.White
            '表头颜色
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightSeaGreen
            .RowHeadersDefaultCellStyle.BackColor = Color.LightSeaGreen
            .RowHeadersWidth = intWithe
            .Visible = True
            .Size = New System.Drawing.Size(594, 120)
            .Location = New System.Drawing.Point(0, 399)
            .Enabled = True

        End With

    End Sub
#End Region


#Region "控制表格"

    '取消编辑,设置只读
    '表格单元_取消编辑数据_子过程
    Friend Sub subGridColumnEditCancel(ByVal intLayerNo As Integer, ByVal strColumnList As String)
        ' Each name in the comma-delimited list locks that cell in row intLayerNo and paints it
        ' colorReadOnly. Names with no matching case are ignored.
        Dim intCount As Integer
        intCount = funCountString(strColumnList, ",")
        For intCpo As Integer = 1 To intCount
            Dim strColumnName As String
            strColumnName = funGetString(strColumnList, ",", intCpo)
            ' The Try sits inside the loop, so an error on one name, such as a column missing from
            ' the current grid or a bad row index, is shown to the user and the remaining names
            ' are still handled.
            Try
                Select Case strColumnName
                    Case "image"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("image").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("image").Style.BackColor = colorReadOnly

                    Case "inTime"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("inTime").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("inTime").Style.BackColor = colorReadOnly

                    Case "location"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("location").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("location").Style.BackColor = colorReadOnly

                    Case "souArea"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("souArea").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("souArea").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "size"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("size").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("size").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "angle"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("angle").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("angle").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "transparency"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("transparency").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("transparency").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "inWay"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("inWay").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("inWay").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "speedIn"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("speedIn").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("speedIn").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "effect"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("effect").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("effect").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "speedEff"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("speedEff").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("speedEff").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "colorBack"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorBack").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorBack").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "colorFron"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorFron").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorFron").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "jbfs"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("jbfs").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("jbfs").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case "wlfs"
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("wlfs").ReadOnly = True
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("wlfs").Style.BackColor = colorReadOnly
                        '只读背景 

                    Case Else

                End Select

            Catch ex As Exception
                MessageBox.Show(ex.Message, "友情提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' This mirrors subGridColumnEditCancel but has no "image" case, so it cannot unlock an image
    ''' cell, and it has no Try, so a missing column or bad row raises to the caller.
    ''' </summary>
    Friend Sub subGridColumnEditOk(ByVal intLayerNo As Integer, ByVal strColumnList As String)
        Dim intCount As Integer
        intCount = funCountString(strColumnList, ",")
        For intCpo As Integer = 1 To intCount
            Dim strColumnName As String
            strColumnName = funGetString(strColumnList, ",", intCpo)
            Select Case strColumnName
                Case "inTime"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("inTime").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("inTime").Style.BackColor = colorReadCan

                Case "location"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("location").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("location").Style.BackColor = colorReadCan

                Case "souArea"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("souArea").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("souArea").Style.BackColor = colorReadCan

                Case "size"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("size").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("size").Style.BackColor = colorReadCan

                Case "angle"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("angle").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("angle").Style.BackColor = colorReadCan

                Case "transparency"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("transparency").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("transparency").Style.BackColor = colorReadCan

                Case "inWay"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("inWay").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("inWay").Style.BackColor = colorReadCan

                Case "speedIn"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("speedIn").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("speedIn").Style.BackColor = colorReadCan

                Case "effect"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("effect").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("effect").Style.BackColor = colorReadCan

                Case "speedEff"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("speedEff").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("speedEff").Style.BackColor = colorReadCan

                Case "colorBack"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorBack").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorBack").Style.BackColor = colorReadCan

                Case "colorFron"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorFron").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorFron").Style.BackColor = colorReadCan

                Case "jbfs"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("jbfs").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("jbfs").Style.BackColor = colorReadCan

                Case "wlfs"
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("wlfs").ReadOnly = False
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("wlfs").Style.BackColor = colorReadCan

                Case Else

            End Select
        Next

    End Sub

    '表格编辑,当前页确认
    '显示附近图片_内存数据
    Friend Sub subShowNearImage(ByVal strFB As String, ByVal intLayerNo As Integer)
        ' The back pass searches arrBackPz from intLayerNo down to 0 for the nearest layer that
        ' has both a name and an image, and records its index in intBjLayer. Unless strFB is "B",
        ' the front pass then marks every named front layer from intLayerNo down to 1 as shown and
        ' draws any that have no image yet.
        Dim bolPzNo As Boolean
        Dim strPzName As String
        Dim intPoint As Integer

        strPzName = Nothing
        ' Searching downward means a page with no back picture of its own uses the one from the
        ' closest earlier row.
        For intPoint = intLayerNo To 0 Step -1
            If arrBackPz(intPoint).name <> Nothing Then
                strPzName = arrBackPz(intPoint).name
                If arrBackPz(intPoint).image IsNot Nothing Then
                    bolPzNo = True
                    intBjLayer = intPoint
                    Exit For
                End If
            End If
        Next

        '无配置图片时显示默认底图
        If bolPzNo = False Then
            ' With no match, row 0 becomes the back layer and is given the default stage picture,
            ' replacing whatever image it held.
            intBjLayer = 0
            arrBackPz(intBjLayer).image = New Bitmap(strDicAppl & "/image/Icon/常用图片/CJ灯光舞台.jpg")
        End If

        If strFB = "B" Then
            Exit Sub
        End If
        ' intPageNo is set only on the front pass; a "B" call returns before it changes.
        strPzName = Nothing
        intPageNo = intLayerNo
        ' This loop stops at 1, so front row 0 is never visited.
        For intPoint = intLayerNo To 1 Step -1
            If arrFronPz(intPoint).name <> Nothing Then
                strPzName = arrFronPz(intPoint).name
                ' A name with no backslash is a bare file name in the cache folder keyed by its
                ' first character: "a12.png" becomes strDicTemp & "\image\a_image\a12.png".
                If InStrRev(strPzName, "\") = Nothing Then
                    strPzName = strDicTemp & "\image\" & Mid(strPzName, 1, 1) & "_image\" & strPzName
                End If
                arrFronPz(intPoint).show = True
                ' Only layers without a loaded image are drawn, and only when the file exists;
                ' intQjLayer is set first so that subDrawFronImage acts on this row.
                If arrFronPz(intPoint).image Is Nothing Then
                    If System.IO.File.Exists(strPzName) = True Then
                        intQjLayer = intPoint
                        subDrawFronImage()
                    End If
                End If
            End If
        Next
        myQcmd.PictureBoxBj1.Refresh()


    End Sub


    '编辑前图层
    Friend Sub subEditFron(ByVal strColumnName As String, ByVal intLayerNo As Integer)
        ' Each branch sets the status hint, zeroes intCdlTime and shows the buttons its confirm
        ' step needs. Columns with no case, such as "effect", do nothing.
        Dim intHeight1 As Int16
        Dim intWidth1 As Int16
        Select Case strColumnName
            ' Image changes go through the tree view and picture browser, not through the cell.
            Case "image"
                myQcmd.TreeView1.Enabled = True
                myQcmd.提示Status.Text = "提示：先树视图中选择图片类型，再在图片浏览框中选择图片。"
                intCdlTime = 0
            Case "inTime"

                myQcmd.提示Status.Text = "提示：单击单元格右侧的下拉按钮，从列表中选择。"
                intCdlTime = 0
                subShowButton(",确认,")
            Case "inWay", "speedIn"
                myQcmd.提示Status.Text = "提示：单击单元格右侧按钮后从列表中选择，确认请单击确认按钮。"
                intCdlTime = 0
                subShowButton(",确认,搜索,停止,")
            Case "souArea"
                myQcmd.提示Status.Text = "提示：在框住的图片中拖出矩形框即为裁切范围"
                intCdlTime = 0
                '动画只读不能剪切
                If arrFronPz(intLayerNo).gifShow = True Then
                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误055，警告：动画不能进行裁切"
                    intCdlTime = 0
                Else
                    ' Int16 holds at most 32767, so a larger layer width or height fails when it
                    ' is assigned here.
                    intWidth1 = arrFronPz(intLayerNo).size.Width
                    intHeight1 = arrFronPz(intLayerNo).size.Height
                    ' picCtrl is laid over the layer at the same place and size and carries its
                    ' image. drawCtrl gets a blank bitmap of that size with a Graphics object to
                    ' draw the crop rectangle on.
                    myQcmd.picCtrl.Visible = True
                    myQcmd.picCtrl.Location = arrFronPz(intLayerNo).location
                    myQcmd.picCtrl.Size = New System.Drawing.Size(intWidth1, intHeight1)
                    myQcmd.picCtrl.Image = arrFronPz(intLayerNo).image
                    drawCtrl.myBitmap = New Bitmap(intWidth1, intHeight1)
                    drawCtrl.bitmapGraphics = Graphics.FromImage(drawCtrl.myBitmap)

                    ' The layer is hidden so only the overlay shows while the user drags.
                    arrFronPz(intLayerNo).show = False
                    ' The current location and size are packed between # marks: cells holding
                    ' "10,20" and "100,50" give "#10,20#100,50#".
                    myQcmd.TextBox1.Text = "#" & myQcmd.DataGridView1.Rows(intLayerNo).Cells("location").Value & "#" & myQcmd.DataGridView1.Rows(intLayerNo).Cells("size").Value & "#"
                End If
                ' This runs outside the If, so the confirm and cancel buttons appear even when an
                ' animation was refused.
                subShowButton(",确认,取消,")
            Case "location", "size"
                ' Both cancel flags are raised before the overlay is shown.
                bolQjthreCancel = True
                bolGifthreCancel = True
                myQcmd.提示Status.Text = "提示：拖动图片边框后通过通过""确认""按钮确定其大小！"
                intCdlTime = 0
                subShowButton(",确认,")
                myQcmd.picCtrl.Visible = True
                myQcmd.picCtrl.Location = arrFronPz(intLayerNo).location
                myQcmd.picCtrl.Size = New System.Drawing.Size(arrFronPz(intLayerNo).size.Width, arrFronPz(intLayerNo).size.Height)
                myQcmd.picCtrl.Image = arrFronPz(intLayerNo).image
                arrFronPz(intLayerNo).show = False
                myQcmd.TextBox1.Text = "#" & myQcmd.DataGridView1.Rows(intLayerNo).Cells("location").Value & "#" & myQcmd.DataGridView1.Rows(intLayerNo).Cells("size").Value & "#"

            Case "angle", "transparency"
                ' For angle and transparency, animations are refused with a message box, and no
                ' buttons are shown.
                If arrFronPz(intLayerNo).gifShow = True Then
                    MsgBox("动画不能进行！", MsgBoxStyle.Information, "友情提示")
                Else
                    '显示资源编辑界面
                    myQcmd.picCtrl.Visible = True
                    myQcmd.picCtrl.Location = arrFronPz(intLayerNo).location
                    myQcmd.picCtrl.Size = New System.Drawing.Size(arrFronPz(intLayerNo).size.Width, arrFronPz(intLayerNo).size.Height)
                    myQcmd.picCtrl.Image = arrFronPz(intLayerNo).image
                    arrFronPz(intLayerNo).show = False
                    myQcmd.提示Status.Text = "提示：单击表格中按钮后从列表中选择，确认请单击确认按钮。"
                    intCdlTime = 0
                    subShowButton(",确认,")
                End If


        End Select

    End Sub
    '编辑后图层
    Friend Sub subEditBack(ByVal strColumnName As String, ByVal intLayerNo As Integer)
        ' Back layers keep two colours plus jbWay; picking either colour rebuilds the layer image
        ' from all three at once. The colour and jbfs/wlfs branches read CurrentCell.ReadOnly, so
        ' they need a current cell.
        Select Case strColumnName
            Case "image"
                myQcmd.TreeView1.Enabled = True
                myQcmd.提示Status.Text = "提示：先树视图中选择图片类型，再在图片浏览框中选择图片。"
                intCdlTime = 0
            Case "colorBack"
                If myQcmd.DataGridView1.CurrentCell.ReadOnly = True Then
                    myQcmd.提示Status.Text = "提示：此处为只读！"
                    intCdlTime = 0
                Else
                    Dim image1 As Image
                    Dim result1 As DialogResult
                    result1 = myQcmd.ColorDialog1.ShowDialog()
                    If (result1 = DialogResult.OK) Then
                        ' The dialog colour is copied with alpha forced to 255, so color1 is
                        ' always opaque.
                        arrBackPz(intLayerNo).color1 = Color.FromArgb(Byte.MaxValue, myQcmd.ColorDialog1.Color.R, myQcmd.ColorDialog1.Color.G, myQcmd.ColorDialog1.Color.B)

                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorBack").Style.BackColor = myQcmd.ColorDialog1.Color
                        ' Naming the layer "color" lets subShowNearImage's back pass stop at this
                        ' row.
                        arrBackPz(intLayerNo).name = "color"
                        ' The image is rebuilt at WIDTH0 by HEIGHT0 from color1, color2 and jbWay,
                        ' then stored both in the layer and in the row's image cell so the two
                        ' agree.
                        image1 = funDrawJbImage(arrBackPz(intLayerNo).color1, arrBackPz(intLayerNo).color2, arrBackPz(intLayerNo).jbWay, New Size(WIDTH0, HEIGHT0))
                        arrBackPz(intLayerNo).image = image1
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("image").Value = image1
                        ' Clearing the current cell leaves no cell selected once the dialog has
                        ' closed.
                        myQcmd.DataGridView1.CurrentCell = Nothing
                        myQcmd.PictureBoxBj1.Refresh()
                    End If
                End If

            ' This matches the colorBack branch except that the chosen colour goes into color2.
            Case "colorFron"
                If myQcmd.DataGridView1.CurrentCell.ReadOnly = True Then
                    myQcmd.提示Status.Text = "提示：此处为只读！"
                    intCdlTime = 0
                Else
                    Dim image1 As Image
                    Dim result1 As DialogResult
                    result1 = myQcmd.ColorDialog1.ShowDialog()
                    If (result1 = DialogResult.OK) Then
                        arrBackPz(intLayerNo).color2 = Color.FromArgb(Byte.MaxValue, myQcmd.ColorDialog1.Color.R, myQcmd.ColorDialog1.Color.G, myQcmd.ColorDialog1.Color.B)

                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("colorFron").Style.BackColor = myQcmd.ColorDialog1.Color
                        arrBackPz(intLayerNo).name = "color"
                        image1 = funDrawJbImage(arrBackPz(intLayerNo).color1, arrBackPz(intLayerNo).color2, arrBackPz(intLayerNo).jbWay, New Size(WIDTH0, HEIGHT0))
                        arrBackPz(intLayerNo).image = image1
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("image").Value = image1
                        myQcmd.DataGridView1.CurrentCell = Nothing
                        myQcmd.PictureBoxBj1.Refresh()
                    End If
                End If

            ' These two only show the hint and the confirm button; the value itself is chosen in
            ' the cell and applied on confirm.
            Case "jbfs", "wlfs"
                If myQcmd.DataGridView1.CurrentCell.ReadOnly = True Then
                    myQcmd.提示Status.Text = "提示：此处为只读！"
                    intCdlTime = 0
                Else
                    myQcmd.提示Status.Text = "提示：单击单元格右侧的按钮从列表中选择，再单击确认按钮。"
                    intCdlTime = 0
                    subShowButton(",确认,")
                End If
            ' These columns are not checked for read-only before their buttons are shown.
            Case "effect", "inWay", "speedEff", "speedIn"

                myQcmd.提示Status.Text = "提示：单击表格中按钮后从列表中选择，再单击确认按钮。"
                intCdlTime = 0

                subShowButton(",确认,搜索,停止,")

            Case Else

        End Select

    End Sub
    '编辑文字图层
    Friend Sub subEditWord(ByVal strColumnName As String, ByVal intLayerNo As Integer)
        ' Font and colour changes redraw the word layer at once through subDrawWord, while text,
        ' location, size and the effect columns wait for a confirm button.
        Select Case strColumnName
            Case "text"
                ' Passing True selects all of the cell's text, so typing replaces it.
                myQcmd.DataGridView1.BeginEdit(True)
                myQcmd.提示Status.Text = "提示：输入文字后单击确认按钮。"
                intCdlTime = 0
                subShowButton(",确认,")
            ' The dialog opens on the layer's current font; Cancel leaves font, cells and image
            ' unchanged.
            Case "font"
                ' 字体对话框选定后立即生效，不需要确认
                myQcmd.FontDialog1.Font = arrWordPz(intLayerNo).font
                If myQcmd.FontDialog1.ShowDialog() = DialogResult.OK Then
                    arrWordPz(intLayerNo).font = myQcmd.FontDialog1.Font
                    ' The cell shows name and size joined by a comma, for example "宋体,9".
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells("font").Value = arrWordPz(intLayerNo).font.Name + "," + arrWordPz(intLayerNo).font.Size.ToString
                    ' The size is measured again only for a layer that already has text; otherwise
                    ' the old size stays.
                    If Len(arrWordPz(intLayerNo).word) > 0 Then
                        Dim arrWordSize(3) As Single
                        ' subGetWordSize fills arrWordSize, and its elements 1 and 2 are taken as
                        ' width and height.
                        subGetWordSize(arrWordPz(intLayerNo).font, arrWordPz(intLayerNo).word, arrWordSize)
                        arrWordPz(intLayerNo).size = New SizeF(arrWordSize(1), arrWordSize(2))
                        myQcmd.DataGridView1.Rows(intLayerNo).Cells("size").Value = arrWordPz(intLayerNo).size.Width & "," & arrWordPz(intLayerNo).size.Height
                    End If
                    subDrawWord(intLayerNo)
                    myQcmd.DataGridView1.CurrentCell = Nothing
                    myQcmd.PictureBoxBj1.Refresh()
                End If
            Case "colorBack", "colorFron"
                Dim result1 As DialogResult
                result1 = myQcmd.ColorDialog1.ShowDialog()
                If (result1 = DialogResult.OK) Then
                    If strColumnName = "colorBack" Then
                        ' The colour is made opaque, and unlike subEditBack these branches do not
                        ' check whether the cell is read-only.
                        arrWordPz(intLayerNo).backColor = Color.FromArgb(Byte.MaxValue, myQcmd.ColorDialog1.Color)
                    Else
                        arrWordPz(intLayerNo).fronColor = Color.FromArgb(Byte.MaxValue, myQcmd.ColorDialog1.Color)
                    End If
                    myQcmd.DataGridView1.Rows(intLayerNo).Cells(strColumnName).Style.BackColor = myQcmd.ColorDialog1.Color
                    subDrawWord(intLayerNo)
                    myQcmd.DataGridView1.CurrentCell = Nothing
                    myQcmd.PictureBoxBj1.Refresh()
                End If
            ' Word sizes are SizeF, and CInt rounds halves to even: 100.5 gives 100 and 101.5
            ' gives 102.
            Case "location", "size"
                ' 文字图层由拖动框代替显示，确认后写回
                myQcmd.picCtrl.Visible = True
                myQcmd.picCtrl.Location = arrWordPz(intLayerNo).location
                myQcmd.picCtrl.Size = New Size(CInt(arrWordPz(intLayerNo).size.Width), CInt(arrWordPz(intLayerNo).size.Height))
                myQcmd.picCtrl.Image = arrWordPz(intLayerNo).image
                ' The word layer is hidden while picCtrl stands in for it.
                arrWordPz(intLayerNo).show = False
                myQcmd.提示Status.Text = "提示：拖动文字边框后通过""确认""按钮确定其位置和大小！"
                intCdlTime = 0
                subShowButton(",确认,")
            Case "inWay", "speedIn"
                myQcmd.提示Status.Text = "提示：单击单元格右侧按钮后从列表中选择，确认请单击确认按钮。"
                intCdlTime = 0
                subShowButton(",确认,搜索,停止,")
            Case "wordEffect", "wzfx"
                myQcmd.提示Status.Text = "提示：单击单元格右侧的下拉按钮，从列表中选择，再单击确认按钮。"
                intCdlTime = 0
                subShowButton(",确认,")
            Case Else
        End Select
    End Sub

#End Region

    '编辑声音：列表中选定的声音文件写入当前行
    Friend Sub subShowSoundData(ByVal intIndex As Integer)
        ' The chosen name goes to both the grid's soundName cell and arrSoundPz at the current
        ' row, so the row index must match the array.
        Dim strItem, strName As String
        Dim intRow, intPos As Integer
        ' With no current cell there is no target row, so nothing changes.
        If myQcmd.DataGridView1.CurrentCell Is Nothing Then Exit Sub
        intRow = myQcmd.DataGridView1.CurrentCell.RowIndex
        strItem = myQcmd.ListBoxLb.Items(intIndex).ToString
        ' 本机文件的列表项为"文件名+20个空格+-+文件夹"，声音文件列表中的为文件名
        intPos = InStr(strItem, Space(20) & "-")
        ' 20 spaces plus "-" make 21 characters, so intPos + 21 is the first character after "-".
        ' For "a.wav" followed by that separator and "D:\snd\", the result is "D:\snd\a.wav", so
        ' the folder part must end in a separator.
        If intPos > 0 Then
            strName = Mid(strItem, intPos + 21) & Trim(Mid(strItem, 1, intPos - 1))
        Else
            strName = Trim(strItem)
        End If
        ' Any open edit is ended first so that it cannot write back over the value set below.
        myQcmd.DataGridView1.EndEdit()
        myQcmd.DataGridView1.Rows(intRow).Cells("soundName").Value = strName
        arrSoundPz(intRow).name = strName
        myQcmd.提示Status.Text = "提示：已选择声音" & strName
        intCdlTime = 0
    End Sub

    '调整壁纸布局：显示列表中选定的墙纸，其路径存入config.ini第6行
    Friend Sub subShowWallData(ByVal intIndex As Integer)
        ' Local entries are parsed like sound entries. A bare name is looked up in the cache
        ' folder keyed by its first letter and downloaded from strDicWeb when missing and bolNet
        ' is set.
        Dim strItem, strPath As String
        Dim intPos As Integer
        strItem = myQcmd.ListBoxLb.Items(intIndex).ToString
        intPos = InStr(strItem, Space(20) & "-")
        If intPos > 0 Then
            strPath = Mid(strItem, intPos + 21) & Trim(Mid(strItem, 1, intPos - 1))
        Else
            ' 远程墙纸只有文件名，按首字母存放在缓存image目录中，没有时下载
            strItem = Trim(strItem)
            ' "sky.jpg" maps to strDicTemp & "/image/s_image/sky.jpg", and the download uses the
            ' same relative path under strDicWeb.
            strPath = strDicTemp & "/image/" & Mid(strItem, 1, 1) & "_image/" & strItem
            If Not IO.File.Exists(strPath) And bolNet Then
                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                intCdlTime = 0
                subDownFile(strDicWeb & "/image/" & Mid(strItem, 1, 1) & "_image/" & strItem, strPath)
            End If
        End If
        ' The path is checked again so that a failed download or a missing local file stops the
        ' routine before any state changes.
        If Not IO.File.Exists(strPath) Then
            MsgBox("找不到墙纸!", MsgBoxStyle.Exclamation, "友情提示")
            Exit Sub
        End If
        ' Image.FromFile keeps the file locked while the image is alive.
        arrBackPz(0).image = Image.FromFile(strPath)
        myQcmd.PictureBoxBj1.Refresh()
        ' The config is written only after the image has loaded, so it never records a path that
        ' failed to open.
        subModifConfig(strPath, 6)
        myQcmd.提示Status.Text = "提示：墙纸已选定，可以移动小树调整接龙树根生长位置"
        intCdlTime = 0
    End Sub

End Module
