Namespace Controls

    ''' <summary>
    ''' CollapseGroupBox を縦に並べるパネル
    ''' </summary>
    ''' <remarks>
    ''' 部品の高さが変わると、その部品の段（同じ上端に並ぶ部品）より下にある部品を、
    ''' 段の高さが変わった分だけ上下に動かす。部品どうしの間隔はそのまま残る。
    ''' </remarks>
    Public Class CollapsePanel
        Inherits Panel

        ''' <summary>部品の高さが変わった後に、下の部品を詰める</summary>
        ''' <param name="child">高さが変わった部品</param>
        ''' <param name="oldHeight">変わる前の高さ</param>
        Public Sub ArrangeAfterResize(ByVal child As Control, ByVal oldHeight As Integer)
            ' Only controls sharing the child's Top form its row, and for the child its old height
            ' is used. Example: a child at 10 shrinking from 100 to 30 beside a 50-high sibling
            ' gives oldBottom 110, newBottom 60 and shift -50.
            Dim oldBottom As Integer = 0
            Dim newBottom As Integer = 0
            For Each ctrl As Control In Me.Controls
                If ctrl.Top <> child.Top Then Continue For
                oldBottom = Math.Max(oldBottom, ctrl.Top + If(ctrl Is child, oldHeight, ctrl.Height))
                newBottom = Math.Max(newBottom, ctrl.Bottom)
            Next
            Dim shift As Integer = newBottom - oldBottom
            If shift = 0 Then Return

            Me.SuspendLayout()
            For Each ctrl As Control In Me.Controls
                ' The row itself stays put because its Top is above oldBottom; every control
                ' starting at or below the old row bottom moves by shift.
                If ctrl.Top >= oldBottom Then ctrl.Top += shift
            Next
            Me.ResumeLayout()
        End Sub

    End Class

End Namespace
