' Byd.Connection の代替（スタンドイン）: SQL Server の代わりに PostgreSQL（Npgsql）へ接続する DataAccess。
Imports Npgsql

Namespace Byd.Connection

    ''' <summary>
    '''     データベース接続とトランザクションを保持するクラス
    ''' </summary>
    ''' <remarks>
    '''     GetInstance は共有インスタンスを返す。Dispose（Using の終わり）で接続を閉じても、
    '''     次に使われたときに接続し直すので、共有インスタンスはそのまま使い続けられる。
    ''' </remarks>
    Public Class DataAccess
        Implements IDisposable

        Private Shared _instance As DataAccess
        Private Shared ReadOnly _instances As New List(Of DataAccess)

        Private ReadOnly _settings As String
        Private _connection As NpgsqlConnection
        Private _transaction As NpgsqlTransaction

        ''' <summary>共有インスタンスの接続文字列（ConnectionUtility が設定する）</summary>
        Public Shared Property ConnectionString As String

        ''' <summary>
        '''     共有インスタンスとは別の接続を持つインスタンスを作る
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            _settings = connectionString
            SyncLock _instances
                _instances.Add(Me)
            End SyncLock
        End Sub

        ''' <summary>
        '''     共有インスタンスを返す
        ''' </summary>
        Public Shared Function GetInstance() As DataAccess
            If _instance Is Nothing OrElse _instance._settings <> ConnectionString Then
                If _instance IsNot Nothing Then _instance.Close()
                _instance = New DataAccess(ConnectionString)
            End If
            Return _instance
        End Function

        ''' <summary>
        '''     全ての接続を閉じる（開いているトランザクションは戻す）
        ''' </summary>
        Public Shared Sub CloseAll()
            SyncLock _instances
                For Each access As DataAccess In _instances
                    access.Close()
                Next
            End SyncLock
            NpgsqlConnection.ClearAllPools()
        End Sub

        ''' <summary>
        '''     SQL を実行するオブジェクトを作る
        ''' </summary>
        Public Function CreatePreparedQuery(ByVal sql As String) As PreparedQuery
            Return New PreparedQuery(Me, sql)
        End Function

        Public Sub BeginTransaction()
            _transaction = GetConnection().BeginTransaction()
        End Sub

        Public Sub Commit()
            _transaction.Commit()
            _transaction.Dispose()
            _transaction = Nothing
        End Sub

        ''' <summary>
        '''     トランザクションを戻す。トランザクションが無いときは何もしない
        ''' </summary>
        Public Sub Rollback()
            If _transaction Is Nothing Then Return
            Try
                If _transaction.Connection IsNot Nothing Then _transaction.Rollback()
            Finally
                _transaction.Dispose()
                _transaction = Nothing
            End Try
        End Sub

        Friend ReadOnly Property Transaction As NpgsqlTransaction
            Get
                Return _transaction
            End Get
        End Property

        Friend ReadOnly Property ConnectionSettings As String
            Get
                Return _settings
            End Get
        End Property

        Friend Function GetConnection() As NpgsqlConnection
            If _connection Is Nothing Then
                _connection = New NpgsqlConnection(_settings)
            End If
            If _connection.State <> ConnectionState.Open Then
                _connection.Open()
            End If
            Return _connection
        End Function

        Private Sub Close()
            Rollback()
            If _connection IsNot Nothing Then
                _connection.Dispose()
                _connection = Nothing
            End If
        End Sub

        ''' <summary>
        '''     接続を閉じる。トランザクション中は閉じない（外側の処理がまだ使っている）
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If _transaction Is Nothing Then Close()
        End Sub

    End Class

End Namespace
