''' <summary>
''' 処理モード（画面6の ProcessMode と比べる。1:登録 2:更新）
''' </summary>
Public Enum ProcessModeConst
    Entry_Mode = 1
    Modify_Mode = 2
End Enum
