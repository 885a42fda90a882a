' Stand-in for Jet OLEDB (System.Data.OleDb), which this machine lacks: Mono's own OleDb throws,
' even from its finalizer. Only the members the program calls are here, and they hand the work to
' Mono.Data.Sqlite: the .mdb files are SQLite databases. The Jet SQL the program sends is taken as
' it is, with these changes: "select ... into T from ..." becomes "create table T as select ...
' from ...", left( and right( (SQLite keywords) are called by quoted name, @name parameters become
' "?" and are bound in the order they were added, and every text literal and parameter compares
' without regard to case, as Jet does. len, mid, left, right and instr are registered as SQLite
' functions with Jet's meaning. The password in the connection string is ignored.
Namespace Global.System.Data.OleDb
    Public Enum OleDbType
        [Integer] = 3
        [Char] = 129
    End Enum

    Public Class OleDbConnection
        Friend ReadOnly mySqlite As Global.Mono.Data.Sqlite.SqliteConnection

        Shared Sub New()
            For Each typ As Type In {GetType(JetLen), GetType(JetMid), GetType(JetLeft), GetType(JetRight), GetType(JetInstr)}
                Global.Mono.Data.Sqlite.SqliteFunction.RegisterFunction(typ)
            Next
        End Sub

        Public Sub New(ByVal strConn As String)
            ' Only the Data Source counts; its backslashes become "/" for SQLite.
            Dim strPath As String = Text.RegularExpressions.Regex.Match(strConn, "Data Source\s*=\s*([^;]*)", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
            mySqlite = New Global.Mono.Data.Sqlite.SqliteConnection("Data Source=" & strPath.Trim.Replace("\", "/") & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            mySqlite.Open()
        End Sub

        Public Sub Close()
            mySqlite.Close()
        End Sub

        Friend Shared Function funJetSql(ByVal strSql As String) As String
            strSql = Text.RegularExpressions.Regex.Replace(strSql, "^\s*select\s+(.*?)\s+into\s+(\S+)\s+from\b", "create table $2 as select $1 from",
                Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
            Return Text.RegularExpressions.Regex.Replace(strSql, "'(?:[^']|'')*'|@\w+|\b(left|right)(?=\s*\()",
                Function(m As Text.RegularExpressions.Match) As String
                    If m.Groups(1).Success Then Return """" & m.Value.ToLower & """"
                    Return If(m.Value.StartsWith("@"), "?", m.Value) & " collate nocase"
                End Function, Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public ReadOnly SelectCommand As OleDbCommand

        Public Sub New(ByVal strSql As String, ByVal conn As OleDbConnection)
            SelectCommand = New OleDbCommand(strSql, conn)
        End Sub

        Public Function Fill(ByVal ds As DataSet, ByVal srcTable As String) As Integer
            Using myAdapter As New Global.Mono.Data.Sqlite.SqliteDataAdapter(SelectCommand.funSqliteCommand())
                Return myAdapter.Fill(ds, srcTable)
            End Using
        End Function
    End Class

    Public Class OleDbCommand
        Private ReadOnly strCommand As String
        Private ReadOnly myConn As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(ByVal strSql As String, ByVal conn As OleDbConnection)
            strCommand = strSql
            myConn = conn
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using myCommand As Global.Mono.Data.Sqlite.SqliteCommand = funSqliteCommand()
                Return myCommand.ExecuteNonQuery()
            End Using
        End Function

        ' The SQLite command: the Jet SQL translated, the parameters bound in the order added.
        Friend Function funSqliteCommand() As Global.Mono.Data.Sqlite.SqliteCommand
            Dim myCommand As New Global.Mono.Data.Sqlite.SqliteCommand(OleDbConnection.funJetSql(strCommand), myConn.mySqlite)
            For Each p As OleDbParameter In Parameters
                myCommand.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter With {.Value = p.Value})
            Next
            Return myCommand
        End Function
    End Class

    Public Class OleDbParameter
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Overloads Function Add(ByVal name As String, ByVal type As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter
            Add(p)
            Return p
        End Function
    End Class

    ' Jet's text functions: a Null argument gives Null.
    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="len", Arguments:=1, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class JetLen
        Inherits Global.Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Len(CStr(args(0)))
        End Function
    End Class

    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="mid", Arguments:=3, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class JetMid
        Inherits Global.Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Mid(CStr(args(0)), CInt(args(1)), CInt(args(2)))
        End Function
    End Class

    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="left", Arguments:=2, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class JetLeft
        Inherits Global.Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Strings.Left(CStr(args(0)), CInt(args(1)))
        End Function
    End Class

    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="right", Arguments:=2, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class JetRight
        Inherits Global.Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Strings.Right(CStr(args(0)), CInt(args(1)))
        End Function
    End Class

    ' Jet's InStr compares text without regard to case.
    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="instr", Arguments:=2, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class JetInstr
        Inherits Global.Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) OrElse IsDBNull(args(1)) Then Return DBNull.Value
            Return CStr(args(0)).IndexOf(CStr(args(1)), StringComparison.OrdinalIgnoreCase) + 1
        End Function
    End Class
End Namespace
