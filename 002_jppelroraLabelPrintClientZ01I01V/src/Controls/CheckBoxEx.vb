Namespace Controls

    ''' <summary>
    ''' チェックボックス（Value は選択されているか。空文字・Nothing は未選択）
    ''' </summary>
    Public Class CheckBoxEx
        Inherits CheckBox
        Implements IControlEx

        ''' <summary>
        ''' Fixed at construction as a new GUID in the "N" format, 32 hex digits without hyphens, so
        ''' each instance has its own Id.
        ''' </summary>
        Private ReadOnly m_Id As String = Guid.NewGuid().ToString("N")
        ''' <summary>
        ''' Starts as GroupKey.None until a screen assigns a group.
        ''' </summary>
        Private m_Group As GroupKey = GroupKey.None
        Private m_GuideText As String
        Private m_CanCustomilze As Boolean = True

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
                ' Reads back as a Boolean, never Nothing, so setting an empty string and then
                ' reading the value returns False.
                Return Me.Checked
            End Get
            Set(ByVal value As Object)
                ' Empty values are caught before CBool because CBool of an empty string throws;
                ' "True" or "1" checks the box, "0" or "False" clears it, and other text such as
                ' "abc" throws InvalidCastException.
                If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString() = String.Empty Then
                    Me.Checked = False
                Else
                    Me.Checked = CBool(value)
                End If
            End Set
        End Property

        Public ReadOnly Property CanGotFocus() As Boolean Implements IControlEx.CanGotFocus
            Get
                Return Me.CanSelect
            End Get
        End Property

        Public Function SetFocus() As Boolean Implements IControlEx.SetFocus
            ' Returns False without touching focus when the box is hidden, disabled or otherwise
            ' not selectable.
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

    End Class

End Namespace
