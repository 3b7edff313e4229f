''' <summary>
''' 処理モード（画面5の ProcessMode と比べる。1:登録 2:更新）
''' </summary>
Public Enum FORM_PROC_MODE
    Insert = 1
    Update = 2
End Enum
