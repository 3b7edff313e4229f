Namespace Controls

    ''' <summary>
    ''' 折りたためる入力項目のまとまり（画面の各部品はこれを継承する）
    ''' </summary>
    ''' <remarks>
    ''' 左上の見出し collapseBox（Caption を表示）を押すと、見出しだけの高さに折りたたむ／元の高さに戻す。
    ''' CollapsePanel に置かれていれば、下にある部品が高さの変わった分だけ上下に詰まる。
    ''' m_Controls は入力チェックの対象、m_hsControl は項目名 → その項目のコントロール一覧（List(Of Control)）。
    ''' </remarks>
    Public Class CollapseGroupBox
        Inherits UserControl

        ''' <summary>見出し（押すと折りたたむ／戻す）</summary>
        Protected WithEvents collapseBox As Label

        ''' <summary>入力チェックの対象のコントロール</summary>
        Public m_Controls As New List(Of IControlEx)

        ''' <summary>項目名 → その項目のコントロール一覧（List(Of Control)）</summary>
        Public m_hsControl As New Hashtable

        ''' <summary>
        ''' Never Nothing, because the Caption setter turns Nothing into an empty string.
        ''' </summary>
        Private m_Caption As String = String.Empty
        Private m_Parallel_ID As Integer
        Private m_Minimized As Boolean
        ''' <summary>
        ''' Height to restore on Maxmize; only meaningful while m_Minimized is True, since Minimize
        ''' captures it.
        ''' </summary>
        Private m_ExpandedHeight As Integer

        Public Sub New()
            MyBase.New()
            ' The label must exist before ShowCaption runs at the end of the constructor, because
            ' ShowCaption writes its Text.
            collapseBox = New Label
            collapseBox.Name = "collapseBox"
            collapseBox.AutoSize = True
            collapseBox.Location = New Point(6, 0)
            collapseBox.Cursor = Cursors.Hand
            Me.Controls.Add(collapseBox)
            ' Redraws the whole control on resize so the frame drawn in OnPaint follows the new
            ' height.
            Me.SetStyle(ControlStyles.ResizeRedraw, True)
            ShowCaption()
        End Sub

        ''' <summary>見出しの文字列</summary>
        Public Property Caption() As String
            Get
                Return m_Caption
            End Get
            Set(ByVal value As String)
                m_Caption = If(value, String.Empty)
                ShowCaption()
            End Set
        End Property

        ''' <summary>同じ段に並ぶ部品の組（0 は単独の段）</summary>
        Public Property Parallel_ID() As Integer
            Get
                Return m_Parallel_ID
            End Get
            Set(ByVal value As Integer)
                m_Parallel_ID = value
            End Set
        End Property

        ''' <summary>見出しだけの高さに折りたたむ</summary>
        Public Sub Minimize()
            ' The guard keeps a second call from overwriting the stored height with the collapsed
            ' one.
            If m_Minimized Then Return
            m_ExpandedHeight = Me.Height
            m_Minimized = True
            ' Collapsed height is the label's bottom plus 4 pixels; a label at top 0 and 15 high
            ' gives 19.
            ChangeHeight(collapseBox.Bottom + 4)
        End Sub

        ''' <summary>折りたたむ前の高さに戻す</summary>
        Public Sub Maxmize()
            If Not m_Minimized Then Return
            m_Minimized = False
            ChangeHeight(m_ExpandedHeight)
        End Sub

        Private Sub ChangeHeight(ByVal height As Integer)
            ' The previous height is passed on so CollapsePanel can work out how far the rows
            ' below must move.
            Dim oldHeight As Integer = Me.Height
            Me.Height = height
            ShowCaption()
            Dim panel As CollapsePanel = TryCast(Me.Parent, CollapsePanel)
            ' Only a direct CollapsePanel parent rearranges its children; under any other parent
            ' the siblings stay where they are.
            If panel IsNot Nothing Then panel.ArrangeAfterResize(Me, oldHeight)
        End Sub

        Private Sub ShowCaption()
            collapseBox.Text = If(m_Minimized, "▶ ", "▼ ") & m_Caption
        End Sub

        Private Sub collapseBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles collapseBox.Click
            If m_Minimized Then
                Maxmize()
            Else
                Minimize()
            End If
        End Sub

        ''' <summary>見出しの高さの中ほどから下に枠を描く</summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Integer division puts the frame's top edge at the label's vertical middle; a label
            ' at top 0 and 15 high gives 7.
            Dim top As Integer = collapseBox.Top + collapseBox.Height \ 2
            ' Width and height are reduced by 1 so the right and bottom lines fall inside the
            ' client area.
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, top, Me.Width - 1, Me.Height - top - 1)
        End Sub

    End Class

End Namespace
