''' <summary>
''' Main checks that no other process with this executable's name is running, then records the
''' current directory into ModSm.strDicAppl. It builds a working folder under the user's Internet
''' cache directory before any form appears. That folder holds two image trees, "ysimage" and
''' "image", each with the same nine lettered subfolders, plus "music" and "data". A missing root
''' triggers a full build inside a Try and sets bolNewCreatFolder; an existing root is repaired
''' piece by piece. Only after the folders exist does control pass to the message loop on myQcmd.
''' </summary>
Module main

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread for dialogs, the clipboard
    ''' and drag-and-drop, so Main is marked this way.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        ' The count includes the current process, so a result above 1 means another process with
        ' the same name is already running; a different program sharing that executable name would
        ' block startup as well.
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            MessageBox.Show("不允许重复启动！", "禁止运行", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End   '-----------------结束程序本身的运行
        End If
        ' If reading the current directory throws, the exception is swallowed and ModSm.strDicAppl
        ' keeps whatever value it had before.
        Try
            ModSm.strDicAppl = System.IO.Directory.GetCurrentDirectory()
        Catch ex As Exception
        End Try
        ' The root is the cache folder plus "/Mshnxp"; Windows path APIs accept the forward slash
        ' alongside the backslashes appended later, e.g. "...\INetCache/Mshnxp\ysimage".
        strDicTemp = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
        strDicTemp += "/Mshnxp"
        Dim strYsImage As String = strDicTemp + "\ysimage"
        ' Each subfolder name carries its own leading backslash, so it must be appended to a
        ' parent path that ends without one.
        Dim strCImg As String = "\C_image"
        Dim strDImg As String = "\D_image"
        Dim strRImg As String = "\R_image"
        Dim strSImg As String = "\S_image"
        Dim strTImg As String = "\T_image"
        Dim strQImg As String = "\Q_image"
        Dim strWImg As String = "\W_image"
        Dim strXImg As String = "\X_image"
        Dim strZImg As String = "\Z_image"
        Dim strImage As String = strDicTemp + "\image"
        Dim strAudio As String = strDicTemp + "\music"
        Dim strData As String = strDicTemp + "\data"
        ' Only a completely absent root takes this branch, which builds all 23 folders in one
        ' pass: root, two trees with nine children each, music and data.
        If Not System.IO.Directory.Exists(strDicTemp) Then '如文件及指定文件夹不存在
            Try
                System.IO.Directory.CreateDirectory(strDicTemp)
                System.IO.Directory.CreateDirectory(strYsImage)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strCImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strDImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strRImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strSImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strTImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strQImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strWImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strXImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strZImg)
                System.IO.Directory.CreateDirectory(strImage)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strCImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strDImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strRImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strSImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strTImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strQImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strWImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strXImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strZImg)
                System.IO.Directory.CreateDirectory(strAudio)
                System.IO.Directory.CreateDirectory(strData)
                ' The flag is set only when this run built the whole tree; when the root already
                ' existed it is left unchanged here.
                bolNewCreatFolder = True
            Catch ex As Exception
                ' A failure partway through leaves a partial tree behind. The next launch finds
                ' the root present and goes to the repair branch, which fills in whatever is
                ' missing.
                MsgBox("请检查用户的权限！", MsgBoxStyle.OkOnly, "友情提示")
                End
            End Try
        Else
            ' The repair branch has no Try, so a permission or I/O error here escapes Main instead
            ' of showing the message above.
            If Not System.IO.Directory.Exists(strYsImage) Then
                System.IO.Directory.CreateDirectory(strYsImage)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strCImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strDImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strRImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strSImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strTImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strQImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strWImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strXImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strZImg)
            Else
                ' With the tree root present, each of the nine lettered folders is checked and
                ' created on its own, so a single deleted subfolder is restored without touching
                ' the others.
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strCImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strCImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strDImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strDImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strRImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strRImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strSImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strSImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strTImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strTImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strQImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strQImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strWImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strWImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strXImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strXImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\ysimage" + strZImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\ysimage" + strZImg)
            End If
            ' Same two-level repair as for "ysimage": a missing tree root gets all nine children,
            ' otherwise only the absent ones are created.
            If Not System.IO.Directory.Exists(strImage) Then
                System.IO.Directory.CreateDirectory(strImage)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strCImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strDImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strRImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strSImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strTImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strQImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strWImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strXImg)
                System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strZImg)
            Else
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strCImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strCImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strDImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strDImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strRImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strRImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strSImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strSImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strTImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strTImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strQImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strQImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strWImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strWImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strXImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strXImg)
                If Not System.IO.Directory.Exists(strDicTemp + "\image" + strZImg) Then System.IO.Directory.CreateDirectory(strDicTemp + "\image" + strZImg)
            End If
            ' "music" and "data" have no children, so one existence check each is enough.
            If Not System.IO.Directory.Exists(strAudio) Then System.IO.Directory.CreateDirectory(strAudio)
            If Not System.IO.Directory.Exists(strData) Then System.IO.Directory.CreateDirectory(strData)
        End If
        ' The message loop starts only after the folder tree is in place. Main returns when myQcmd
        ' closes.
        Application.Run(myQcmd)
    End Sub
End Module
