Imports System.ComponentModel

Namespace Controls

    ''' <summary>
    ''' 入力用テキストボックスの基底クラス
    ''' </summary>
    ''' <remarks>
    ''' フォーカスを得ると背景を FocusColor にし（HighLightText なら文字を全選択する）、
    ''' フォーカスを失うと背景を BgColor に戻す。
    ''' </remarks>
    Public Class EditBase
        Inherits TextBox
        Implements IControlEx, ISupportInitialize

        ''' <summary>
        ''' Created once when the box is constructed, as a GUID in the "N" format (32 hex digits, no
        ''' hyphens).
        ''' </summary>
        Private ReadOnly m_Id As String = Guid.NewGuid().ToString("N")
        Private m_Group As GroupKey = GroupKey.None
        Private m_GuideText As String
        Private m_CanCustomilze As Boolean = True
        Private m_IsRequired As Boolean
        ''' <summary>
        ''' Color.Empty means OnEnter and OnLeave leave BackColor as it is, so either colour can be
        ''' turned off on its own.
        ''' </summary>
        Private m_BgColor As Color = Color.Empty
        Private m_FocusColor As Color = Color.Empty
        ''' <summary>
        ''' On by default: every box selects all its text on entry unless HighLightText is set to
        ''' False.
        ''' </summary>
        Private m_HighLightText As Boolean = True
        Private m_Format As String
        ''' <summary>
        ''' Only stored here; nothing in this class reads it.
        ''' </summary>
        Private m_LinkLabelControl As Control

        ''' <summary>コントロールを見分ける ID（インスタンスごとに一意）</summary>
        Public ReadOnly Property Id() As String Implements IControlEx.Id
            Get
                Return m_Id
            End Get
        End Property

        Public Property Group() As GroupKey Implements IControlEx.Group
            Get
                Return m_Group
            End Get
            Set(ByVal value As GroupKey)
                m_Group = value
            End Set
        End Property

        Public Property GuideText() As String Implements IControlEx.GuideText
            Get
                Return m_GuideText
            End Get
            Set(ByVal value As String)
                m_GuideText = value
            End Set
        End Property

        ''' <summary>値（入力された文字列）</summary>
        Public Overridable Property Value() As Object Implements IControlEx.Value
            Get
                ' TextBox.Text returns an empty string rather than Nothing, so Value never reads
                ' back as Nothing.
                Return Me.Text
            End Get
            Set(ByVal value As Object)
                ' ToText lets Nothing or DBNull clear the box; EditDate and EditNumber override
                ' this setter to reformat the value.
                Me.Text = ToText(value)
            End Set
        End Property

        ''' <summary>フォーカスを移せるか</summary>
        Public ReadOnly Property CanGotFocus() As Boolean Implements IControlEx.CanGotFocus
            Get
                ' CanSelect is False when the box or a parent is hidden or disabled.
                Return Me.CanSelect
            End Get
        End Property

        ''' <summary>フォーカスを移す</summary>
        ''' <returns>True:移した False:移せない</returns>
        Public Function SetFocus() As Boolean Implements IControlEx.SetFocus
            ' Returns False and leaves focus where it is when the box cannot be selected.
            If Not Me.CanGotFocus Then Return False
            Me.Select()
            Return True
        End Function

        ''' <summary>画面の設定で入力可否を切り替えてよいか</summary>
        Public Property CanCustomilze() As Boolean
            Get
                Return m_CanCustomilze
            End Get
            Set(ByVal value As Boolean)
                m_CanCustomilze = value
            End Set
        End Property

        ''' <summary>必須入力の項目か</summary>
        Public Property IsRequired() As Boolean
            Get
                Return m_IsRequired
            End Get
            Set(ByVal value As Boolean)
                m_IsRequired = value
            End Set
        End Property

        ''' <summary>フォーカスがないときの背景色</summary>
        Public Property BgColor() As Color
            Get
                Return m_BgColor
            End Get
            Set(ByVal value As Color)
                m_BgColor = value
            End Set
        End Property

        ''' <summary>フォーカスがあるときの背景色</summary>
        Public Property FocusColor() As Color
            Get
                Return m_FocusColor
            End Get
            Set(ByVal value As Color)
                m_FocusColor = value
            End Set
        End Property

        ''' <summary>フォーカスを得たとき文字を全選択するか</summary>
        Public Property HighLightText() As Boolean
            Get
                Return m_HighLightText
            End Get
            Set(ByVal value As Boolean)
                m_HighLightText = value
            End Set
        End Property

        ''' <summary>表示書式（EditNumber では数値の書式、例 "#,##0"）</summary>
        Public Property Format() As String
            Get
                Return m_Format
            End Get
            Set(ByVal value As String)
                m_Format = value
            End Set
        End Property

        ''' <summary>この項目に結び付いたリンクラベル</summary>
        Public Property LinkLabelControl() As Control
            Get
                Return m_LinkLabelControl
            End Get
            Set(ByVal value As Control)
                m_LinkLabelControl = value
            End Set
        End Property

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' The focus colour is set before the base OnEnter so Enter handlers already see it.
            If Not m_FocusColor.IsEmpty Then Me.BackColor = m_FocusColor
            ' BeginInvoke needs a window handle and throws without one, hence the IsHandleCreated
            ' check; without a handle the text is simply not selected.
            If m_HighLightText AndAlso Me.IsHandleCreated Then
                ' マウスでのクリックで選択が外れないよう、フォーカスの処理が終わってから全選択する
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.SelectAll))
            End If
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' BgColor is restored before the base OnLeave raises Leave; EditDate and EditNumber
            ' reformat their text before calling this.
            If Not m_BgColor.IsEmpty Then Me.BackColor = m_BgColor
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>Nothing・DBNull は空文字、それ以外は文字列にする</summary>
        Protected Shared Function ToText(ByVal value As Object) As String
            ' Shared with derived classes so every Value setter treats Nothing and DBNull alike as
            ' an empty box.
            If value Is Nothing OrElse IsDBNull(value) Then Return String.Empty
            Return value.ToString()
        End Function

        ''' <summary>
        ''' Empty: the box needs no deferred setup between BeginInit and EndInit, which form
        ''' initialization code calls on ISupportInitialize components.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
