Namespace Controls

    ''' <summary>
    ''' DropDown に並べる項目（値と表示名）の一覧
    ''' </summary>
    ''' <remarks>値は VALUE_MEMBER 列、表示名は DISPLAY_MEMBER 列に入る。値 Nothing は DBNull になる。</remarks>
    Public Class DropDownItems
        Inherits DataTable

        Public Const VALUE_MEMBER As String = "VALUE_MEMBER"
        Public Const DISPLAY_MEMBER As String = "DISPLAY_MEMBER"

        Public Sub New()
            MyBase.New()
            ' Both columns are typed String, and DropDown binds to them by the names in
            ' VALUE_MEMBER and DISPLAY_MEMBER.
            Me.Columns.Add(VALUE_MEMBER, GetType(String))
            Me.Columns.Add(DISPLAY_MEMBER, GetType(String))
        End Sub

        ''' <summary>項目を末尾に加える</summary>
        Public Sub Add(ByVal value As Object, ByVal text As String)
            ' Nothing is stored as DBNull, which DropDown then returns as SelectedValue for that
            ' item; rows are added in call order.
            Me.Rows.Add(If(value Is Nothing, DBNull.Value, value), text)
        End Sub

    End Class

End Namespace
