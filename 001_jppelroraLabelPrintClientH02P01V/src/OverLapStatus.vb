''' <summary>
''' 画面5の GetData の第2引数（1:登録データ作成 2:変更比較用）
''' </summary>
Public Enum OverLapStatus
    ''' <summary>変更比較用（未選択のテンプレートNoを空にする）</summary>
    SYOSEI = 2
End Enum
