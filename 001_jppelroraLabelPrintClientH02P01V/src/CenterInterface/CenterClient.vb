Imports System.IO
Imports System.Net
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Global.jp.pelrora.LabelPrintClient.CenterInterface

    ''' <summary>
    ''' センターとの通信（HTTP。宛先は設定ファイルの CenterAddress「ホスト:ポート」）
    ''' </summary>
    ''' <remarks>
    ''' 要求は「名前=値」の行と、明細1件ごとの「row=」に続くタブ区切りの行（UTF-8）。
    ''' 応答は「名前=値」の行で、ReturnCD（"0000":正常）と ErrorInfo（異常の内容）を含む。
    ''' 送信（センター連携）が異常のときは、実行ファイルのフォルダにエラーファイルを書く（次の印刷でバージョン確認が
    ''' 通らないとき、BaseEntryForm.AutoPrint がこれを見て、印刷して再送信する）:
    ''' IF_TIMEOUT_*.dat（センターに届かない・応答が無い。1行目 TIMEOUT）、IF_ERROR_03_*.dat（センターが異常を返した）、
    ''' IF_ERROR_01_*.dat（送る前にこのアプリで失敗した）。送信が正常に終わると消す。
    ''' </remarks>
    Friend NotInheritable Class CenterClient

        ''' <summary>応答コード 正常</summary>
        Public Const RETURN_CD_OK As String = "0000"
        ''' <summary>応答コード センターに届かない・応答が無い</summary>
        Public Const RETURN_CD_TIMEOUT As String = "9998"
        ''' <summary>応答コード このアプリでの異常</summary>
        Public Const RETURN_CD_ERROR As String = "9999"

        ''' <summary>通信の待ち時間（ミリ秒）</summary>
        Private Const TIMEOUT_MSEC As Integer = 30000

        ''' <summary>
        ''' These three patterns match every prefix that WriteErrorFile can produce, so
        ''' DeleteErrorFiles clears timeout, local-failure and center-failure files alike.
        ''' </summary>
        Private Shared ReadOnly ERROR_FILE_PATTERNS As String() = {"IF_TIMEOUT_*.dat", "IF_ERROR_01_*.dat", "IF_ERROR_03_*.dat"}

        ''' <summary>
        ''' The private constructor keeps the class from being created, since all its members are
        ''' shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 要求を送り、応答を返す
        ''' </summary>
        ''' <param name="command">要求の種類（version、linkage）</param>
        ''' <param name="body">要求の本文</param>
        ''' <returns>応答の項目（ReturnCD と ErrorInfo は必ず入る。届かない・応答が無いときは RETURN_CD_TIMEOUT、
        ''' このアプリで失敗したときは RETURN_CD_ERROR）</returns>
        Public Shared Function Send(ByVal command As String, ByVal body As StringBuilder) As Dictionary(Of String, String)
            ' Collects each "name=value" line of the response. A later line with the same name
            ' overwrites the earlier value.
            Dim answer As New Dictionary(Of String, String)
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create("http://" & SystemContext.SysInfo.CenterAddress & "/" & command), HttpWebRequest)
                request.Method = "POST"
                ' With Proxy set to Nothing, the request goes straight to the center rather than
                ' through a system proxy.
                request.Proxy = Nothing
                ' Timeout limits getting the request stream and the response, and ReadWriteTimeout
                ' limits each read or write on the streams; both are 30 seconds.
                request.Timeout = TIMEOUT_MSEC
                request.ReadWriteTimeout = TIMEOUT_MSEC
                request.ContentType = "text/plain; charset=utf-8"
                Dim data As Byte() = Encoding.UTF8.GetBytes(body.ToString)
                ' The length is the UTF-8 byte count, not the character count, so multibyte text
                ' is sized correctly.
                request.ContentLength = data.Length
                Using stream As Stream = request.GetRequestStream()
                    stream.Write(data, 0, data.Length)
                End Using
                Using response As WebResponse = request.GetResponse()
                    Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                        Dim line As String = reader.ReadLine()
                        Do While line IsNot Nothing
                            ' The line splits at the first "=", so "ErrorInfo=a=b" gives the value
                            ' "a=b". Lines with no "=", or with "=" as the first character, are
                            ' skipped.
                            Dim pos As Integer = line.IndexOf("="c)
                            If pos > 0 Then
                                answer(line.Substring(0, pos)) = line.Substring(pos + 1)
                            End If
                            line = reader.ReadLine()
                        Loop
                    End Using
                End Using

            Catch ex As WebException When ex.Response Is Nothing
                ' センターに届かない・応答が無い（再送を促す）
                answer("ReturnCD") = RETURN_CD_TIMEOUT
                answer("ErrorInfo") = MessageManger.GetMessage("E0742019073")
                ' Returning here skips the defaulting below, because both keys are already set.
                Return answer

            Catch ex As Exception
                ' 処理アプリ異常
                WriteErrLog.Write(ex, False)
                ' Any other failure, including a WebException that carries a response such as an
                ' HTTP error status, is logged and reported as RETURN_CD_ERROR.
                answer("ReturnCD") = RETURN_CD_ERROR
                answer("ErrorInfo") = MessageManger.GetMessage("E0742019033", "センターとの通信")
                Return answer
            End Try

            ' Both keys always exist on return, so callers can index ReturnCD and ErrorInfo
            ' without checking first.
            If Not answer.ContainsKey("ReturnCD") Then
                answer("ReturnCD") = String.Empty
            End If
            If Not answer.ContainsKey("ErrorInfo") Then
                answer("ErrorInfo") = String.Empty
            End If
            ' A response with no ReturnCD line now has an empty code, which is not "0000". It
            ' therefore gets the generic center-error text, as does any failing code sent without
            ' ErrorInfo.
            If answer("ReturnCD") <> RETURN_CD_OK AndAlso answer("ErrorInfo") = String.Empty Then
                ' センター異常
                answer("ErrorInfo") = MessageManger.GetMessage("E0742019075")
            End If
            Return answer
        End Function

        ''' <summary>
        ''' 要求の本文に「名前=値」の行を足す
        ''' </summary>
        Public Shared Sub AppendItem(ByVal body As StringBuilder, ByVal name As String, ByVal value As String)
            ' The value goes through ToField so it cannot break the one-line-per-item format. A
            ' value of Nothing is sent as an empty string.
            body.Append(name).Append("=").AppendLine(ToField(value))
        End Sub

        ''' <summary>
        ''' 要求の本文に、値をタブで区切った行を足す
        ''' </summary>
        Public Shared Sub AppendRow(ByVal body As StringBuilder, ByVal name As String, ByVal values As IEnumerable(Of String))
            ' Each value is cleaned before the join, so a tab inside a value cannot create an
            ' extra column.
            body.Append(name).Append("=").AppendLine(String.Join(vbTab, values.Select(Function(v) ToField(v))))
        End Sub

        ''' <summary>
        ''' 前の連携で書いたエラーファイルを消す（連携が正常に終わったとき）
        ''' </summary>
        Public Shared Sub DeleteErrorFiles()
            ' Every matching file is deleted, not only the newest, so several earlier failed sends
            ' are cleared at once.
            For Each pattern As String In ERROR_FILE_PATTERNS
                For Each path As String In Directory.GetFiles(ErrorFileFolder, pattern)
                    File.Delete(path)
                Next
            Next
        End Sub

        ''' <summary>
        ''' 送信の異常をエラーファイルに書く（1行目 応答コード（届かない・応答が無いときは TIMEOUT）、2行目 要求の種類、3行目 内容）
        ''' </summary>
        ''' <param name="returnCD">応答コード（RETURN_CD_TIMEOUT:IF_TIMEOUT_、RETURN_CD_ERROR:IF_ERROR_01_、ほか:IF_ERROR_03_）</param>
        Public Shared Sub WriteErrorFile(ByVal returnCD As String, ByVal command As String, ByVal info As String)
            ' "9998" writes IF_TIMEOUT_ with "TIMEOUT" on the first line. "9999" writes
            ' IF_ERROR_01_ with "9999". Any other code, such as one returned by the center, writes
            ' IF_ERROR_03_ with that code.
            Dim prefix As String = "IF_ERROR_03_"
            Dim code As String = returnCD
            If returnCD = RETURN_CD_TIMEOUT Then
                prefix = "IF_TIMEOUT_"
                code = "TIMEOUT"
            ElseIf returnCD = RETURN_CD_ERROR Then
                prefix = "IF_ERROR_01_"
            End If
            ' The timestamp, down to milliseconds, tells apart the files written for separate
            ' failures.
            Dim path As String = IO.Path.Combine(ErrorFileFolder, prefix & DateTime.Now.ToString("yyyyMMddHHmmssfff") & ".dat")
            ' The info text passes through ToField so it stays on the third line.
            File.WriteAllLines(path, {code, command, ToField(info)}, Encoding.UTF8)
        End Sub

        ''' <summary>
        ''' エラーファイルのフォルダ（実行ファイルのフォルダ。AutoPrint が My.Application.Info.DirectoryPath で探す所）
        ''' </summary>
        Private Shared ReadOnly Property ErrorFileFolder As String
            Get
                ' This is the folder of the running executable, the same one
                ' My.Application.Info.DirectoryPath gives.
                Return New ApplicationServices.ApplicationBase().Info.DirectoryPath
            End Get
        End Property

        ''' <summary>
        ''' Each CR, LF and tab becomes one space, so "a" CR LF "b" becomes "a  b" with two spaces.
        ''' Nothing becomes an empty string.
        ''' </summary>
        Private Shared Function ToField(ByVal value As String) As String
            If value Is Nothing Then
                Return String.Empty
            End If
            Return value.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
        End Function

    End Class

End Namespace
