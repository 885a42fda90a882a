' Stand-in for the maker's download server. The program reaches it through http_proxy, so each
' request names the real host; only the path counts. A GET is answered with the file at that path,
' less its first segment, under the content folder (the second argument, "content" by default),
' with its Content-Length, or with 404. A database asked for as X.mdb is made from X.sql beside it
' when X.mdb isn't there, in a temporary folder. Each request is written to standard output.
' Start: mono server.exe <port> [content folder]
Module Server
    Sub Main(ByVal args() As String)
        Dim strContent As String = Path.GetFullPath(If(args.Length > 1, args(1), "content"))
        Dim myListener As New Net.HttpListener
        ' "+" and not 127.0.0.1: a proxy request names another host, which a host prefix refuses.
        myListener.Prefixes.Add("http://+:" & args(0) & "/")
        myListener.Start()
        Console.WriteLine("serving " & strContent & " on port " & args(0))
        Do
            Dim myContext As Net.HttpListenerContext = myListener.GetContext()
            Dim strPath As String = Uri.UnescapeDataString(myContext.Request.Url.AbsolutePath)
            ' The program's download address is a folder on the maker's host, the first segment of
            ' every path; the content folder stands for that folder.
            Dim strFile As String = Path.Combine(strContent, strPath.Substring(strPath.IndexOf("/"c, 1) + 1).TrimStart("/"c))
            Dim bytData() As Byte = Nothing
            Try
                If File.Exists(strFile) Then
                    bytData = File.ReadAllBytes(strFile)
                ElseIf strFile.EndsWith(".mdb", StringComparison.OrdinalIgnoreCase) AndAlso File.Exists(Path.ChangeExtension(strFile, ".sql")) Then
                    bytData = funMakeDatabase(Path.ChangeExtension(strFile, ".sql"))
                End If
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
            With myContext.Response
                If bytData Is Nothing Then
                    .StatusCode = 404
                    .ContentLength64 = 0
                Else
                    .ContentLength64 = bytData.Length
                    .OutputStream.Write(bytData, 0, bytData.Length)
                End If
                Console.WriteLine(myContext.Request.HttpMethod & " " & strPath & " " & .StatusCode)
                .Close()
            End With
        Loop
    End Sub

    ' Runs the SQL text into a new SQLite database and returns the database's bytes.
    Function funMakeDatabase(ByVal strSqlFile As String) As Byte()
        Dim strDb As String = Path.GetTempFileName()
        File.Delete(strDb)
        Try
            Using myConn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & strDb)
                myConn.Open()
                Using myCommand As New Mono.Data.Sqlite.SqliteCommand(File.ReadAllText(strSqlFile), myConn)
                    myCommand.ExecuteNonQuery()
                End Using
            End Using
            Return File.ReadAllBytes(strDb)
        Finally
            File.Delete(strDb)
        End Try
    End Function
End Module
