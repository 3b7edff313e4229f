Namespace Controls

    ''' <summary>
    ''' 明細入力用グリッド
    ''' </summary>
    ''' <remarks>セルの入力チェックは画面（BaseSubForm.CheckGridItem）が行う。</remarks>
    Public Class FlexGridEx
        Inherits C1.Win.C1FlexGrid.C1FlexGrid
        Implements IControlEx

        ''' <summary>
        ''' A GUID in hyphen-free "N" form (32 hex digits), fixed for the life of the instance, so
        ''' each control reports a distinct Id.
        ''' </summary>
        Private ReadOnly m_Id As String = Guid.NewGuid().ToString("N")
        ''' <summary>
        ''' Starts as GroupKey.None until a screen assigns a group.
        ''' </summary>
        Private m_Group As GroupKey = GroupKey.None
        Private m_GuideText As String
        ''' <summary>
        ''' Stored as given. Unlike LabelEx or MaskedEditText, this value is neither read from nor
        ''' written to the grid's cells.
        ''' </summary>
        Private m_Value As Object
        ''' <summary>
        ''' Only the reference is kept here; the grid itself does not read or change the box.
        ''' </summary>
        Private m_AllCheckBox As CheckBox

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
                Return m_Value
            End Get
            Set(ByVal value As Object)
                m_Value = value
            End Set
        End Property

        Public ReadOnly Property CanGotFocus() As Boolean Implements IControlEx.CanGotFocus
            Get
                ' Follows the WinForms CanSelect rule: the grid and its parents must be visible
                ' and enabled.
                Return Me.CanSelect
            End Get
        End Property

        Public Function SetFocus() As Boolean Implements IControlEx.SetFocus
            ' Returns False without moving focus when the grid cannot be selected, so the caller
            ' can try another control.
            If Not Me.CanGotFocus Then Return False
            Me.Select()
            Return True
        End Function

        ''' <summary>全行選択用のチェックボックス</summary>
        Public Property AllCheckBox() As CheckBox
            Get
                Return m_AllCheckBox
            End Get
            Set(ByVal value As CheckBox)
                m_AllCheckBox = value
            End Set
        End Property

    End Class

End Namespace
