Module ModShowList
    ''' <summary>
    ''' Shows the list item that the user clicked (ListBoxLb_Click), by the mode in strDoType.
    ''' </summary>
    Friend Sub subShowListData(ByVal intIndex As Integer)
        Select Case strDoType
            Case "文件-汉语词句", "文件-英语词句"
                Call subShowDictData(intIndex)
            Case "工具-音乐播放"
                Call subShowMusicData(intIndex)
            Case "工具-家庭影集"
                Call subShowAlbumData(intIndex)
            Case "学习-调整壁纸布局"
                Call subShowWallData(intIndex)
            Case "编辑-声音"
                Call subShowSoundData(intIndex)
        End Select
    End Sub

End Module
