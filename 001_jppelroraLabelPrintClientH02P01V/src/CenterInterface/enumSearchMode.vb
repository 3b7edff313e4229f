Namespace Global.jp.pelrora.LabelPrintClient.CenterInterface

    ''' <summary>
    ''' 検索モード（顧客登録画面 Frm420107M11P01V01 の起動引数。1 は通常）
    ''' </summary>
    Public Enum enumSearchMode
        ''' <summary>郵便番号自動検索（住所から郵便番号を引く）</summary>
        AutoPostal = 2
    End Enum

End Namespace
