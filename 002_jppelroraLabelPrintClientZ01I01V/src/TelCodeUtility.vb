'''------------------------------------------------------------------------
''' <summary>
''' 電話番号検索クラス（電話帳検索プログラムを呼び出し、電話番号から郵便番号・名称・住所を取得する）
''' </summary>
'''------------------------------------------------------------------------
Public Class TelCodeUtility

    ''' <summary>
    ''' 電話番号検索 入力レコード
    ''' </summary>
    Public Structure IN_REC_TYPE_AXS_STR
        ''' <summary>電話番号（数字のみ）</summary>
        Public Telno As String
        ''' <summary>電話番号枝番（空文字は "0"）</summary>
        Public Tel_Eda As String
    End Structure

    ''' <summary>
    ''' 電話番号検索 出力レコード
    ''' </summary>
    Public Structure OUT_REC_TYPE_AXS_STR
        ''' <summary>郵便番号</summary>
        Public Post_No As String
        ''' <summary>名称（漢字）</summary>
        Public Name_Kj As String
        ''' <summary>住所１（漢字）</summary>
        Public Adrs1_Kj As String
        ''' <summary>住所２（漢字）</summary>
        Public Adrs2_Kj As String
    End Structure

    ''' <summary>
    ''' 電話番号から郵便番号・名称・住所を取得する
    ''' </summary>
    ''' <param name="inRec">入力レコード</param>
    ''' <param name="outRec">出力レコード（見つからない場合は各項目が空文字）</param>
    ''' <returns>0：該当あり、1：該当なし、-1：電話帳データなし</returns>
    ''' <remarks>電話帳データは実行ファイルのフォルダにある。</remarks>
    Public Shared Function TELCDCALL(ByVal inRec As IN_REC_TYPE_AXS_STR, ByRef outRec As OUT_REC_TYPE_AXS_STR) As Integer
        ' The structure fields of the ByRef outRec are passed on ByRef, so whatever Search assigns
        ' lands in the caller's record. The lookup uses the folder of the running executable.
        ' inRec is passed as given, and the return code comes straight from Search.
        Return Global.TelBook.TelBookSearch.Search(My.Application.Info.DirectoryPath, inRec.Telno, inRec.Tel_Eda,
                                            outRec.Post_No, outRec.Name_Kj, outRec.Adrs1_Kj, outRec.Adrs2_Kj)
    End Function

End Class
