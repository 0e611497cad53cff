' Oracle のクライアント（System.Data.OracleClient）の代わり（スタブ）です。
' Oracle サーバーはここに無いため、MySqlConnector で MariaDB に渡します。
' SQL はそのまま渡しますが、MariaDB が解さない Oracle の外部結合記号 (+) は LEFT JOIN に書き換え、
' 最後の ORDER BY は Oracle と同じく NULL を昇順で後、降順で先に並べるよう書き換えます。
' 接続ごとに sql_mode に NO_BACKSLASH_ESCAPES を加え、Oracle と同じく \ を普通の文字として扱います。
Imports MySqlConnector

Namespace System.Data.OracleClient

    Public Class OracleConnection
        Friend mcnnMySql As New MySqlConnection

        Public Property ConnectionString As String
            Get
                Return mcnnMySql.ConnectionString
            End Get
            Set(ByVal value As String)
                mcnnMySql.ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnnMySql.State
            End Get
        End Property

        Public Sub Open()
            mcnnMySql.Open()
            ' Unlike the Oracle client, whose Open only opens the session, this also runs a
            ' statement that appends NO_BACKSLASH_ESCAPES to the session's current sql_mode, so
            ' modes already in force on the MariaDB side are kept rather than replaced.
            Using cmdMySql As New MySqlCommand("SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_BACKSLASH_ESCAPES')", mcnnMySql)
                cmdMySql.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            mcnnMySql.Close()
        End Sub
    End Class

    Public Class OracleCommand
        Public Property CommandText As String
        Public Property Connection As OracleConnection

        Public Function ExecuteReader() As OracleDataReader
            ' Unlike the Oracle client, which sends CommandText to the server unchanged, this stub
            ' rewrites the text first: outer joins, then NULL ordering in the last ORDER BY.
            Dim cmdMySql As New MySqlCommand(fncNULL順変換(fnc外部結合変換(CommandText)), Connection.mcnnMySql)
            Return New OracleDataReader(cmdMySql.ExecuteReader())
        End Function

        ' FROM の「, 表 別名」ごとに、WHERE の「X.列 = 別名.列(+)」を集めて「LEFT JOIN 表 別名 ON 条件」にする。
        ' 結合は FROM の並び順のまま（BUNRI C は先に結合した BUMON B に付く）。
        Private Shared Function fnc外部結合変換(ByVal strSQL As String) As String
            Dim mtcFrom As Match = Regex.Match(strSQL, "\bFROM\b(.*?)\bWHERE\b", RegexOptions.Singleline)
            If strSQL.IndexOf("(+)") < 0 OrElse Not mtcFrom.Success Then Return strSQL

            Dim strTable() As String = mtcFrom.Groups(1).Value.Split(","c)
            Dim strFrom As String = strTable(0)
            Dim strWhere As String = strSQL.Substring(mtcFrom.Index + mtcFrom.Length)
            For i As Integer = 1 To strTable.Length - 1
                Dim strAlias As String = strTable(i).Trim().Split(" "c).Last()
                ' Oracle accepts a (+) condition anywhere in WHERE, but only one after AND whose
                ' right side is alias.column(+) is moved into ON; FROM "EMP A, BUMON B" with WHERE
                ' "A.X = 1 AND A.CD = B.CD(+)" becomes "FROM EMP A LEFT JOIN BUMON B ON A.CD =
                ' B.CD WHERE A.X = 1", spacing aside.
                Dim rgxJoin As New Regex("\s+AND\s+([\w.]+\s*=\s*" & strAlias & "\.\w+)\s*\(\+\)")
                Dim lstOn As New List(Of String)
                For Each mtcJoin As Match In rgxJoin.Matches(strWhere)
                    lstOn.Add(mtcJoin.Groups(1).Value)
                Next
                strWhere = rgxJoin.Replace(strWhere, "")
                If lstOn.Count = 0 Then
                    strFrom &= "," & strTable(i)
                Else
                    strFrom &= " LEFT JOIN " & strTable(i) & " ON " & String.Join(" AND ", lstOn)
                End If
            Next
            Return strSQL.Substring(0, mtcFrom.Index) & "FROM " & strFrom & " WHERE " & strWhere
        End Function

        ' 最後の ORDER BY の各キー k を「k IS NULL, k」に、「k DESC」を「k IS NULL DESC, k DESC」にする。
        Private Shared Function fncNULL順変換(ByVal strSQL As String) As String
            Dim intOrder As Integer = strSQL.LastIndexOf("ORDER BY")
            If intOrder < 0 Then Return strSQL

            Dim strKey As String = Regex.Replace(strSQL.Substring(intOrder + 8), "([\w.]+)(\s+DESC)?", "$1 IS NULL$2, $1$2")
            Return strSQL.Substring(0, intOrder + 8) & strKey
        End Function
    End Class

    ' DataTable.Load が読むため DbDataReader として MySqlDataReader に渡す
    Public Class OracleDataReader
        Inherits Common.DbDataReader

        Private ReadOnly mrdrMySql As MySqlDataReader

        Friend Sub New(ByVal rdrMySql As MySqlDataReader)
            mrdrMySql = rdrMySql
        End Sub

        Public Overrides Sub Close()
            mrdrMySql.Close()
        End Sub

        Public Overrides Function GetSchemaTable() As DataTable
            Return mrdrMySql.GetSchemaTable()
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mrdrMySql(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mrdrMySql(name)
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mrdrMySql.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mrdrMySql.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mrdrMySql.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mrdrMySql.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mrdrMySql.RecordsAffected
            End Get
        End Property

        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return mrdrMySql.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return mrdrMySql.GetByte(ordinal)
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mrdrMySql.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return mrdrMySql.GetChar(ordinal)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mrdrMySql.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return mrdrMySql.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return mrdrMySql.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return mrdrMySql.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return mrdrMySql.GetDouble(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return mrdrMySql.GetEnumerator()
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return mrdrMySql.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return mrdrMySql.GetFloat(ordinal)
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return mrdrMySql.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return mrdrMySql.GetInt16(ordinal)
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return mrdrMySql.GetInt32(ordinal)
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return mrdrMySql.GetInt64(ordinal)
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return mrdrMySql.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return mrdrMySql.GetOrdinal(name)
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return mrdrMySql.GetString(ordinal)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return mrdrMySql.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return mrdrMySql.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return mrdrMySql.IsDBNull(ordinal)
        End Function

        Public Overrides Function NextResult() As Boolean
            Return mrdrMySql.NextResult()
        End Function

        Public Overrides Function Read() As Boolean
            Return mrdrMySql.Read()
        End Function
    End Class

End Namespace
