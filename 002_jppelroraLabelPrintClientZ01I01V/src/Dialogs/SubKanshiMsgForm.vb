''' <summary>
''' 処理中の監視。登録・更新の処理中は ExecuteExists を True にして、同じ処理が重ねて始まるのを止める。
''' </summary>
Public Class SubKanshiMsgForm
    Inherits Forms.BaseSubForm

    ''' <summary>登録・更新の処理中なら True</summary>
    Public Shared Property ExecuteExists As Boolean = False

End Class
