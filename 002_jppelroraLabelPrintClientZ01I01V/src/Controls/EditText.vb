Namespace Controls

    ''' <summary>
    ''' 文字入力用テキストボックス
    ''' </summary>
    Public Class EditText
        Inherits EditBase

        ''' <summary>
        ''' Defaults to False, so text made only of spaces is cleared on leave unless a screen turns
        ''' this on.
        ''' </summary>
        Private m_AllowSpace As Boolean

        ''' <summary>空白だけの入力を値として残すか（False ならフォーカスを失うとき空にする）</summary>
        Public Property AllowSpace() As Boolean
            Get
                Return m_AllowSpace
            End Get
            Set(ByVal value As Boolean)
                m_AllowSpace = value
            End Set
        End Property

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If Not m_AllowSpace AndAlso Me.Text.Length > 0 AndAlso Me.Text.Trim(" "c, "　"c) = String.Empty Then
                Me.Text = String.Empty
            End If
            ' The text is cleared before the base Leave handler runs, so Leave subscribers already
            ' see the cleared text.
            MyBase.OnLeave(e)
        End Sub

    End Class

End Namespace
