''' <summary>
''' 処理モード（画面1の ProcessMode と比べる。1:登録 2:更新）
''' </summary>
Public Enum ProcessModeKbn
    Create = 1
    Modify = 2
End Enum
