Namespace Controls

    ''' <summary>
    ''' 選択用コンボボックス
    ''' </summary>
    ''' <remarks>
    ''' SetItems は DropDownItems を並べるか、KBN_NAME のコード一覧（コードマスタ T070CodMst）を並べる。
    ''' コード一覧の値は code_no（前後の空白を除く）、表示名は code_nm。
    ''' フォーカスを得ると背景を FocusColor にし、失うと BgColor に戻す。
    ''' </remarks>
    Public Class DropDown
        Inherits ComboBox
        Implements IControlEx

        ''' <summary>
        ''' Fixed per instance as a new GUID in the "N" format, so every DropDown has its own Id.
        ''' </summary>
        Private ReadOnly m_Id As String = Guid.NewGuid().ToString("N")
        Private m_Group As GroupKey = GroupKey.None
        Private m_GuideText As String
        Private m_CanCustomilze As Boolean = True
        Private m_IsRequired As Boolean
        ''' <summary>
        ''' Color.Empty means OnEnter and OnLeave leave BackColor unchanged.
        ''' </summary>
        Private m_BgColor As Color = Color.Empty
        Private m_FocusColor As Color = Color.Empty
        Private m_KBN_NAME As String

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

        ''' <summary>値（選択中の項目の値）。Nothing・DBNull を入れると未選択、一覧にない値も未選択になる</summary>
        Public Property Value() As Object Implements IControlEx.Value
            Get
                ' With a list built by SetItems this is the VALUE_MEMBER text, DBNull for an item
                ' added with Nothing, or Nothing when no item is selected.
                Return Me.SelectedValue
            End Get
            Set(ByVal value As Object)
                ' Without a DataSource there is nothing to match the value against, so the
                ' selection is simply cleared.
                If value Is Nothing OrElse IsDBNull(value) OrElse Me.DataSource Is Nothing Then
                    Me.SelectedIndex = -1
                Else
                    Me.SelectedValue = value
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

        ''' <summary>画面の設定で入力可否を切り替えてよいか</summary>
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

        ''' <summary>SetItems・SetItems_SysCodSort が読むコード一覧の区分名（例 "敬称区分"）</summary>
        Public Property KBN_NAME() As String
            Get
                Return m_KBN_NAME
            End Get
            Set(ByVal value As String)
                m_KBN_NAME = value
            End Set
        End Property

        ''' <summary>KBN_NAME のコード一覧を並べる</summary>
        Public Sub SetItems()
            ' An empty condition means every code in the list is shown.
            SetItems(False, String.Empty)
        End Sub

        ''' <summary>KBN_NAME のコード一覧を並べる</summary>
        ''' <param name="addBlank">True なら先頭に空の項目（値は空文字）を置く</param>
        Public Sub SetItems(ByVal addBlank As Boolean)
            SetItems(addBlank, String.Empty)
        End Sub

        ''' <summary>KBN_NAME のコード一覧を並べる</summary>
        ''' <param name="addBlank">True なら先頭に空の項目（値は空文字）を置く</param>
        ''' <param name="condition">絞り込みの条件（例 "AND code_no IN ('0', '6')"。code_no・code_nm で書く）</param>
        Public Sub SetItems(ByVal addBlank As Boolean, ByVal condition As String)
            Dim table As DataTable = Nothing
            ' When KBN_NAME is empty no lookup is made and table stays Nothing, so the list holds
            ' only the blank item when addBlank is True, otherwise nothing.
            If Not String.IsNullOrEmpty(m_KBN_NAME) Then table = Entity.T070CodMst.GetCodeList(m_KBN_NAME)
            SetCodeItems(table, addBlank, condition)
        End Sub

        ''' <summary>KBN_NAME のコード一覧を、コードマスタの並び順（GetCodeListSort）で並べる</summary>
        ''' <param name="addBlank">True なら先頭に空の項目（値は空文字）を置く</param>
        ''' <param name="condition">絞り込みの条件（SetItems と同じ）</param>
        Public Sub SetItems_SysCodSort(ByVal addBlank As Boolean, ByVal condition As String)
            Dim table As DataTable = Nothing
            ' Same as SetItems except the rows come from GetCodeListSort, so the order follows the
            ' code master's sort order.
            If Not String.IsNullOrEmpty(m_KBN_NAME) Then table = Entity.T070CodMst.GetCodeListSort(m_KBN_NAME)
            SetCodeItems(table, addBlank, condition)
        End Sub

        ''' <summary>項目を並べる（先頭の項目が選ばれた状態になる）</summary>
        Public Sub SetItems(ByVal items As DropDownItems)
            ' Clearing DataSource first lets DisplayMember and ValueMember be set without being
            ' checked against the previous list's columns.
            Me.DataSource = Nothing
            Me.DisplayMember = DropDownItems.DISPLAY_MEMBER
            Me.ValueMember = DropDownItems.VALUE_MEMBER
            ' Binding a non-empty list selects its first row, which is the blank item when
            ' addBlank was used.
            Me.DataSource = items
        End Sub

        ''' <summary>コード一覧（code_no・code_nm）から項目を作って並べる</summary>
        Private Sub SetCodeItems(ByVal table As DataTable, ByVal addBlank As Boolean, ByVal condition As String)
            ' Rows are copied into a fixed two-column table so the filter can only name code_no
            ' and code_nm, whatever other columns the source has.
            Dim codes As New DataTable
            codes.Columns.Add("code_no", GetType(String))
            codes.Columns.Add("code_nm", GetType(String))
            If table IsNot Nothing Then
                For Each row As DataRow In table.Rows
                    ' ToText turns DBNull into an empty string, and code_no is trimmed so a padded
                    ' value such as "6  " matches a condition like IN ('6').
                    codes.Rows.Add(ToText(row("code_no")).Trim(), ToText(row("code_nm")))
                Next
            End If

            Dim filter As String = If(condition, String.Empty).Trim()
            ' DataTable.Select takes a bare expression, so a leading "AND " is dropped: "AND
            ' code_no IN ('0', '6')" becomes "code_no IN ('0', '6')"; an empty or Nothing
            ' condition becomes an empty filter, which selects every row.
            If filter.StartsWith("AND ", StringComparison.OrdinalIgnoreCase) Then filter = filter.Substring(4)

            Dim items As New DropDownItems
            ' The blank item is added before filtering, so the condition never removes it.
            If addBlank Then items.Add(String.Empty, String.Empty)
            ' No sort is passed and codes has no primary key, so rows keep the order in which they
            ' were copied from the source table.
            For Each row As DataRow In codes.Select(filter)
                items.Add(row("code_no"), CStr(row("code_nm")))
            Next
            SetItems(items)
        End Sub

        Private Shared Function ToText(ByVal value As Object) As String
            ' Nothing and DBNull become empty strings so Trim and the string columns never see a
            ' null.
            If value Is Nothing OrElse IsDBNull(value) Then Return String.Empty
            Return value.ToString()
        End Function

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' The base OnEnter runs after the colour change, so Enter handlers already see the
            ' focus colour.
            If Not m_FocusColor.IsEmpty Then Me.BackColor = m_FocusColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' Likewise on leaving: BgColor, when set, is restored before Leave handlers run.
            If Not m_BgColor.IsEmpty Then Me.BackColor = m_BgColor
            MyBase.OnLeave(e)
        End Sub

    End Class

End Namespace
