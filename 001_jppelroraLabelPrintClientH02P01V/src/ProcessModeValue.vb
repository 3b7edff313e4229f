''' <summary>
''' 処理モード（画面6の起動モードと、プレビュー用コンストラクタの引数。1:登録）
''' </summary>
Public Enum ProcessModeValue
    Regist = 1
End Enum
