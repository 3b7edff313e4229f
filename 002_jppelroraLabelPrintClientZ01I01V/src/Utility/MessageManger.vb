Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

Namespace Utility

    ''' <summary>
    ''' メッセージ取得クラス
    ''' </summary>
    ''' <remarks>
    ''' 文言はライブラリに埋め込んだメッセージファイル（Utility\MessageManger.xml、リソース名 MessageManger.xml）から
    ''' 最初の呼出し時に読み込む。
    ''' </remarks>
    Public Class MessageManger

        ''' <summary>埋込みリソース名</summary>
        Private Const RESOURCE_NAME As String = "MessageManger.xml"

        ''' <summary>メッセージID → 文言</summary>
        Private Shared m_Messages As Dictionary(Of String, String)

        Private Shared ReadOnly m_Lock As New Object

        ''' <summary>
        ''' メッセージIDの文言を取得し、{0}、{1} … にパラメータを埋め込む
        ''' </summary>
        ''' <param name="messageId">メッセージID（E0742019… エラー、I0742010… 確認・通知）</param>
        ''' <param name="args">埋込みパラメータ</param>
        ''' <returns>メッセージ文言。未定義のIDはIDをそのまま返す</returns>
        ''' <remarks>
        ''' 渡されなかったパラメータの {n} は、直後の助詞（の・を・が・は・に）とともに取り除く。
        ''' 例：「{0}の保存に失敗しました。」をパラメータなしで取得すると「保存に失敗しました。」
        ''' </remarks>
        Public Shared Function GetMessage(ByVal messageId As String, ByVal ParamArray args() As String) As String

            Dim text As String = Nothing
            ' An ID that is not in the message file is returned as it is instead of throwing, so a
            ' missing entry shows its ID on screen rather than failing.
            If Not Messages().TryGetValue(messageId, text) Then
                Return messageId
            End If

            ' A ParamArray parameter is still Nothing when a caller passes Nothing explicitly.
            ' Replacing it with an empty array sends every placeholder into the removal branch
            ' below.
            If args Is Nothing Then
                args = New String() {}
            End If

            ' Each match is one {n} plus at most one following particle. With args {"郵便番号"},
            ' "{0}を入力してください。" becomes "郵便番号を入力してください。". With no args it becomes "入力してください。".
            Return Regex.Replace(text, "\{(\d+)\}([のをがはに]?)",
                                 Function(m As Match)
                                     Dim index As Integer = Integer.Parse(m.Groups(1).Value)
                                     ' A placeholder whose index is past the end of args is
                                     ' removed together with its particle. One that has an
                                     ' argument keeps the particle after that argument.
                                     If index < args.Length Then
                                         Return args(index) & m.Groups(2).Value
                                     End If
                                     Return String.Empty
                                 End Function)
        End Function

        ''' <summary>
        ''' メッセージファイルを読み込む（初回のみ）
        ''' </summary>
        Private Shared Function Messages() As Dictionary(Of String, String)
            ' The lock is taken on every call, not only the first, so a caller never sees a
            ' half-built table.
            SyncLock m_Lock
                If m_Messages Is Nothing Then
                    Dim table As New Dictionary(Of String, String)
                    Using stream As Stream = GetType(MessageManger).Assembly.GetManifestResourceStream(RESOURCE_NAME)
                        If stream Is Nothing Then
                            Throw New FileNotFoundException("メッセージファイルがライブラリに含まれていません。", RESOURCE_NAME)
                        End If
                        Dim doc As New XmlDocument
                        doc.Load(stream)
                        ' Only message elements directly under the root messages element are read.
                        ' A repeated id overwrites the earlier entry, so the last one in the file
                        ' wins.
                        For Each node As XmlElement In doc.SelectNodes("/messages/message")
                            table(node.GetAttribute("id")) = node.InnerText
                        Next
                    End Using
                    ' The field is set only after the whole file has loaded. If loading throws, it
                    ' stays Nothing and the next call tries again.
                    m_Messages = table
                End If
                Return m_Messages
            End SyncLock
        End Function

    End Class

End Namespace
