' Stand-in for Oracle.DataAccess.dll (ODP.NET, namespace Oracle.DataAccess.Client).
' Oracle cannot run here: the calls are handed on to the MySqlConnector package and a MariaDB server in
' sql_mode 'ORACLE,STRICT_ALL_TABLES', rewriting only what MariaDB lacks: ":NAME" binds become "@NAME",
' Oracle "(+)" outer joins become LEFT JOINs, and "" is bound as NULL as Oracle does.
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace Oracle.DataAccess.Client

    Public Class OracleConnection
        Implements IDisposable

        Friend ReadOnly mcnn As New MySqlConnection

        Public Sub New()
        End Sub

        Public Sub New(strConnect As String)
            ConnectionString = strConnect
        End Sub

        ''' <summary>an Oracle-style "User Id=..;Password=..;Data Source=host:port/db" (or MySQL keys)</summary>
        Public WriteOnly Property ConnectionString As String
            Set(value As String)
                ' Unlike ODP.NET, this property cannot be read back, and only the MySQL
                ' translation of the value is kept.
                mcnn.ConnectionString = fncToMySql(value)
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnn.State
            End Get
        End Property

        Public Sub Open()
            mcnn.Open()
            Using cmd As New MySqlCommand("SET SESSION sql_mode='ORACLE,STRICT_ALL_TABLES'", mcnn)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            mcnn.Close()
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            Return New OracleTransaction(mcnn.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mcnn.Dispose()
        End Sub

        Private Shared Function fncToMySql(strConnect As String) As String
            Dim b As New MySqlConnectionStringBuilder()
            For Each strPart As String In strConnect.Split(";"c)
                Dim i As Integer = strPart.IndexOf("="c)
                If i < 0 Then Continue For
                Dim strKey As String = strPart.Substring(0, i).Trim().ToUpperInvariant()
                Dim strVal As String = strPart.Substring(i + 1).Trim()
                Select Case strKey
                    Case "USER ID", "USER", "UID" : b.UserID = strVal
                    Case "PASSWORD", "PWD" : b.Password = strVal
                    Case "DATA SOURCE"
                        ' host[:port][/database]
                        Dim m = Regex.Match(strVal, "^([^:/]+)(?::(\d+))?(?:/(.+))?$")
                        b.Server = m.Groups(1).Value
                        If m.Groups(2).Success Then b.Port = CUInt(m.Groups(2).Value)
                        If m.Groups(3).Success Then b.Database = m.Groups(3).Value
                    Case Else : b(strPart.Substring(0, i).Trim()) = strVal
                End Select
            Next
            b.UseAffectedRows = False
            b.AllowUserVariables = False
            b.CharacterSet = "utf8mb4"
            Return b.ConnectionString
        End Function
    End Class

    Public Class OracleTransaction
        Implements IDisposable
        Friend ReadOnly mtrn As MySqlTransaction
        Friend Sub New(trn As MySqlTransaction)
            mtrn = trn
        End Sub
        Public Sub Commit()
            mtrn.Commit()
        End Sub
        Public Sub Rollback()
            mtrn.Rollback()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            mtrn.Dispose()
        End Sub
    End Class

    Public Class OracleParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OracleParameterCollection
        Friend ReadOnly mlst As New List(Of OracleParameter)
        Public Function Add(strName As String, objValue As Object) As OracleParameter
            Dim p As New OracleParameter With {.ParameterName = strName, .Value = objValue}
            mlst.Add(p)
            Return p
        End Function
        Public Sub Clear()
            mlst.Clear()
        End Sub
    End Class

    Public Class OracleCommand
        Implements IDisposable

        Public Property CommandText As String
        ''' <summary>
        ''' This stub never reads CommandType, so every command runs as SQL text; ODP.NET would run
        ''' CommandType.StoredProcedure as a call of the named procedure.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OracleConnection
        Public Property Transaction As OracleTransaction
        Public Property BindByName As Boolean
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(strSQL As String, cnn As OracleConnection)
            CommandText = strSQL
            Connection = cnn
        End Sub

        Private Function fncMake() As MySqlCommand
            Dim cmd As New MySqlCommand(fncRewrite(CommandText), Connection.mcnn)
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.mtrn
            For Each p In Parameters.mlst
                Dim v As Object = p.Value
                ' Oracle keeps no empty string: "" is NULL
                If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then v = DBNull.Value
                cmd.Parameters.AddWithValue("@" & p.ParameterName.TrimStart(":"c, "@"c), v)
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(fncMake().ExecuteReader())
        End Function

        ''' <summary>The rows changed by INSERT, UPDATE, DELETE or MERGE; -1 for any other statement, as ODP.NET gives.</summary>
        Public Function ExecuteNonQuery() As Integer
            Using cmd = fncMake()
                Dim intRows As Integer = cmd.ExecuteNonQuery()
                Return If(Regex.IsMatch(CommandText, "^\s*(INSERT|UPDATE|DELETE|MERGE)\b", RegexOptions.IgnoreCase), intRows, -1)
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd = fncMake()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>Fills dtb with the result rows (the DataAdapter's work), returning the row count.</summary>
        Public Function Fill(dtb As DataTable) As Integer
            Using cmd = fncMake(), dr = cmd.ExecuteReader()
                Dim intBefore As Integer = dtb.Rows.Count
                dtb.Load(dr, LoadOption.OverwriteChanges)
                Return dtb.Rows.Count - intBefore
            End Using
        End Function

        ''' <summary>
        ''' The body is empty here, whereas ODP.NET's OracleCommand frees its resources on Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' ---- rewrites of what MariaDB lacks ----

        ''' <summary>:NAME binds to @NAME and (+) joins to LEFT JOIN, outside quoted text.</summary>
        Friend Shared Function fncRewrite(strSQL As String) As String
            Dim s As String = fncBinds(strSQL)
            If s.Contains("(+)") Then s = fncOuterJoin(s)
            Return s
        End Function

        Private Shared Function fncBinds(strSQL As String) As String
            Dim sb As New StringBuilder()
            Dim chQuote As Char = Nothing
            For i As Integer = 0 To strSQL.Length - 1
                Dim c As Char = strSQL(i)
                If chQuote <> Nothing Then
                    If c = chQuote Then chQuote = Nothing
                ElseIf c = "'"c OrElse c = """"c Then
                    chQuote = c
                ElseIf c = ":"c AndAlso i + 1 < strSQL.Length AndAlso (Char.IsLetter(strSQL(i + 1)) OrElse strSQL(i + 1) = "_"c) Then
                    c = "@"c
                End If
                sb.Append(c)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' "FROM A x, B y WHERE c1 AND y.k(+) = x.k ORDER BY .." to
        ''' "FROM (A x, ...) LEFT JOIN B y ON y.k = x.k WHERE c1 ORDER BY ..":
        ''' every conjunct naming alias.col(+) moves into that alias's ON.
        ''' </summary>
        Private Shared Function fncOuterJoin(strSQL As String) As String
            ' Only a FROM list followed by WHERE and an optional trailing ORDER BY or GROUP BY is
            ' rewritten; any other statement is passed on with its (+) unchanged, although Oracle
            ' accepts that syntax anywhere.
            Dim m = Regex.Match(strSQL, "^(?<sel>.*?\bFROM\b)(?<from>.*?)\bWHERE\b(?<where>.*?)(?<tail>\bORDER\s+BY\b.*|\bGROUP\s+BY\b.*)?$",
                                RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return strSQL
            Dim lstTables As New List(Of String())     ' {table text, alias}
            For Each strT As String In m.Groups("from").Value.Split(","c)
                Dim w = strT.Trim().Split({" "c, vbTab(0), vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
                lstTables.Add({strT.Trim(), If(w.Length > 1, w(w.Length - 1), w(0))})
            Next
            Dim dicOn As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            Dim lstWhere As New List(Of String)
            For Each strC As String In Regex.Split(m.Groups("where").Value, "\bAND\b", RegexOptions.IgnoreCase)
                Dim o = Regex.Match(strC, "(\w+)\s*\.\s*\w+\s*\(\+\)")
                If o.Success Then
                    Dim strAlias = o.Groups(1).Value
                    If Not dicOn.ContainsKey(strAlias) Then dicOn(strAlias) = New List(Of String)
                    dicOn(strAlias).Add(strC.Replace("(+)", "").Trim())
                ElseIf strC.Trim() <> "" Then
                    lstWhere.Add(strC.Trim())
                End If
            Next
            Dim lstInner = lstTables.Where(Function(t) Not dicOn.ContainsKey(t(1))).Select(Function(t) t(0)).ToList()
            Dim sb As New StringBuilder(m.Groups("sel").Value)
            sb.Append(" (").Append(String.Join(", ", lstInner)).Append(")")
            For Each t In lstTables
                If dicOn.ContainsKey(t(1)) Then
                    sb.Append(" LEFT JOIN ").Append(t(0)).Append(" ON ").Append(String.Join(" AND ", dicOn(t(1))))
                End If
            Next
            If lstWhere.Count > 0 Then sb.Append(" WHERE ").Append(String.Join(" AND ", lstWhere))
            sb.Append(" ").Append(m.Groups("tail").Value)
            Return sb.ToString()
        End Function
    End Class

    Public Class OracleDataReader
        Implements IDisposable
        Private ReadOnly mdr As MySqlDataReader

        Friend Sub New(dr As MySqlDataReader)
            mdr = dr
        End Sub

        Public Function Read() As Boolean
            Return mdr.Read()
        End Function

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return mdr.IsClosed
            End Get
        End Property

        Default Public ReadOnly Property Item(i As Integer) As Object
            Get
                Return mdr(i)
            End Get
        End Property

        Default Public ReadOnly Property Item(strName As String) As Object
            Get
                Return mdr(strName)
            End Get
        End Property

        Public Sub Close()
            mdr.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mdr.Dispose()
        End Sub
    End Class

End Namespace
