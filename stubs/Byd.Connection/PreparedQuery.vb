' Byd.Connection の代替（スタンドイン）: SQL Server 向けの SQL を PostgreSQL 向けに直して Npgsql で実行する PreparedQuery。
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

Namespace Byd.Connection

    ''' <summary>
    '''     SQL 実行クラス（:name 形式の名前付きパラメータ）
    ''' </summary>
    Public Class PreparedQuery
        Implements IDisposable

        Private ReadOnly _access As DataAccess
        Private ReadOnly _sql As String
        Private _command As NpgsqlCommand
        ''' <summary>Insert(dt) で行ごとに値を取る、名前だけ宣言されたパラメータ</summary>
        Private ReadOnly _rowParameters As New List(Of String)

        Private Shared ReadOnly BackupPattern As New Regex(
            "^\s*BACKUP\s+DATABASE\s+(?<db>\w+)\s+TO\s+DISK\s*=\s*'(?<path>(?:[^']|'')*)'",
            RegexOptions.IgnoreCase)

        Friend Sub New(ByVal access As DataAccess, ByVal sql As String)
            _access = access
            _sql = sql
            _command = New NpgsqlCommand(SqlServerDialect.ToPostgreSql(sql))
        End Sub

#Region "パラメータ"
        ''' <summary>
        '''     名前だけを宣言する。値は Insert(dt) のとき dt の同じ名前の列から取る
        ''' </summary>
        Public Sub SetString(ByVal name As String)
            _rowParameters.Add(name)
        End Sub

        Public Sub SetString(ByVal name As String, ByVal value As String)
            SetUntyped(name, value)
        End Sub

        Public Sub SetInt(ByVal name As String, ByVal value As Integer)
            SetUntyped(name, value)
        End Sub

        Public Sub SetLong(ByVal name As String, ByVal value As Long)
            SetUntyped(name, value)
        End Sub

        Public Sub SetDecimal(ByVal name As String, ByVal value As Decimal)
            SetUntyped(name, value)
        End Sub

        Public Sub SetDouble(ByVal name As String, ByVal value As Double)
            SetUntyped(name, value)
        End Sub

        Public Sub SetDate(ByVal name As String, ByVal value As DateTime)
            SetParameter(name, NpgsqlDbType.Timestamp, value)
        End Sub

        ''' <summary>
        '''     型を付けずに文字列で渡し、型は SQL の文脈でデータベースに決めさせる
        '''     （SQL Server の暗黙の型変換と同じく、char 列とも数値列とも比べられる）
        ''' </summary>
        Private Sub SetUntyped(ByVal name As String, ByVal value As Object)
            Dim text As Object = DBNull.Value
            If value IsNot Nothing AndAlso Not IsDBNull(value) Then
                If TypeOf value Is DateTime Then
                    text = DirectCast(value, DateTime).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
                Else
                    text = Convert.ToString(value, CultureInfo.InvariantCulture)
                End If
            End If
            SetParameter(name, NpgsqlDbType.Unknown, text)
        End Sub

        Private Sub SetParameter(ByVal name As String, ByVal type As NpgsqlDbType, ByVal value As Object)
            If _command.Parameters.Contains(name) Then _command.Parameters.RemoveAt(name)
            _command.Parameters.Add(New NpgsqlParameter(name, type) With {.Value = If(value, DBNull.Value)})
        End Sub
#End Region

#Region "実行"
        ''' <summary>
        '''     SELECT の結果を dt に読み込む
        ''' </summary>
        Public Function Fill(ByVal dt As DataTable) As Integer
            Using adapter As New NpgsqlDataAdapter(Prepare())
                Return adapter.Fill(dt)
            End Using
        End Function

        ''' <summary>
        '''     先頭行を返す。行が無いときは Nothing
        ''' </summary>
        Public Function GetFirstRow() As DataRow
            Dim dt As New DataTable
            Fill(dt)
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)
        End Function

        Public Function ExecuteScalar() As Object
            Dim value As Object = Prepare().ExecuteScalar()
            If IsDBNull(value) Then Return Nothing
            Return value
        End Function

        ''' <summary>
        '''     更新系の SQL を実行する（BACKUP DATABASE はダンプファイルの出力で行う）
        ''' </summary>
        Public Function ExecuteNoQuery() As Integer
            Dim backup As Match = BackupPattern.Match(_sql)
            If backup.Success Then
                ' A matching BACKUP DATABASE is not sent to the server. pg_dump runs on this
                ' machine and writes a plain SQL dump to the path, and any WITH options after the
                ' path are ignored. SQL Server, by contrast, writes its own backup format to a
                ' path on the database server.
                BackupDatabase(backup.Groups("db").Value.ToLowerInvariant(), backup.Groups("path").Value.Replace("''", "'"))
                Return -1
            End If
            Return Prepare().ExecuteNonQuery()
        End Function

        ''' <summary>
        '''     dt の行ごとに SQL を実行する。SetString(name) で宣言したパラメータの値は
        '''     その行の同じ名前の列から取る
        ''' </summary>
        Public Function Insert(ByVal dt As DataTable) As Integer
            Dim count As Integer = 0
            For Each row As DataRow In dt.Rows
                For Each name As String In _rowParameters
                    SetUntyped(name, row(name))
                Next
                count += Prepare().ExecuteNonQuery()
            Next
            Return count
        End Function

        Private Function Prepare() As NpgsqlCommand
            _command.Connection = _access.GetConnection()
            _command.Transaction = _access.Transaction
            Return _command
        End Function

        Private Sub BackupDatabase(ByVal database As String, ByVal path As String)
            Dim settings As New NpgsqlConnectionStringBuilder(_access.ConnectionSettings)
            path = path.Replace("\"c, IO.Path.DirectorySeparatorChar)

            Dim info As New ProcessStartInfo("pg_dump")
            info.Arguments = String.Format("-h ""{0}"" -p {1} -U ""{2}"" -f ""{3}"" ""{4}""",
                                           settings.Host, settings.Port, settings.Username, path, database)
            info.UseShellExecute = False
            info.RedirectStandardError = True
            If Not String.IsNullOrEmpty(settings.Password) Then info.EnvironmentVariables("PGPASSWORD") = settings.Password

            Using dump As Process = Process.Start(info)
                Dim message As String = dump.StandardError.ReadToEnd()
                dump.WaitForExit()
                If dump.ExitCode <> 0 Then
                    Throw New ApplicationException("BACKUP DATABASE に失敗しました: " & message)
                End If
            End Using
        End Sub
#End Region

        Public Sub Close()
            If _command IsNot Nothing Then
                _command.Dispose()
                _command = Nothing
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace
