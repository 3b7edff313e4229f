Imports System.ComponentModel

Namespace Controls

    ''' <summary>
    ''' 機能ボタン
    ''' </summary>
    ''' <remarks>Parameter は押されたときの動作を画面側が見分けるための値。</remarks>
    Public Class FunctionButton
        Inherits Button
        Implements IControlEx, ISupportInitialize

        ''' <summary>
        ''' A per-instance GUID in hyphen-free "N" form, serving as the IControlEx Id.
        ''' </summary>
        Private ReadOnly m_Id As String = Guid.NewGuid().ToString("N")
        Private m_Group As GroupKey = GroupKey.None
        Private m_GuideText As String
        Private m_Value As Object
        ''' <summary>
        ''' Defaults to True.
        ''' </summary>
        Private m_CanCustomilze As Boolean = True
        ''' <summary>
        ''' Assembly, Method and Parameter start as empty strings rather than Nothing, so callers
        ''' can compare them with String.Empty without a null check.
        ''' </summary>
        Private m_Assembly As String = String.Empty
        Private m_Method As String = String.Empty
        Private m_Parameter As String = String.Empty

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

        ''' <summary>
        ''' Holds whatever object a screen assigns; setting it does not change the button's Text or
        ''' state.
        ''' </summary>
        Public Property Value() As Object Implements IControlEx.Value
            Get
                Return m_Value
            End Get
            Set(ByVal value As Object)
                m_Value = value
            End Set
        End Property

        Public ReadOnly Property CanGotFocus() As Boolean Implements IControlEx.CanGotFocus
            Get
                ' Uses CanSelect, so a hidden or disabled button, or one inside a hidden or
                ' disabled parent, reports False.
                Return Me.CanSelect
            End Get
        End Property

        Public Function SetFocus() As Boolean Implements IControlEx.SetFocus
            ' When the button cannot take focus, returns False without calling Select, leaving
            ' focus where it was.
            If Not Me.CanGotFocus Then Return False
            Me.Select()
            Return True
        End Function

        ''' <summary>画面の設定で使用可否を切り替えてよいか</summary>
        Public Property CanCustomilze() As Boolean
            Get
                Return m_CanCustomilze
            End Get
            Set(ByVal value As Boolean)
                m_CanCustomilze = value
            End Set
        End Property

        Public Property Assembly() As String
            Get
                Return m_Assembly
            End Get
            Set(ByVal value As String)
                m_Assembly = value
            End Set
        End Property

        Public Property Method() As String
            Get
                Return m_Method
            End Get
            Set(ByVal value As String)
                m_Method = value
            End Set
        End Property

        Public Property Parameter() As String
            Get
                Return m_Parameter
            End Get
            Set(ByVal value As String)
                m_Parameter = value
            End Set
        End Property

        ''' <summary>
        ''' Both ISupportInitialize members are empty, so designer code that wraps property setup in
        ''' BeginInit/EndInit runs without any extra step.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
