' A user control for entering a shipping destination member and a pickup date. On load outside the
' designer, it fills the shared m_hsControl and m_Controls fields and binds the destination combo
' box to the member user list. The date button fills the date text box from a dialog. SetInitData
' then preselects the destination from loaded head data, so it assumes the combo box is already
' bound.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z02I01V01

Public Class ucl420107H02P01V01_Value_11_01

#Region "初期化処理"

    '------------------------------------------------------------------------------
    ' 機能      : コンストラクタ
    ' 返り値    : --
    ' 機能説明  : 
    ' 備考      : 
    '------------------------------------------------------------------------------
    Public Sub New()

        InitializeComponent()
    End Sub
#End Region

#Region "ロード処理"

    '------------------------------------------------------------------------------
    ' 機能      : ロード処理
    ' 返り値    : --
    ' 機能説明  : 
    ' 備考      : 
    '------------------------------------------------------------------------------
    Private Sub otodoke_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Skips the data lookup and the field setup while the control is hosted in the designer.
        If Not DesignMode Then
            ''コントロール名と項目IDの変換辞書作成
            m_hsControl = New Hashtable
            ' Each item ID maps to a list, so one ID can stand for several controls; "syuka_ymd"
            ' covers both radio buttons, the text box, the button and the panel.
            m_hsControl("saki_com_member_id") = New List(Of Control) From {cmbSaki_com_member_id}         '出荷先会員ID
            m_hsControl("syuka_kibou_kbn") = New List(Of Control) From {chkSyuka_kibou_kbn}
            m_hsControl("syuka_ymd") = New List(Of Control) From {rdoSyuka_zon_kbn1, rdoSyuka_zon_kbn2, txtSyuka_ymd, btnSyuka_ymd, PnlSyuka_zon_kbn}     '集荷希望日
            '" DropDownのプロパティ設定を行う
            cmbSaki_com_member_id.ValueMember = "VALUE_MEMBER"
            ' These column names must match the columns of the table returned below.
            cmbSaki_com_member_id.DisplayMember = "DISPLAY_MEMBER"

            Dim DtCntl1 As DataTable = T070MemberHndlngPlcLnkageDic.GetMemberUserList()
            Dim Dr1 As DataRow = DtCntl1.NewRow
            cmbSaki_com_member_id.DataSource = DtCntl1

            ' Only these five input controls are added; the date button and the panel are not.
            m_Controls.Add(cmbSaki_com_member_id)
            m_Controls.Add(chkSyuka_kibou_kbn)
            m_Controls.Add(txtSyuka_ymd)
            m_Controls.Add(rdoSyuka_zon_kbn1)
            m_Controls.Add(rdoSyuka_zon_kbn2)

        End If

    End Sub
#End Region

#Region "集荷希望日ボタン押下処理"
    Private Sub btnSyuka_ymd_Click(sender As System.Object, e As System.EventArgs) Handles btnSyuka_ymd.Click

        Using Frm As New SubDateForm
            ' ダイアログを表示する
            If Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The text box is changed only when the dialog returns OK, so a cancel keeps the
                ' previous date.
                txtSyuka_ymd.Value = Frm.SelectDate
            End If
        End Using

    End Sub

#End Region


#Region "初期値設定"

    '------------------------------------------------------------------------------
    ' 機能      : 初期値設定用処理
    ' 返り値    : --
    ' 機能説明  : --
    ' 備考      : 
    '------------------------------------------------------------------------------
    Public Sub SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)

        '出荷先会員ID＋PCID＋USERID
        If argData.Head.saki_com_member_id Is Nothing = False AndAlso argData.Head.saki_com_member_id.Trim <> "" Then
            ' The key joins member, PC and user IDs with commas, so "M1","P2","U3" becomes
            ' "M1,P2,U3"; VALUE_MEMBER values must use this same form.
            cmbSaki_com_member_id.SelectedValue = argData.Head.saki_com_member_id + "," + argData.Head.saki_com_pc_id + "," + argData.Head.saki_login_user_id
        End If

    End Sub
#End Region

End Class
