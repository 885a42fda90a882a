Imports System.Reflection

''' <summary>工具 → 计划安排 (日程表, 课程表, grid 复制/粘贴), 帮助 → 注册 and 升级, 学习 → 壁纸识记 → 壁纸识记预览,
''' 设置 (桌面设置, 开启音效, 多媒体方式显示), then the closing rules.</summary>
<Collection("Program")>
Public Class ToolTests
    ''' <summary>
    ''' The path is relative, so it resolves against the working folder that the fixture sets to the
    ''' test output folder when the program starts.
    ''' </summary>
    Private Const CONFIG As String = "data/config.ini"

    ''' <summary>A click on a button-bar label, as the user gives it.</summary>
    Private Shared Sub Click(ByVal ctl As Control)
        ' GetType(Control) finds the protected OnClick declared on Control, and the call
        ' dispatches to the label's own override, so its Click handlers run on the UI thread as
        ' they would after a real click.
        Ui(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty}))
    End Sub

    ''' <summary>Runs a test body, then its undo, and puts the install-folder files back.</summary>
    Private Shared Sub Restoring(ByVal body As Action, ByVal undo As Action, ParamArray strFiles() As String)
        ' Every listed file is read into memory before the body runs, so a missing file throws
        ' here, before anything is changed.
        Dim arrSaved = strFiles.Select(Function(f) File.ReadAllBytes(f)).ToArray
        Try
            body()
        Finally
            ' The undo runs before the saved bytes are written back. Any file the undo rewrites,
            ' such as config.ini through menu clicks, therefore ends up as it was first saved.
            undo()
            For i As Integer = 0 To strFiles.Length - 1
                File.WriteAllBytes(strFiles(i), arrSaved(i))
            Next
        End Try
    End Sub

    ''' <summary>设置 → 桌面设置 → 使用壁纸识记 back off, as config.ini ships it.</summary>
    Private Shared Sub WallpaperOff()
        ' PerformClick runs only while the item is checked, so calling this twice still leaves it
        ' off. That lets it serve as a test step and also as an undo.
        Ui(Sub() If myQcmd.使用壁纸识记Menu.Checked Then myQcmd.使用壁纸识记Menu.PerformClick())
    End Sub

    <Fact>
    Public Sub TheScheduleIsReadEditedWithTheDatePickerAndSavedBack()
        Restoring(Sub()
                      ' The expected cell values come from the shipped dataTable.txt, and row 1
                      ' holds its second entry.
                      Ui(Sub() myQcmd.日程表MenuItem.PerformClick())
                      Dim grid As DataGridView = myQcmd.DataGridView1
                      Assert.Equal("2026-12-25", Ui(Function() grid(0, 1).Value))
                      Assert.Equal("英语单词测验", Ui(Function() grid(1, 1).Value))
                      Ui(Sub()
                             grid.CurrentCell = grid(0, 2)
                             grid.BeginEdit(True)
                             ' Setting the picker's Value marks the cell dirty through
                             ' CalendarEditingControl.OnValueChanged. Moving CurrentCell on the
                             ' next line ends the edit and commits the picker's short date text.
                             CType(grid.EditingControl, DateTimePicker).Value = #12/31/2026#
                             grid.CurrentCell = grid(1, 2)
                             grid.CurrentCell.Value = "新年晚会"
                         End Sub)
                      ' Each filled row is saved as date, full-width colon, a space and the text.
                      ' The third line's date is expected in the current culture's short form
                      ' because the picker commits ToShortDateString.
                      Click(myQcmd.labelSave)
                      Assert.Equal({"2026-12-20： 开家长会", "2026-12-25： 英语单词测验", #12/31/2026#.ToShortDateString & "： 新年晚会"},
                                   File.ReadAllLines("data/dataTable.txt"))
                  End Sub, Sub() Click(myQcmd.labelBack), "data/dataTable.txt")
    End Sub

    <Fact>
    Public Sub TheTimetableIsReadEditedAndSavedBack()
        Restoring(Sub()
                      Ui(Sub() myQcmd.课程表MenuItem.PerformClick())
                      Dim grid As DataGridView = myQcmd.DataGridView1
                      ' The row headers hold weekday names, and column 1 holds a lesson for that
                      ' row.
                      Assert.Equal("星期二", Ui(Function() grid.Rows(1).HeaderCell.Value))
                      Assert.Equal("语文", Ui(Function() grid(1, 1).Value))
                      ' The cell is set directly, without starting an edit. In the saved line at
                      ' index 4 its value appears last, just before the trailing comma.
                      Ui(Sub() grid(6, 4).Value = "自习")
                      Click(myQcmd.labelSave)
                      Assert.Equal(",数学,英语,语文,物理,化学,音乐,自习,", File.ReadAllLines("data/classTable.txt")(4))
                  End Sub, Sub() Click(myQcmd.labelBack), "data/classTable.txt")
    End Sub

    <Fact>
    Public Sub 返回DuringACellEditLeavesEitherTableUnsaved()
        ' Both files are captured as text and compared after both tables are left, so a write by
        ' either 返回 fails the test.
        Dim strFiles() As String = {"data/classTable.txt", "data/dataTable.txt"}
        Dim arrSaved = strFiles.Select(Function(f) File.ReadAllText(f)).ToArray
        ' Each pass opens one table, types uncommitted text into cell (1,1) through the editing
        ' control, and then leaves with 返回.
        For Each mnuTable As ToolStripMenuItem In {myQcmd.课程表MenuItem, myQcmd.日程表MenuItem}
            Ui(Sub() mnuTable.PerformClick())
            Ui(Sub()
                   myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1(1, 1)
                   myQcmd.DataGridView1.BeginEdit(True)
                   myQcmd.DataGridView1.EditingControl.Text = "Art"
               End Sub)
            Click(myQcmd.labelBack)
            ' A hidden grid shows that 返回 left the table view even though a cell was still being
            ' edited.
            Assert.False(Ui(Function() myQcmd.DataGridView1.Visible))
        Next
        Assert.Equal(arrSaved, strFiles.Select(Function(f) File.ReadAllText(f)).ToArray)
    End Sub

    <Fact>
    Public Sub TheGridsRightClickMenuCopiesAndPastesCells()
        Ui(Sub() myQcmd.课程表MenuItem.PerformClick())
        Dim grid As DataGridView = myQcmd.DataGridView1
        Ui(Sub()
               grid.ClearSelection()
               ' Two neighbouring cells of row 0 are selected, so 复制 copies one row of two values.
               grid(1, 0).Selected = True
               grid(2, 0).Selected = True
               myQcmd.复制ToolStripMenuItem.PerformClick()
               grid.CurrentCell = grid(0, 3)
               grid.BeginEdit(True)   ' as Mono's right click on the current cell does
               ' The paste starts at the current cell (0,3) and runs rightward, filling (0,3) and
               ' (1,3). Moving to (0,4) afterwards ends the edit.
               myQcmd.粘贴ToolStripMenuItem.PerformClick()
               grid.CurrentCell = grid(0, 4)
           End Sub)
        Assert.Equal({"数学", "英语"}, Ui(Function() {grid(0, 3).Value, grid(1, 3).Value}))
        ' 取消 drops the unsaved paste and brings back the file's value for (0,3).
        Click(myQcmd.labelCancel)
        Assert.Equal("语文", Ui(Function() grid(0, 3).Value))
        ' With nothing selected 复制 copies nothing; a paste at the last cell keeps what fits
        Ui(Sub()
               grid.ClearSelection()
               myQcmd.复制ToolStripMenuItem.PerformClick()
               ' The clipboard is set after the empty 复制, so the paste reads two rows: 甲 and 乙 on
               ' the first, 丙 on the second.
               Clipboard.SetText("甲" & vbTab & "乙" & vbLf & "丙")
               grid.CurrentCell = grid(grid.ColumnCount - 1, grid.RowCount - 1)
               myQcmd.粘贴ToolStripMenuItem.PerformClick()
           End Sub)
        ' At the last column and last row only 甲 fits; 乙 and 丙 fall outside the grid and are
        ' dropped without an error.
        Assert.Equal("甲", Ui(Function() grid(grid.ColumnCount - 1, grid.RowCount - 1).Value))
        Click(myQcmd.labelBack)
    End Sub

    <Fact>
    Public Sub TheRegistrationWindowShowsTheMachineCodeAndRefuses()
        ' bolNet is a shared program flag. It is saved here and restored in Finally so that later
        ' tests keep their mode.
        Dim bolNetWas As Boolean = bolNet
        Ui(Sub() myQcmd.注册ToolStripMenuItem.PerformClick())
        ' Single throws if the menu opened no registration window or more than one.
        Dim frm As ForZc = Ui(Function() Application.OpenForms.OfType(Of ForZc).Single)
        Try
            ' When strJqm is Nothing, the window is expected to show the fixed text in place of
            ' the machine code.
            Assert.Equal(If(strJqm, "（无法读取）"), Ui(Function() frm.textJqm.Text))
            Assert.StartsWith("本机未注册", Ui(Function() frm.labelInfo.Text))
            ' Offline, as the server stand-in holds no registration list; online its failure shows a box.
            bolNet = False
            Ui(Sub() frm.buttonCheck.PerformClick())
            Assert.Equal("因网络问题，不能联接服务器，本机仍未注册！", Ui(Function() frm.labelInfo.Text))
            Assert.False(booReg)
        Finally
            bolNet = bolNetWas
            ' Closing in Finally removes the window from OpenForms even when an assertion above
            ' failed.
            Ui(Sub() frm.buttonClose.PerformClick())
        End Try
        Assert.Empty(Ui(Function() Application.OpenForms.OfType(Of ForZc).ToList))
    End Sub

    <Fact>
    Public Sub HelpSaysTheServerCannotBeReachedOfflineAndHandsItsPageToTheBrowserOnline()
        Dim bolNetWas As Boolean = bolNet
        Try
            ' Offline, the help menu only writes the status line.
            bolNet = False
            Ui(Sub() myQcmd.帮助ToolStripMenuItem1.PerformClick())
            Assert.Equal("因网络问题，不能联接服务器!", Ui(Function() myQcmd.提示Status.Text))
            bolNet = True
            Ui(Sub() myQcmd.帮助ToolStripMenuItem1.PerformClick())
            ' Online, the page is handed to xdg-open. The wait polls the log file named by
            ' STUB_LOG for up to the default 20 seconds.
            ProgramFixture.WaitFor(Function() StubLog().Contains("xdg-open http://www.learnsoft.example/downdata/data/help.htm"))
        Finally
            bolNet = bolNetWas
        End Try
    End Sub

    <Fact>
    Public Sub UpgradingOffersANewerMinorVersionAndOtherwiseSaysThisIsTheLatest()
        ' At the title's own version the check finds nothing newer, so only the status line
        ' changes and no box opens.
        Ui(Sub() myQcmd.升级Menu.PerformClick())
        Assert.Equal("当前版本已是最新版的！", Ui(Function() myQcmd.提示Status.Text))
        ' The server's bbh.txt says 1.30: a program at V1.20 is offered it.
        Dim strTitle As String = Ui(Function() myQcmd.Text)
        Dim strText As String = Nothing
        Try
            ' The check reads the current version from the window title, so lowering it there
            ' makes the server's version count as newer.
            Ui(Sub() myQcmd.Text = strTitle.Replace("V1.30", "V1.20"))
            ' BeginInvoke queues the click and returns at once, leaving this thread free to wait
            ' for the modal box. Ui would block inside Invoke until the box closed.
            myQcmd.BeginInvoke(New Action(Sub() myQcmd.升级Menu.PerformClick()))
            ' Answering No declines the download.
            strText = AnswerBox(DialogResult.No)
        Finally
            Ui(Sub() myQcmd.Text = strTitle)
        End Try
        Assert.Equal("发现新版本，是否马上下载新版本？", strText)
        ' With the server out of reach, the failure is told in a box
        Dim proxyWas As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        Try
            ' Replacing the default proxy changes where the program's requests through that proxy
            ' go, and the test comment takes this as the server being out of reach.
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:1")
            ' BoxDuring runs the click away from the test thread and answers any box with OK. A
            ' non-Nothing text means a failure box appeared.
            Assert.NotNull(ProgramFixture.BoxDuring(Sub() Ui(Sub() myQcmd.升级Menu.PerformClick())))
        Finally
            Net.WebRequest.DefaultWebProxy = proxyWas
        End Try
    End Sub

    <Fact>
    Public Sub ThePreviewBuildsTheWallpaperHandsItToTheDesktopAndDatesLine7()
        ' The full path is used because the log records the absolute path passed with the desktop
        ' call.
        Dim strBmp As String = Path.GetFullPath("image/Icon/mybj.bmp")
        Restoring(Sub()
                      ' The shipped line 7 is older than today, so a close with 使用壁纸识记 on would rebuild.
                      Assert.True(CStr(Now.Date) > File.ReadAllLines(CONFIG)(6))
                      Ui(Sub()
                             myQcmd.汉语词句Menu.PerformClick()
                             myQcmd.使用壁纸识记Menu.PerformClick()
                             myQcmd.显示课程表Menu.PerformClick()
                             myQcmd.显示日程表Menu.PerformClick()
                             myQcmd.壁纸识记预览Menu.PerformClick()
                         End Sub)
                      Assert.Equal("提示：壁纸效果图片已在桌面生成!", Ui(Function() myQcmd.提示Status.Text))
                      Assert.True(New FileInfo(strBmp).Length > 0)
                      ' Only the last log line is checked, so earlier records from other tests
                      ' don't matter.
                      Assert.Equal("SystemParametersInfo 20 0 " & strBmp & " 3", File.ReadAllLines(Environment.GetEnvironmentVariable("STUB_LOG")).Last)
                      Dim strLines() As String = File.ReadAllLines(CONFIG)
                      Assert.Equal("cszm-True,Cys-True,Kcb-True,Rcb-True,Dcb-True,", strLines(3))
                      Assert.Equal(CStr(Now.Date), strLines(6))
                      ' A second close today finds line 7 not older and does not rebuild.
                      Assert.False(CStr(Now.Date) > strLines(6))
                  End Sub, Sub()
                               ' The undo deletes the built bitmap and turns the wallpaper off.
                               ' Restoring then writes the saved config.ini over anything the undo
                               ' wrote.
                               File.Delete(strBmp)
                               WallpaperOff()
                           End Sub, CONFIG)
    End Sub

    <Fact>
    Public Sub EachSettingWritesItsConfigLine()
        Restoring(Sub()
                      Ui(Sub()
                             myQcmd.音效效果Menu.PerformClick()
                             myQcmd.显示方式Menu.PerformClick()
                         End Sub)
                      Assert.Equal({"sound-False", "multimedia-False"}, File.ReadAllLines(CONFIG).Skip(1).Take(2))
                      ' With the multimedia display turned off, the 文字 menu is expected to be
                      ' disabled.
                      Assert.False(Ui(Function() myQcmd.文字Menu.Enabled))
                  End Sub, Sub() Ui(Sub()
                                        ' Clicking both again in the undo toggles them back before
                                        ' the file bytes are restored.
                                        myQcmd.音效效果Menu.PerformClick()
                                        myQcmd.显示方式Menu.PerformClick()
                                    End Sub), CONFIG)
    End Sub

    <Fact>
    Public Sub TurningTheWallpaperOnReadsEachShowItemFromItsOwnPairAndLine4KeepsTheTick()
        Restoring(Sub()
                      ' Only index 3 is replaced. Its Cys, Kcb, Rcb and Dcb values make each
                      ' ticked show item below traceable to its own pair.
                      File.WriteAllLines(CONFIG, File.ReadAllLines(CONFIG).Select(Function(s, i) If(i = 3, "cszm-False,Cys-False,Kcb-True,Rcb-False,Dcb-True,", s)))
                      ' Hidden, as a start with the wallpaper off leaves it; turning it on shows it.
                      Ui(Sub() myQcmd.壁纸识记Menu.Visible = False)
                      Ui(Sub() myQcmd.使用壁纸识记Menu.PerformClick())
                      ' 壁纸识记 is expected shown and enabled. Then 成语树 False, 课程表 True, 日程表 False
                      ' and 单词表 True match Cys, Kcb, Rcb and Dcb in the written line.
                      Assert.Equal({True, True, False, True, False, True}, Ui(Function() {myQcmd.壁纸识记Menu.Available, myQcmd.壁纸识记Menu.Enabled, myQcmd.显示成语树Menu.Checked,
                                   myQcmd.显示课程表Menu.Checked, myQcmd.显示日程表Menu.Checked, myQcmd.显示单词表Menu.Checked}))
                      ' The next start reads the tick back from line 4; turning it off keeps the show pairs.
                      Assert.Equal("cszm-True,Cys-False,Kcb-True,Rcb-False,Dcb-True,", File.ReadAllLines(CONFIG)(3))
                      WallpaperOff()
                      ' Turning the wallpaper off changes only the cszm flag; the four show pairs
                      ' stay as written.
                      Assert.Equal("cszm-False,Cys-False,Kcb-True,Rcb-False,Dcb-True,", File.ReadAllLines(CONFIG)(3))
                  End Sub, AddressOf WallpaperOff, CONFIG)
    End Sub

    <Fact>
    Public Sub ClosingsCacheCleanRemovesTheRootsFilesButNotItsFolders()
        ' funDeleteFile is run on a folder of its own under the temp path, not on the program's
        ' cache.
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "ToolTests-cache")
        Directory.CreateDirectory(strDir & "/data")
        File.WriteAllText(strDir & "/a.tmp", "1")
        File.WriteAllText(strDir & "/data/b.txt", "1")
        ' Only files directly in the given folder are removed; files inside its subfolders stay.
        funDeleteFile(strDir)
        Assert.False(File.Exists(strDir & "/a.tmp"))
        Assert.True(File.Exists(strDir & "/data/b.txt"))
        Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub AFileZippedOverALongerOneUnzipsWholeUnderItsName()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "ToolTests-gzip")
        Directory.CreateDirectory(strDir & "/out")
        Directory.CreateDirectory(strDir & "/back")
        File.WriteAllText(strDir & "/a.txt", "一心一意")
        ' The output folder already holds a zero-filled file of 1000 bytes, longer than the
        ' compressed result will be.
        File.WriteAllBytes(strDir & "/out/a.txt", New Byte(999) {})
        Try
            ' The source path uses a backslash and the output folder a trailing slash. The
            ' compressed file keeps the source's name inside the output folder.
            Assert.True(funGzipCompress(strDir & "\a.txt", strDir & "/out/"))
            ' A length under 1000 shows that the old file was replaced, not written over with its
            ' tail left in place.
            Assert.True(New FileInfo(strDir & "/out/a.txt").Length < 1000)
            Assert.True(funGzipUnCompress(strDir & "/out\a.txt", strDir & "/back/"))
            ' The whole text comes back with none of the old zero bytes appended.
            Assert.Equal("一心一意", File.ReadAllText(strDir & "/back/a.txt"))
        Finally
            Directory.Delete(strDir, True)
        End Try
    End Sub
End Class
