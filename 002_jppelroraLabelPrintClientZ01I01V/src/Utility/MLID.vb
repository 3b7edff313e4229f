Namespace Utility

    ''' <summary>
    ''' メッセージID定数（MessageManger.GetMessage に渡すID。文言は MessageManger.xml）
    ''' </summary>
    Public NotInheritable Class MLID

        ''' <summary>{0}を正しく入力してください。</summary>
        Public Const E0742019001 As String = "E0742019001"
        ''' <summary>入力された{0}は登録されていません。</summary>
        Public Const E0742019004 As String = "E0742019004"
        ''' <summary>代金引換の消費税額が代金引換金額を超えています。</summary>
        Public Const E0742019024 As String = "E0742019024"
        ''' <summary>{0}が入力されていません。</summary>
        Public Const E0742019030 As String = "E0742019030"
        ''' <summary>発送予定日は本日の{0}日前から{1}日後までの範囲で入力してください。</summary>
        Public Const E0742019046 As String = "E0742019046"
        ''' <summary>{0}に使用できない文字が含まれています。</summary>
        Public Const E0742019070 As String = "E0742019070"
        ''' <summary>{0}を入力してください。</summary>
        Public Const E0742019207 As String = "E0742019207"
        ''' <summary>入力された{0}は存在しません。</summary>
        Public Const E0742019216 As String = "E0742019216"
        ''' <summary>金額（商品単価×商品数量）が上限を超えています。</summary>
        Public Const E0742019217 As String = "E0742019217"
        ''' <summary>損害要償額が上限を超えています。</summary>
        Public Const E0742019218 As String = "E0742019218"
        ''' <summary>{0}を登録してもよろしいですか？</summary>
        Public Const I0742010009 As String = "I0742010009"

    End Class

End Namespace
