''' <summary>
''' 420107M7015A
''' 出荷先連携
''' </summary>
''' <remarks></remarks>
Public Class ucl420107H02P01V01_Value_11
    INHERITS Z01I01V01.Controls.CollapseGroupBox

    ''' <summary>
    ''' When not in the designer, it registers the combo box in m_hsControl under
    ''' "saki_com_member_id", binds it to the member user list, and adds it to m_Controls.
    ''' </summary>
    Private Sub otodoke_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not Me.DesignMode Then
            'コントロール初期化
            Me.m_hsControl = New Hashtable
            Me.m_hsControl("saki_com_member_id") = New List(Of Control) From {cmbSaki_com_member_id}
            ' The table's VALUE_MEMBER column supplies SelectedValue, and DISPLAY_MEMBER supplies
            ' the visible text.
            cmbSaki_com_member_id.ValueMember = "VALUE_MEMBER"          '値
            cmbSaki_com_member_id.DisplayMember = "DISPLAY_MEMBER" 'テキスト

            Dim dt As DataTable = Z01I01V01.Entity.T070MemberHndlngPlcLnkageDic.GetMemberUserList()
            Dim dr As DataRow = dt.NewRow
            cmbSaki_com_member_id.DataSource = dt

            'コントロール
            m_Controls.Add(Me.cmbSaki_com_member_id)
        End If

    End Sub

    ''' <summary>
    ''' オーバーライドイベント：画面初期化用データ呼び込み用
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <remarks></remarks>
    Public Overloads Sub SetInitData(ByVal argData As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)

        ' A Nothing value leaves the current selection untouched; a blank or whitespace-only value
        ' selects "0", which matches only if the list holds that value.
        If argData.Head.saki_com_member_id IsNot Nothing Then
            If argData.Head.saki_com_member_id.Trim = "" Then
                Me.cmbSaki_com_member_id.SelectedValue = "0"
            Else
                Me.cmbSaki_com_member_id.SelectedValue = argData.Head.saki_com_member_id
            End If
        End If

    End Sub

End Class
