Imports System.Reflection

''' <summary>编辑 → 文字/声音/背景/前景 and 学习 → 壁纸识记 → 调整壁纸布局, then the rules they rest on.</summary>
<Collection("Program")>
Public Class EditTests
    ''' <summary>
    ''' Raise is given the protected OnClick by name, so controls that have no public PerformClick
    ''' (labels, the list, the search box) are clicked as the user clicks them.
    ''' </summary>
    Private Shared Sub Click(ByVal ctl As Object)
        Raise(ctl, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>返回 from whatever mode the last test left, then 文件 → 汉语词句.</summary>
    Private Shared Sub OpenDictionary()
        ' A greyed 返回 is harmless (AGreyedBackOrSaveDoesNothing), so this click is safe when no
        ' mode is open and leaves any edit or learning mode a previous test left.
        Click(myQcmd.labelBack)
        Ui(Sub() myQcmd.汉语词句Menu.PerformClick())
    End Sub

    ''' <summary>文件 → 汉语词句, 音码 "Y", click the first entry.</summary>
    Private Shared Sub ShowEntry()
        OpenDictionary()
        Ui(Sub() myQcmd.音码Menu.PerformClick())
        ' Typing "Y" and then clicking the box and 搜索 runs the 音码 search that fills the list.
        Ui(Sub() myQcmd.搜索Text.Text = "Y")
        Click(myQcmd.搜索Text)
        Click(myQcmd.labelSeek)
        ClickItem(0)
        ' 编辑 is enabled only once an entry is shown, so this wait holds the test until the click
        ' has loaded the entry into arrWordPz and the layer arrays.
        ProgramFixture.WaitFor(Function() Ui(Function() myQcmd.编辑Menu.Enabled))
    End Sub

    ''' <summary>Clicks list item intIndex.</summary>
    Private Shared Sub ClickItem(ByVal intIndex As Integer)
        ' The list is filled after a search or a node change. Setting SelectedIndex before the
        ' item exists would throw ArgumentOutOfRangeException, so the test waits until the list
        ' holds intIndex + 1 items.
        ProgramFixture.WaitFor(Function() Ui(Function() myQcmd.ListBoxLb.Items.Count > intIndex))
        Ui(Sub() myQcmd.ListBoxLb.SelectedIndex = intIndex)
        ' Selecting alone does not show the entry; the Click is what loads it.
        Click(myQcmd.ListBoxLb)
    End Sub

    ''' <summary>Chooses a value in the current cell's drop-down list, as the user does.</summary>
    Private Shared Sub Choose(ByVal strValue As String)
        Ui(Sub()
               ' BeginEdit(True) opens the cell's editor. Setting the combo's SelectedItem, rather
               ' than the cell's Value, goes through the editor as a user's pick does. The current
               ' cell must be a combo-box cell, or the CType fails.
               myQcmd.DataGridView1.BeginEdit(True)
               CType(myQcmd.DataGridView1.EditingControl, ComboBox).SelectedItem = strValue
           End Sub)
    End Sub

    ''' <summary>Presses at (x,y) on picCtrl and moves the mouse by (dx,dy) with the left button held.</summary>
    Private Shared Sub Drag(ByVal x As Integer, ByVal y As Integer, ByVal dx As Integer, ByVal dy As Integer)
        ' In one UI call, so that no pointer event of the display's own comes in between
        Ui(Sub()
               ' The press carries one click and the move carries none, with the button still
               ' held. The handler therefore sees a drag of exactly (dx,dy); EditForegroundIsSaved
               ' relies on this when it expects the layer to move by (7,9).
               Raise(myQcmd.picCtrl, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
               Raise(myQcmd.picCtrl, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x + dx, y + dy, 0))
           End Sub)
    End Sub

    ''' <summary>Clicks the first thumbnail in the picture window.</summary>
    Private Shared Sub ClickThumbnail()
        ' arrSLT is filled as the thumbnails are drawn, and column 2 of row 0 is the picture's
        ' path once it is ready. The larger limit of 60 is passed because the thumbnails load
        ' slowly.
        ProgramFixture.WaitFor(Function() Ui(Function() arrSLT IsNot Nothing AndAlso arrSLT(0, 2) <> Nothing), 60)
        ' Columns 0 and 1 hold the thumbnail's x and y as text. Val parses them, and +2 puts the
        ' press just inside the corner: "10" and "20" give a press at (12,22).
        Raise(ForPic.Itself, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, CInt(Val(arrSLT(0, 0))) + 2, CInt(Val(arrSLT(0, 1))) + 2, 0))
    End Sub

    ''' <summary>Clicks row intRow's header: the pointer is on it when the grid's Click comes.</summary>
    Private Shared Sub ClickRowHeader(ByVal intRow As Integer)
        Ui(Sub()
               ' The row's middle, at x = 5 inside the header column, is turned into screen
               ' coordinates. A row at Y 40 with Height 22 puts the pointer at client (5,51).
               Dim rect As Rectangle = myQcmd.DataGridView1.GetRowDisplayRectangle(intRow, False)
               Cursor.Position = myQcmd.DataGridView1.PointToScreen(New Point(5, rect.Y + rect.Height \ 2))
               Raise(myQcmd.DataGridView1, "OnClick", EventArgs.Empty)
               ' Putting the pointer back keeps it off the grid for the next test.
               Cursor.Position = Point.Empty
           End Sub)
        ' This proves the handler hit-tested the header and made that row current.
        Assert.Equal(intRow, Ui(Function() myQcmd.DataGridView1.CurrentCellAddress.Y))
    End Sub

    ''' <summary>One column of the entry's hybj0 row, read through the program's database layer.</summary>
    Private Shared Function SavedColumn(ByVal strCol As String) As String
        Dim asm As Assembly = GetType(ForQcmd).Assembly
        ' The OleDb types are looked up in the program's own assembly and used late-bound (da.Fill
        ' on an Object), so the test reads through the same layer the program writes with.
        Dim cn As Object = Activator.CreateInstance(asm.GetType("System.Data.OleDb.OleDbConnection"), "Data Source=/Mshnxp/data/hybj0.mdb")
        ' intCmId is the ID of the entry on show. If no row has that ID, Rows(0) throws and the
        ' test fails.
        Dim da As Object = Activator.CreateInstance(asm.GetType("System.Data.OleDb.OleDbDataAdapter"), "select " & strCol & " from hybj0 where ID = " & intCmId, cn)
        Dim ds As New DataSet
        da.Fill(ds, "T")
        cn.Close()
        Return ds.Tables(0).Rows(0)(0).ToString
    End Function

    ''' <summary>
    ''' The button bar, the search box and the list lie in the window above the status bar, where
    ''' the designer placed them, and the edit grid lies below the bar, not over it.
    ''' </summary>
    <Fact>
    Public Sub TheBarSearchBoxAndListLieInsideTheWindowAboveTheEditGrid()
        ShowEntry()
        ' The first pass checks the plain display and the second checks the 文字 edit layout. In the
        ' first pass the grid check below short-circuits to True.
        For Each bolEdit As Boolean In {False, True}
            If bolEdit Then Ui(Sub() myQcmd.文字Menu.PerformClick())
            Ui(Sub()
                   ' The usable area runs from the client top down to the status bar's top edge,
                   ' so anything under the bar fails.
                   Dim rectInside As New Rectangle(0, 0, myQcmd.ClientSize.Width, myQcmd.StatusStrip1.Top)
                   For Each ctl As Control In {myQcmd.搜索Text, myQcmd.ListBoxLb}.Concat(myQcmd.Panel1.Controls.OfType(Of Label))
                       ' Going through screen coordinates puts the labels nested in Panel1 into
                       ' the form's client space, the same space as rectInside.
                       Dim rect As Rectangle = myQcmd.RectangleToClient(ctl.RectangleToScreen(ctl.ClientRectangle))
                       Assert.True(rectInside.Contains(rect), ctl.Name & " at " & rect.ToString & ", outside " & rectInside.ToString)
                   Next
                   Assert.True(Not bolEdit OrElse myQcmd.DataGridView1.Top >= myQcmd.Panel1.Bottom)
               End Sub)
        Next
        ' Returning to the display keeps the edit grid from carrying over into the next test.
        Click(myQcmd.labelBack)
    End Sub

    ''' <summary>A greyed 返回 or 保存 does nothing, as every other greyed button.</summary>
    <Fact>
    Public Sub AGreyedBackOrSaveDoesNothing()
        ShowEntry()
        ' Cursors.No is how the program marks a greyed button. 返回 is greyed while only an entry is
        ' shown, and the click after it must leave the display as it was, which the 播放 cursor
        ' check confirms.
        Assert.Equal(Cursors.No, Ui(Function() myQcmd.labelBack.Cursor))
        Click(myQcmd.labelBack)
        Assert.NotEqual(Cursors.No, Ui(Function() myQcmd.labelPlay.Cursor))
        Ui(Sub() myQcmd.英语词句Menu.PerformClick())
        ' 英语词句 with no book chosen leaves 保存 greyed; the click after it must not raise.
        Assert.Equal(Cursors.No, Ui(Function() myQcmd.labelSave.Cursor))
        Click(myQcmd.labelSave)
    End Sub

    ''' <summary>
    ''' A narrow, tall area with 纵向 direction must stack the characters. The test collects the y of
    ''' every pixel with alpha &gt; 0 and needs the ink to span more than two font heights: with a
    ''' font 20 high, more than 40 pixels.
    ''' </summary>
    <Fact>
    Public Sub AVerticalLayerStandsItsCharactersOneUnderAnother()
        ShowEntry()
        Ui(Sub() myQcmd.文字Menu.PerformClick())
        ' The new layer copies the current row's font
        ' (AddingAndDeletingATextLayerKeepArrayAndGridInStep), so row 0's font is the one the
        ' final height check uses.
        ClickRowHeader(0)
        Click(myQcmd.labelAddLayer)
        ' An added layer is appended, so it is the last element.
        Dim intRow As Integer = arrWordPz.Length - 1
        ClickCell(intRow, "text")
        Ui(Sub() myQcmd.DataGridView1.EditingControl.Text = "一马当先")
        ' Each cell change is confirmed with 确定 before the next cell is clicked, because a pending
        ' edit makes every other cell refuse.
        Click(myQcmd.labelOk)
        ClickCell(intRow, "wzfx")
        Choose("纵向")
        Click(myQcmd.labelOk)
        ClickCell(intRow, "size")   'a narrow, tall area typed into its cell
        Ui(Sub() myQcmd.DataGridView1.CurrentCell.Value = "60,231")
        ' A typed size is taken on the Enter key-up, which redraws the layer's image at the new
        ' size.
        Raise(myQcmd.DataGridView1, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        ' The ink of 一马当先 runs down more than two characters
        Dim arrY = Ui(Function() (From x In Enumerable.Range(0, arrWordPz(intRow).image.Width) From y In Enumerable.Range(0, arrWordPz(intRow).image.Height)
                                  Where arrWordPz(intRow).image.GetPixel(x, y).A > 0 Select y).ToArray)
        ' arrY was read before 确定 and 返回, while the image was still at the typed size.
        Click(myQcmd.labelOk)
        Click(myQcmd.labelBack)
        Assert.True(arrY.Length > 0 AndAlso arrY.Max - arrY.Min > 2 * arrWordPz(0).font.Height)
    End Sub

    <Fact>
    Public Sub EditWordEffectIsSaved()
        ShowEntry()
        Ui(Sub() myQcmd.文字Menu.PerformClick())
        ' The wordEffect combo writes its choice into the layer's style, which the next assertion
        ' checks before saving.
        ClickCell(0, "wordEffect")
        Choose("浮雕")
        Click(myQcmd.labelOk)
        Assert.Equal("浮雕", arrWordPz(0).style)
        Click(myQcmd.labelSave)
        ' The saved WZ column keeps its fields between bars, so the chosen effect shows up as a
        ' field of its own.
        Assert.Contains("|浮雕|", SavedColumn("WZ"))
    End Sub

    <Fact>
    Public Sub EditSoundIsSaved()
        ShowEntry()
        Ui(Sub() myQcmd.声音Menu.PerformClick())
        ' Clicking the soundName cell turns the tree and list into the sound library. Clicking a
        ' list item then sets that file as the layer's sound.
        ClickCell(0, "soundName")
        SelectNode("声效", "自然")
        ClickItem(0)
        Dim strName As String = Ui(Function() CStr(myQcmd.ListBoxLb.Items(0)))
        Assert.Equal(strName, arrSoundPz(0).name)
        ClickCell(0, "playNum")
        Choose("3 次")
        Click(myQcmd.labelOk)
        Click(myQcmd.labelSave)
        ' An SY record is framed by slashes and split by bars, with the sound name first and the
        ' play count (3 for "3 次") last.
        Assert.StartsWith("/|" & strName & "|", SavedColumn("SY"))
        Assert.EndsWith("|3|/", SavedColumn("SY"))
        Click(myQcmd.labelBack)
        Ui(Sub() myQcmd.文字Menu.PerformClick())   '词目 keeps its text after the sound cell's EditOnEnter
        Assert.Equal(Trim(arrWordPz(0).word), Ui(Function() myQcmd.DataGridView1(0, 0).Value))
        Click(myQcmd.labelBack)
        ' The sound name cell is opened again before 课程表, so the timetable check starts from the
        ' same EditOnEnter state.
        Ui(Sub() myQcmd.声音Menu.PerformClick())
        ClickCell(0, "soundName")
        Click(myQcmd.labelBack)
        Ui(Sub() myQcmd.课程表MenuItem.PerformClick())   '课程表 and 日程表 keep their first cell too
        Assert.Equal("语文", Ui(Function() myQcmd.DataGridView1(0, 0).Value))
        Click(myQcmd.labelBack)
    End Sub

    <Fact>
    Public Sub EditBackgroundIsSaved()
        ShowEntry()
        Ui(Sub() myQcmd.背景Menu.PerformClick())
        ClickCell(0, "image")
        ' The 场景/山地 node fills the picture window whose first thumbnail is then clicked.
        SelectNode("场景", "山地")
        ClickThumbnail()
        Dim strName As String = Path.GetFileName(arrSLT(0, 2))
        ' The layer keeps the full path from arrSLT, but the BJ column stores only the file name.
        Assert.Equal(arrSLT(0, 2), arrBackPz(0).name)
        Click(myQcmd.labelSave)
        Assert.StartsWith("/|" & strName & "|", SavedColumn("BJ"))
    End Sub

    <Fact>
    Public Sub TheLayerGridsShowEachStoredValueInItsOwnCell()
        ShowEntry()
        Ui(Sub()
               ' Values are set straight into the array before the grid opens. Each "way-speed"
               ' string is split at the dash: "瞬间进出-特快" puts 特快 in speedIn and "正常显示-特慢" puts 特慢
               ' in speedEff.
               arrBackPz(0).inWay = "瞬间进出-特快"
               arrBackPz(0).Effect = "正常显示-特慢"
               myQcmd.背景Menu.PerformClick()
           End Sub)
        Assert.Equal({"特快", "特慢"}, Ui(Function() {CStr(myQcmd.DataGridView1.Rows(0).Cells("speedIn").Value), CStr(myQcmd.DataGridView1.Rows(0).Cells("speedEff").Value)}))
        Click(myQcmd.labelBack)
        Ui(Sub()
               arrFronPz(0).inWay = "瞬间进出"   'no speed stored: the place is shown all the same
               myQcmd.前景Menu.PerformClick()
           End Sub)
        ' The location cell shows "x,y" even though the inWay before it has no speed part.
        Assert.Equal(arrFronPz(0).location.X & "," & arrFronPz(0).location.Y, Ui(Function() CStr(myQcmd.DataGridView1.Rows(0).Cells("location").Value)))
    End Sub

    <Fact>
    Public Sub EditForegroundIsSaved()
        ShowEntry()
        Ui(Sub() myQcmd.前景Menu.PerformClick())
        ClickCell(0, "image")
        SelectNode("动物", "鸟类")
        ClickThumbnail()
        Dim strName As String = Path.GetFileName(arrSLT(0, 2))
        Assert.NotNull(arrFronPz(0).image)
        ' Clicking the location cell shows the drag frame picCtrl
        ' (BackLeavesNoDragFrameAndShowsTheLayerItStoodFor). The drag moves that frame, and 确定
        ' copies its place to the layer.
        ClickCell(0, "location")
        Dim pt As Point = Ui(Function() myQcmd.picCtrl.Location)
        Drag(20, 20, 7, 9)
        Click(myQcmd.labelOk)
        ' The layer ends at the frame's place plus the drag. A frame at (120,80) gives (127,89),
        ' which is saved in QJ as "|127,89|".
        Assert.Equal(New Point(pt.X + 7, pt.Y + 9), arrFronPz(0).location)
        Click(myQcmd.labelSave)
        Assert.StartsWith("/|" & strName, SavedColumn("QJ"))
        Assert.Contains("|" & (pt.X + 7) & "," & (pt.Y + 9) & "|", SavedColumn("QJ"))
    End Sub

    <Fact>
    Public Sub WallpaperLayoutIsSaved()
        ' config.ini is kept whole and written back in Finally, so the wallpaper saved here does
        ' not leak into other tests.
        Dim strConfig() As String = File.ReadAllLines("data/config.ini")
        Try
            OpenDictionary()
            Ui(Sub() myQcmd.调整壁纸布局Menu.PerformClick())
            SelectNode("远程墙纸")
            ClickItem(0)
            Dim strWall As String = Ui(Function() CStr(myQcmd.ListBoxLb.Items(0)))
            Assert.EndsWith("/" & strWall, File.ReadAllLines("data/config.ini")(5))
            Dim pt As Point = Ui(Function() myQcmd.picCtrl.Location)
            Drag(10, 10, 30, 40)
            ' TextBox1 mirrors the frame's new place in form coordinates as "x,y".
            Assert.Equal((pt.X + 30) & "," & (pt.Y + 40), Ui(Function() myQcmd.TextBox1.Text))
            Click(myQcmd.labelSave)
            Dim sz As Size = Screen.PrimaryScreen.Bounds.Size
            Assert.Equal(Int((pt.X + 30) * sz.Width / WIDTH0) & "," & Int((pt.Y + 40) * sz.Height / HEIGHT0), File.ReadAllLines("data/config.ini")(4))
            ' A position typed without its comma saves nothing
            Ui(Sub() myQcmd.TextBox1.Text = "300")
            Click(myQcmd.labelSave)
            Assert.Equal(Int((pt.X + 30) * sz.Width / WIDTH0) & "," & Int((pt.Y + 40) * sz.Height / HEIGHT0), File.ReadAllLines("data/config.ini")(4))
        Finally
            File.WriteAllLines("data/config.ini", strConfig)
        End Try
    End Sub
    ' ---- the rules the jobs rest on ----

    <Fact>
    Public Sub AnotherCellIsRefusedUntilThePendingEditIsConfirmed()
        ShowEntry()
        Ui(Sub() myQcmd.文字Menu.PerformClick())
        ' Opening wordEffect on row 1 leaves an edit pending; an Arrow cursor on 确定 shows it is
        ' waiting to be confirmed.
        ClickCell(1, "wordEffect")
        Assert.Equal(Cursors.Arrow, Ui(Function() myQcmd.labelOk.Cursor))
        Dim intCol As Integer = Ui(Function() myQcmd.DataGridView1.Columns("inWay").Index)
        ' The current cell is moved first, so the handler has a different cell to refuse and put
        ' back.
        Ui(Sub() myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1(intCol, 2))
        ' The refusal shows a message box: click the cell from a posted message, then close the box.
        Ui(Sub() myQcmd.BeginInvoke(Sub() Raise(myQcmd.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(intCol, 2))))
        Dim frmBox As Form = Nothing
        ProgramFixture.WaitFor(Function() Ui(Function()
                                                  frmBox = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "友情提示")
                                                  Return frmBox IsNot Nothing
                                              End Function))
        ' Closing the box from the UI thread ends the modal loop that the posted CellClick
        ' started.
        Ui(Sub() frmBox.Close())
        ' The handler puts the current cell back once the box's modal loop has returned.
        ProgramFixture.WaitFor(Function() Ui(Function() myQcmd.DataGridView1.CurrentCellAddress = New Point(myQcmd.DataGridView1.Columns("wordEffect").Index, 1)))
        ' Once the pending edit is confirmed, the same cell is accepted.
        Click(myQcmd.labelOk)
        ClickCell(2, "inWay")
        ' TextBox1 records the accepted cell as ",row,col,". If inWay were column 4, it would read
        ' ",2,4,".
        Assert.Equal("," & 2 & "," & intCol & ",", Ui(Function() myQcmd.TextBox1.Text))
    End Sub

    <Fact>
    Public Sub TextWithoutItsMarksIsDrawnAndSizedWhole()
        ShowEntry()
        Ui(Sub()
               arrWordPz(0).word = "一二；三四"   'a semicolon without the commas around it
               ' subDrawWord must draw a word that has a ；without its commas as plain text,
               ' leaving the word as it was.
               subDrawWord(0)
           End Sub)
        Assert.Equal("一二；三四", arrWordPz(0).word)
        Dim arrSize(3) As Integer
        ' An empty string must size without throwing; the four-slot array receives the result.
        Ui(Sub() subGetWordSize(arrWordPz(0).font, "", arrSize))
        Ui(Sub() myQcmd.文字Menu.PerformClick())
        Dim szWas As SizeF = arrWordPz(0).size
        Ui(Sub() myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1.Rows(0).Cells("size"))
        Ui(Sub() myQcmd.DataGridView1.CurrentCell.Value = "100")   'a size typed without its comma
        Raise(myQcmd.DataGridView1, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        ' A size typed without a comma cannot be split into width and height, so the layer keeps
        ' its old size.
        Assert.Equal(szWas, arrWordPz(0).size)
    End Sub

    <Fact>
    Public Sub BackLeavesNoDragFrameAndShowsTheLayerItStoodFor()
        ShowEntry()
        Ui(Sub() myQcmd.文字Menu.PerformClick())
        ClickCell(1, "location")
        ' The location cell shows the drag frame.
        Assert.True(Ui(Function() myQcmd.picCtrl.Visible))
        Click(myQcmd.labelBack)
        ' 返回 must hide the frame and leave the layer's show flag set.
        Assert.False(Ui(Function() myQcmd.picCtrl.Visible))
        Assert.True(arrWordPz(1).show)
    End Sub

    <Fact>
    Public Sub AddingAndDeletingATextLayerKeepArrayAndGridInStep()
        ShowEntry()
        Ui(Sub() myQcmd.文字Menu.PerformClick())
        Dim intRows As Integer = arrWordPz.Length
        ' The selected header decides where the copy comes from: the added row takes row 2's font
        ' and is headed 辅助.
        ClickRowHeader(2)
        Click(myQcmd.labelAddLayer)
        Assert.Equal(intRows + 1, arrWordPz.Length)
        Assert.Equal(intRows + 1, Ui(Function() myQcmd.DataGridView1.RowCount))
        Assert.Equal(arrWordPz(2).font, arrWordPz(intRows).font)
        Assert.Equal("辅助", Ui(Function() myQcmd.DataGridView1.Rows(intRows).HeaderCell.Value))
        ClickRowHeader(intRows)
        ' 删除 removes the row whose header was clicked, and the array and grid shrink together.
        Click(myQcmd.labelDelLayer)
        Assert.Equal(intRows, arrWordPz.Length)
        Assert.Equal(intRows, Ui(Function() myQcmd.DataGridView1.RowCount))
    End Sub

    ''' <summary>An added layer's text cell, unlocked by the code in a read-only column, opens its editor.</summary>
    <Fact>
    Public Sub AnAddedLayersTextIsTypedAndConfirmed()
        ShowEntry()
        Ui(Sub() myQcmd.文字Menu.PerformClick())
        ' Setting the current cell to column 0 of row 2 chooses the source row without the header
        ' click.
        Ui(Sub() myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1(0, 2))
        Click(myQcmd.labelAddLayer)
        Dim intRow As Integer = arrWordPz.Length - 1
        ClickCell(intRow, "text")
        ' Edit mode here shows that the code unlocked the cell, even though its column is
        ' read-only.
        Assert.True(Ui(Function() myQcmd.DataGridView1.IsCurrentCellInEditMode))
        Ui(Sub() myQcmd.DataGridView1.EditingControl.Text = "马到成功")
        Click(myQcmd.labelOk)
        Assert.Equal("马到成功", arrWordPz(intRow).word)
        Click(myQcmd.labelBack)
    End Sub

    <Fact>
    Public Sub PreviewFliesTheTextInAndPutsItBack()
        ShowEntry()
        Ui(Sub() myQcmd.文字Menu.PerformClick())
        Dim pt As Point = arrWordPz(0).location
        ClickCell(0, "inWay")
        Choose("自左飞入")
        ' 搜索 runs the preview while in the edit grid.
        Click(myQcmd.labelSeek)
        ' StartsWith is used because the way may carry a speed after a dash.
        Assert.StartsWith("自左飞入", arrWordPz(0).inway)
        ' Flying in from the left, the text first appears left of its place. bolWzthreCancel then
        ' marks the end of the run, after which the layer must be back at pt and no longer moving.
        ProgramFixture.WaitFor(Function() arrWordPz(0).location.X < pt.X)
        ProgramFixture.WaitFor(Function() bolWzthreCancel)
        Assert.Equal(pt, arrWordPz(0).location)
        Assert.False(arrWordPz(0).move)
    End Sub
End Class
