Namespace Global.jp.pelrora.LabelPrintClient.Z02I01V01

    ''' <summary>
    ''' 起動モード（BaseEntryForm.AutoPrint が数値で比べる。0:印刷 1:追跡番号更新 2:支店連携）
    ''' </summary>
    ''' <remarks>呼び出し元は印刷を Normal、AUTO、_Auto の三つの名前で指定する。どれも 0（印刷）。</remarks>
    Public Enum StartMode
        ''' <summary>印刷</summary>
        Normal = 0
        ''' <summary>印刷（自動印刷）</summary>
        AUTO = 0
        ''' <summary>印刷（自動印刷）</summary>
        _Auto = 0
    End Enum

End Namespace
