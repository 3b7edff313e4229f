Namespace Controls

    ''' <summary>
    ''' 入力項目のまとまり（折りたたまない部品）
    ''' </summary>
    ''' <remarks>m_Controls は入力チェックの対象、m_hsControl は項目名 → その項目のコントロール一覧（List(Of Control)）。</remarks>
    Public Class PanelEx
        Inherits UserControl

        ''' <summary>入力チェックの対象のコントロール</summary>
        Public m_Controls As New List(Of IControlEx)

        ''' <summary>項目名 → その項目のコントロール一覧（List(Of Control)）</summary>
        Public m_hsControl As New Hashtable

    End Class

End Namespace
