Namespace Configuration
    ''' <summary>
    '''     システム設定（Configuration\Settings.XML を XmlSerializer で読み書きする）
    ''' </summary>
    Public Class SysSettings
        ''' <summary>データベース種別（0:Access 1:SQL Server）</summary>
        Public Property SQLType As Integer
        ''' <summary>データベースサーバー</summary>
        Public Property ServerName As String
        ''' <summary>ポート番号</summary>
        Public Property PortNo As Integer
        ''' <summary>データベース名</summary>
        Public Property DatabaseName As String
        ''' <summary>ユーザーID</summary>
        Public Property UserID As String
        ''' <summary>パスワード</summary>
        Public Property Password As String
        ''' <summary>アプリケーションドライブ（PCコードの元・書込み確認先のフォルダ）</summary>
        Public Property ApplicationDrive As String
        ''' <summary>最後に使ったゆうパックの入力種別</summary>
        Public Property EntryType_Yupack As String
        ''' <summary>最後に使った郵便の入力種別</summary>
        Public Property EntryType_Yubian As String
        ''' <summary>センターの宛先（ホスト:ポート）</summary>
        Public Property CenterAddress As String
        ''' <summary>ラベル印刷の出力先フォルダ</summary>
        Public Property PrintOutputFolder As String
    End Class
End Namespace
