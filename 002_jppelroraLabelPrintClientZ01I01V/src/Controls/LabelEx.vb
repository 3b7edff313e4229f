Imports System.ComponentModel

Namespace Controls

    ''' <summary>
    ''' 表示用ラベル（Value は表示している文字列）
    ''' </summary>
    Public Class LabelEx
        Inherits Label
        Implements IControlEx, ISupportInitialize

        ''' <summary>
        ''' A per-instance GUID in hyphen-free "N" form, used as the IControlEx Id.
        ''' </summary>
        Private ReadOnly m_Id As String = Guid.NewGuid().ToString("N")
        Private m_Group As GroupKey = GroupKey.None
        Private m_GuideText As String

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
                ' Reads straight from Text, so the value comes back as a String, never as Nothing
                ' or DBNull.
                Return Me.Text
            End Get
            Set(ByVal value As Object)
                ' Nothing and DBNull both clear the label; anything else is shown through
                ' ToString. For example, the Integer 12 displays as "12" and reads back as the
                ' string "12".
                If value Is Nothing OrElse IsDBNull(value) Then
                    Me.Text = String.Empty
                Else
                    Me.Text = value.ToString()
                End If
            End Set
        End Property

        ''' <summary>ラベルにはフォーカスを移せない</summary>
        Public ReadOnly Property CanGotFocus() As Boolean Implements IControlEx.CanGotFocus
            Get
                Return False
            End Get
        End Property

        Public Function SetFocus() As Boolean Implements IControlEx.SetFocus
            ' Matches CanGotFocus: it returns False and never moves focus, so callers looking for
            ' a focus target pass over labels.
            Return False
        End Function

        ''' <summary>
        ''' Empty ISupportInitialize members, so designer BeginInit/EndInit calls do nothing.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
