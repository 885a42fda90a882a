Imports System.Reflection

''' <summary>The served pictures and sources: the 编辑 picture trees with the picture window, and 资源出处.</summary>
<Collection("Program")>
Public Class ContentTests
    ''' <summary>返回 from the last test's mode, 文件 → 英语词句 → 一年级, 音码 "C", then the entry "cat".</summary>
    Private Shared Sub ShowCat()
        Raise(myQcmd.labelBack, "OnClick", EventArgs.Empty)
        Ui(Sub() myQcmd.英语词句Menu.PerformClick())
        Ui(Sub() myQcmd.一年级Menu.PerformClick())
        Ui(Sub() myQcmd.音码Menu.PerformClick())
        SelectNode("C")
        Ui(Sub() myQcmd.ListBoxLb.SelectedIndex = myQcmd.ListBoxLb.Items.IndexOf("cat"))
        Raise(myQcmd.ListBoxLb, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Function Pictures() As String()
        ' The names are bare and sorted, so the check depends neither on the folder the pictures
        ' were saved to nor on the order of the collection.
        Return Ui(Function() collPicture.Cast(Of String).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s).ToArray)
    End Function

    <Fact>
    Public Sub AScenePictureChosenInThePictureWindowBecomesTheBackground()
        ShowCat()
        Ui(Sub() myQcmd.背景Menu.PerformClick())
        Try
            ClickCell(0, "image")
            SelectNode("场景", "湖海")
            Assert.Equal({"CH湖光山色.jpg", "CH碧海蓝天.jpg"}, Pictures())
            ' Choosing the node leaves the category's list file on disk.
            Assert.True(File.Exists("/Mshnxp/ysimage/C_image/CH_image.txt"))
            ' arrSLT fills as the thumbnails are laid out; row 1 is the second thumbnail, with its
            ' x and y in columns 0 and 1 and its file in column 2.
            ProgramFixture.WaitFor(Function() Ui(Function() arrSLT IsNot Nothing AndAlso arrSLT(1, 2) <> Nothing))
            ' A left press 2 pixels inside that thumbnail's corner picks it.
            Raise(ForPic.Itself, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, CInt(Val(arrSLT(1, 0))) + 2, CInt(Val(arrSLT(1, 1))) + 2, 0))
            Assert.Equal(arrSLT(1, 2), arrBackPz(0).name)
            Assert.Equal(Image.FromFile(arrSLT(1, 2)).Size, arrBackPz(0).image.Size)
            ' The background's first slot takes the picture's path and an image of the same size,
            ' and the grid cell shows that same image object.
            Assert.Same(arrBackPz(0).image, Ui(Function() myQcmd.DataGridView1.Rows(0).Cells("image").Value))
        Finally
            ' 返回 runs in Finally, so a failed check doesn't leave the next test in the background
            ' mode.
            Raise(myQcmd.labelBack, "OnClick", EventArgs.Empty)
        End Try
    End Sub

    <Fact>
    Public Sub AForegroundCategoryListsItsServedPictures()
        ShowCat()
        Ui(Sub() myQcmd.前景Menu.PerformClick())
        Try
            ClickCell(0, "image")
            SelectNode("情感", "欢喜")
            Assert.Equal({"QH欢喜一.gif", "QH欢喜二.gif"}, Pictures())
            Assert.True(File.Exists("/Mshnxp/ysimage/Q_image/QH_image.txt"))
        Finally
            Raise(myQcmd.labelBack, "OnClick", EventArgs.Empty)
        End Try
    End Sub

    ''' <summary>A last page more than half full is one page: two pages less one picture are two pages.</summary>
    <Fact>
    Public Sub ThePictureWindowCountsAPartFilledLastPageOnce()
        Dim collWas As Collection = collPicture
        Try
            Ui(Sub()
                   Dim frm As ForPic = ForPic.Itself
                   ' A page holds as many whole SLTDX squares as fit across the width, times those
                   ' that fit down the height less the status strip; the loop adds twice that less
                   ' one, so 12 per page gives 23 pictures and 2 pages.
                   Dim intPerPage As Integer = Int(frm.Width / SLTDX) * Int((frm.Height - frm.StatusStrip1.Height) / SLTDX)
                   collPicture = New Collection
                   For i As Integer = 2 To 2 * intPerPage
                       collPicture.Add("p" & i)
                   Next
               End Sub)
            Assert.Equal(2, Ui(Function() ForPic.Itself.funAllPage()))
        Finally
            ' collPicture is shared, so the served list is put back.
            collPicture = collWas
        End Try
    End Sub

    ''' <summary>The entry's foreground is saved by bare name; the background is a full path, as the picture window sets it.</summary>
    <Fact>
    Public Sub 资源出处NamesTheSourcesOfTheEntrysPicturesByFileName()
        ShowCat()
        arrBackPz(0).name = "/Mshnxp/ysimage/C_image/CH碧海蓝天.jpg"
        ' The click is posted rather than run directly, so this thread is free to answer the
        ' message box it opens.
        myQcmd.BeginInvoke(New Action(Sub() Raise(myQcmd.labelSpeaker, "OnClick", EventArgs.Empty)))
        Dim strText As String = AnswerBox(DialogResult.OK)
        ' The text must match exactly: the background line ends in vbCr alone and the others in
        ' vbCrLf.
        Assert.Equal("背景图来源：本项目自制的占位图片" & vbCr & "前景图来源：" & vbCrLf & "本项目自制的占位图片" & vbCrLf & "声音素材来源：暂未知，敬请原作者告知。" & vbCrLf & "向原作者致敬！", strText)
    End Sub
End Class
