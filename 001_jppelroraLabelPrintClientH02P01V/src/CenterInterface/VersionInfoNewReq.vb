Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Global.jp.pelrora.LabelPrintClient.CenterInterface

    ''' <summary>
    ''' バージョン情報要求（このクライアントの版をセンターに送り、センターで使える版か確かめる）
    ''' </summary>
    Public Class VersionInfoNewReq

        ''' <summary>
        ''' [機能]  バージョン情報の要求を実行します
        ''' </summary>
        ''' <param name="dt">センターの応答（応答の項目名を列にした1行を足す。正常のとき）</param>
        ''' <param name="sendData">追加の送信データ（バージョン情報の要求では使わない）</param>
        ''' <param name="status">応答コード</param>
        ''' <param name="addData">ReturnCD（"0000":正常）と ErrorInfo（異常の内容）を入れる</param>
        ''' <returns>True:正常／False:異常（エラーファイルは書かない。エラーファイルは送信の異常の記録）</returns>
        Public Function Request(ByVal dt As DataTable, ByVal sendData As Object, ByRef status As String, ByVal addData As Hashtable) As Boolean
            ' The body carries four lines: the trimmed member and PC IDs, the machine ID as it is,
            ' and the version of the running application.
            Dim body As New StringBuilder
            CenterClient.AppendItem(body, "member", SystemContext.ComMemberID.Trim)
            CenterClient.AppendItem(body, "pc", SystemContext.ComPcID.Trim)
            CenterClient.AppendItem(body, "machine", SystemContext.MachineId)
            CenterClient.AppendItem(body, "version", New ApplicationServices.ApplicationBase().Info.Version.ToString)

            ' Send reports communication failures through ReturnCD instead of throwing. It always
            ' fills ReturnCD and ErrorInfo, so the reads below cannot miss a key.
            Dim answer As Dictionary(Of String, String) = CenterClient.Send("version", body)

            ' status and addData are filled on every path, success or failure, so callers can read
            ' the error text from addData.
            status = answer("ReturnCD")
            addData("ReturnCD") = answer("ReturnCD")
            addData("ErrorInfo") = answer("ErrorInfo")
            ' On failure, dt is left untouched.
            If status <> CenterClient.RETURN_CD_OK Then
                Return False
            End If

            ' Each response name missing from dt is added as a string column, so new items from
            ' the center extend the table. Existing columns are reused.
            For Each name As String In answer.Keys
                If Not dt.Columns.Contains(name) Then
                    dt.Columns.Add(name, GetType(String))
                End If
            Next
            Dim row As DataRow = dt.NewRow
            For Each item As KeyValuePair(Of String, String) In answer
                row(item.Key) = item.Value
            Next
            ' Each successful call adds exactly one row, so calling again with the same dt appends
            ' a further row.
            dt.Rows.Add(row)
            Return True
        End Function

    End Class

End Namespace
