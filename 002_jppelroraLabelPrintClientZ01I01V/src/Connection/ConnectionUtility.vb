Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Connection
    ''' <summary>
    '''     データベース接続の設定
    ''' </summary>
    ''' <remarks>
    '''     接続先は Configuration\Settings.XML（SystemContext.SysInfo）の値。
    '''     SQL Server の代わりに PostgreSQL へ接続する（Byd.Connection の代替が受ける）。
    ''' </remarks>
    Public Class ConnectionUtility

        ''' <summary>共有の接続とは別に持つ接続（採番を共有のトランザクションと別に確定するため）</summary>
        Private Shared _dataAccessAlone As DataAccess

        ''' <summary>
        '''     Access（SQLType 0）の接続設定。Access のデータベースエンジンはこの環境に無い
        ''' </summary>
        Public Shared Sub SetAccessProperty()
            ' Always throws, so choosing SQLType 0 stops the caller here before any connection
            ' string is set.
            Throw New NotSupportedException("Access のデータベース（SQLType 0）は使えません。Settings.XML の SQLType を 1 にしてください。")
        End Sub

        Public Shared Sub SetAccessPropertyAlone()
            ' Throws just like SetAccessProperty, leaving _dataAccessAlone untouched.
            Throw New NotSupportedException("Access のデータベース（SQLType 0）は使えません。Settings.XML の SQLType を 1 にしてください。")
        End Sub

        ''' <summary>
        '''     共有の接続（DataAccess.GetInstance）の接続先を設定する
        ''' </summary>
        Public Shared Sub SetSqlServerProperty()
            ' GetConnectionString reads SystemContext.SysInfo, so this must run after the settings
            ' have been loaded into it.
            DataAccess.ConnectionString = GetConnectionString()
        End Sub

        ''' <summary>
        '''     別接続（GetDataAccessAlone）を作る
        ''' </summary>
        Public Shared Sub SetSqlServerPropertyAlone()
            ' Each call replaces the stored separate connection with a new one built from the
            ' current settings.
            _dataAccessAlone = New DataAccess(GetConnectionString())
        End Sub

        Public Shared Function GetDataAccessAlone() As DataAccess
            ' Returns Nothing until SetSqlServerPropertyAlone has run.
            Return _dataAccessAlone
        End Function

        Private Shared Function GetConnectionString() As String
            Dim info As SysSettings = SystemContext.SysInfo
            ' Builds a key=value list from SysSettings; for example ServerName "db01", PortNo 5432
            ' and DatabaseName "label" give
            ' "Host=db01;Port=5432;Database=label;Username=...;Password=...".
            Return String.Format("Host={0};Port={1};Database={2};Username={3};Password={4}",
                                 info.ServerName, info.PortNo, info.DatabaseName, info.UserID, info.Password)
        End Function

    End Class
End Namespace
