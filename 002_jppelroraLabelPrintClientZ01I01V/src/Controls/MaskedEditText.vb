Namespace Controls

    ''' <summary>
    ''' 書式付き入力用テキストボックス（郵便番号 "000-0000" など）
    ''' </summary>
    ''' <remarks>
    ''' フォーカスを得ると背景を FocusColor にし（HighLightText なら全選択する）、
    ''' フォーカスを失うと背景を BgColor に戻す。Value は TextMaskFormat に従った Text。
    ''' </remarks>
    Public Class MaskedEditText
        Inherits MaskedTextBox
        Implements IControlEx

        ''' <summary>
        ''' A per-instance GUID in hyphen-free "N" form, used as the IControlEx Id.
        ''' </summary>
        Private ReadOnly m_Id As String = Guid.NewGuid().ToString("N")
        Private m_Group As GroupKey = GroupKey.None
        Private m_GuideText As String
        Private m_CanCustomilze As Boolean = True
        Private m_IsRequired As Boolean
        ''' <summary>
        ''' Color.Empty means "not set": OnLeave then leaves BackColor alone.
        ''' </summary>
        Private m_BgColor As Color = Color.Empty
        ''' <summary>
        ''' The same rule applies on entry: an empty FocusColor leaves the background unchanged when
        ''' focus arrives.
        ''' </summary>
        Private m_FocusColor As Color = Color.Empty
        ''' <summary>
        ''' True by default, so entering the box selects all of its text.
        ''' </summary>
        Private m_HighLightText As Boolean = True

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

        Public Property Value() As Object Implements IControlEx.Value
            Get
                ' Returns Text, whose form depends on TextMaskFormat. With mask "000-0000",
                ' IncludeLiterals gives "123-4567" and ExcludePromptAndLiterals gives "1234567".
                Return Me.Text
            End Get
            Set(ByVal value As Object)
                ' Nothing and DBNull clear the box. Any other value goes through ToString and is
                ' then placed into the mask by MaskedTextBox.
                If value Is Nothing OrElse IsDBNull(value) Then
                    Me.Text = String.Empty
                Else
                    Me.Text = value.ToString()
                End If
            End Set
        End Property

        Public ReadOnly Property CanGotFocus() As Boolean Implements IControlEx.CanGotFocus
            Get
                Return Me.CanSelect
            End Get
        End Property

        Public Function SetFocus() As Boolean Implements IControlEx.SetFocus
            If Not Me.CanGotFocus Then Return False
            Me.Select()
            Return True
        End Function

        Public Property CanCustomilze() As Boolean
            Get
                Return m_CanCustomilze
            End Get
            Set(ByVal value As Boolean)
                m_CanCustomilze = value
            End Set
        End Property

        Public Property IsRequired() As Boolean
            Get
                Return m_IsRequired
            End Get
            Set(ByVal value As Boolean)
                m_IsRequired = value
            End Set
        End Property

        Public Property BgColor() As Color
            Get
                Return m_BgColor
            End Get
            Set(ByVal value As Color)
                m_BgColor = value
            End Set
        End Property

        Public Property FocusColor() As Color
            Get
                Return m_FocusColor
            End Get
            Set(ByVal value As Color)
                m_FocusColor = value
            End Set
        End Property

        Public Property HighLightText() As Boolean
            Get
                Return m_HighLightText
            End Get
            Set(ByVal value As Boolean)
                m_HighLightText = value
            End Set
        End Property

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' Only a non-empty FocusColor is applied.
            If Not m_FocusColor.IsEmpty Then Me.BackColor = m_FocusColor
            ' SelectAll is queued with BeginInvoke instead of being called at once, because the
            ' caret placed by a mouse click arriving with focus would otherwise replace the
            ' selection. BeginInvoke needs a window handle, hence the IsHandleCreated check.
            If m_HighLightText AndAlso Me.IsHandleCreated Then
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.SelectAll))
            End If
            ' The base handler runs after the colour change, so Enter subscribers already see the
            ' focus colour.
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' BgColor is restored only when it has been set.
            If Not m_BgColor.IsEmpty Then Me.BackColor = m_BgColor
            MyBase.OnLeave(e)
        End Sub

    End Class

End Namespace
