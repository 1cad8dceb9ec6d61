' Stand-in for Geral.AcessoDados, the maker's data-access class for SQL Server (not to be had here).
' It runs the program's SQL Server statements on MariaDB through MySqlConnector, turning the
' T-SQL forms that the program uses into MariaDB's, and hands bit columns back as Boolean.
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace Geral
    Public Class AcessoDados
        Public Property ConectionString As String = ""

        ' Server=..;Database=..;User ID=..;Password=.. (SQL Server style) handed on to MariaDB.
        Friend Function Abrir() As MySqlConnection
            Dim sb As New System.Data.Common.DbConnectionStringBuilder()
            sb.ConnectionString = ConectionString
            Dim my As New MySqlConnectionStringBuilder()
            For Each k As String In sb.Keys
                Select Case k.ToLowerInvariant().Replace(" ", "")
                    Case "server", "datasource", "address" : Dim p = sb(k).ToString().Split(","c) : my.Server = p(0) : If p.Length > 1 Then my.Port = CUInt(p(1))
                    Case "port" : my.Port = CUInt(sb(k))
                    Case "database", "initialcatalog" : my.Database = sb(k).ToString()
                    Case "userid", "uid", "user" : my.UserID = sb(k).ToString()
                    Case "password", "pwd" : my.Password = sb(k).ToString()
                End Select
            Next
            my.SslMode = MySqlSslMode.None
            my.CharacterSet = "utf8mb4"
            my.AllowUserVariables = True
            Dim cn As New MySqlConnection(my.ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand("SET sql_mode='MSSQL,NO_BACKSLASH_ESCAPES'", cn)
                cmd.ExecuteNonQuery()
            End Using
            Return cn
        End Function

        ' T-SQL as this program writes it, in MariaDB's words. Text in quotes is left as it is.
        Public Shared Function Traduz(ByVal sSql As String) As String
            Dim textos As New List(Of String)
            Dim s As String = Regex.Replace(sSql, "'(?:[^']|'')*'", Function(m)
                                                                       textos.Add(m.Value)
                                                                       Return ChrW(1) & (textos.Count - 1) & ChrW(2)
                                                                   End Function)
            Dim o As RegexOptions = RegexOptions.IgnoreCase
            If Regex.IsMatch(s, "^\s*(CREATE|ALTER)\s+TABLE\s", o) Then
                s = Regex.Replace(s, "\[dbo\]\.", "", o)
                s = Regex.Replace(s, "\)\s*WITH\s*\([^)]*\)", ")", o)
                s = Regex.Replace(s, "\s(TEXTIMAGE_)?ON\s+\[PRIMARY\]", " ", o)
                s = Regex.Replace(s, "PRIMARY\s+KEY\s+CLUSTERED", "PRIMARY KEY", o)
                s = Regex.Replace(s, "\s*,?\s*\bConstraint\s", ", CONSTRAINT ", o)
                s = Regex.Replace(s, "\[(nvarchar|varchar|ntext|money|bit|int|smallint|datetime)\]", "$1", o)
                s = Regex.Replace(s, "\bnvarchar\s*\(", "varchar(", o)
                s = Regex.Replace(s, "\bntext\b", "longtext", o)
                s = Regex.Replace(s, "\bmoney\b", "decimal(19,4)", o)
                s = Regex.Replace(s, "\bbit\b", "bit(1)", o)
                Dim mId = Regex.Match(s, "\[?(\w+)\]?\s+Int\s+IDENTITY\s*\(\s*1\s*,\s*1\s*\)", o)
                If mId.Success Then
                    ' an IDENTITY Id is unique across orders, as the deletes by Id need
                    s = s.Replace(mId.Value, mId.Groups(1).Value & " int AUTO_INCREMENT")
                    s = Regex.Replace(s, "\)\s*$", ", KEY(" & mId.Groups(1).Value & "))")
                End If
                s = Regex.Replace(s, "^(\s*ALTER\s+TABLE\s+\S+\s+)ALTER\s+COLUMN\s", "$1MODIFY COLUMN ", o)
                s = Regex.Replace(s, "^(\s*ALTER\s+TABLE\s+\S+\s+)ADD\s*(.*)$", "$1ADD COLUMN ($2)", o Or RegexOptions.Singleline)
                If Regex.IsMatch(s, "^\s*ALTER\s+TABLE\s+\S+\s+DROP\s+COLUMN\s", o) Then s = Regex.Replace(s, ",\s*", ", DROP COLUMN ")
            End If
            ' Only CONVERT(DateTime, 'text', 102) with a quoted literal becomes CAST. Other
            ' CONVERT forms or styles reach MariaDB as written, though SQL Server accepts them.
            s = Regex.Replace(s, "Convert\s*\(\s*DateTime\s*,\s*(\x01\d+\x02)\s*,\s*102\s*\)", "CAST($1 AS DATETIME)", o)
            s = Regex.Replace(s, "\bgetdate\s*\(\s*\)", "NOW()", o)
            s = Regex.Replace(s, "\bCHARINDEX\s*\(", "LOCATE(", o)
            s = Regex.Replace(s, "\bConcat\s*\(", "CONCAT_WS('',", o)
            ' Only a TOP at the very start of the statement becomes LIMIT. A TOP after DISTINCT or
            ' inside a subquery passes through unchanged, where SQL Server would take it.
            Dim mTop = Regex.Match(s, "^\s*SELECT\s+TOP\s+(\d+)\s", o)
            If mTop.Success Then s = "SELECT " & s.Substring(mTop.Length) & " LIMIT " & mTop.Groups(1).Value
            Return Regex.Replace(s, "\x01(\d+)\x02", Function(m) textos(CInt(m.Groups(1).Value)))
        End Function

        ' A bit column comes back as Boolean, as SqlClient gives it.
        Private Shared Sub BitsParaBoolean(ByVal dt As DataTable)
            For Each c As DataColumn In dt.Columns.Cast(Of DataColumn).ToList()
                If c.DataType IsNot GetType(ULong) Then Continue For
                Dim n As New DataColumn(c.ColumnName & "#", GetType(Boolean))
                dt.Columns.Add(n)
                For Each r As DataRow In dt.Rows
                    If Not IsDBNull(r(c)) Then r(n) = CULng(r(c)) <> 0UL
                Next
                Dim i = c.Ordinal
                dt.Columns.Remove(c)
                n.ColumnName = n.ColumnName.TrimEnd("#"c)
                n.SetOrdinal(i)
            Next
            dt.AcceptChanges()
        End Sub

        Public Function DataTable_Get(ByVal sSql As String) As DataTable
            Dim dt As New DataTable
            Using cn = Abrir(), cmd As New MySqlCommand(Traduz(sSql), cn), da As New MySqlDataAdapter(cmd)
                da.Fill(dt)
                BitsParaBoolean(dt)
            End Using
            Return dt
        End Function

        ' Writes the table's added, changed and deleted rows for the SELECT it is given.
        Public Function DataTable_Set(ByVal dt As DataTable, ByVal sSql As String) As Boolean
            Try
                Using cn = Abrir(), da As New MySqlDataAdapter(Traduz(sSql), cn), cb As New MySqlCommandBuilder(da)
                    da.Update(dt)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function ExecutaSql(ByVal sSql As String) As Boolean
            Try
                Using cn = Abrir(), cmd As New MySqlCommand(Traduz(sSql), cn)
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' All or nothing.
        Public Function ExecutaSqlEmTransacao(ByVal sqlLista As List(Of String)) As Boolean
            Using cn = Abrir()
                Dim tr = cn.BeginTransaction()
                Try
                    For Each s In sqlLista
                        Using cmd As New MySqlCommand(Traduz(s), cn, tr)
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    tr.Commit()
                    Return True
                Catch ex As Exception
                    tr.Rollback()
                    Return False
                End Try
            End Using
        End Function
    End Class
End Namespace
