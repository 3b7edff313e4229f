' Runs only at runtime: loads a member user table into a combo box and registers that combo box in
' both the keyed table and the inherited control list.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Public Class ucl420107H02P01V01_Value_10
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub


    ''' <summary>
    ''' Loadイベント　項目の初期設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub otodoke_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The designer also raises Load, so this check keeps the data lookup and registration out
        ' of design view.
        If Me.DesignMode = False Then
            'コントロールを配列に追加
            m_hsControl = New Hashtable()

            '-----20120215 コントロール追加
            m_hsControl("moto_commember_id") = New List(Of Control)(New Control() {cmbMoto_commember_id})
            '出荷元会員情報作成時、会員ユーザーコード、会員ユーザー名称を表示する 任意ガイド対応
            cmbMoto_commember_id.ValueMember = "VALUE_MEMBER"
            ' The table from GetMotoMemberUserList must contain VALUE_MEMBER and DISPLAY_MEMBER
            ' columns, or the binding below cannot resolve these names.
            cmbMoto_commember_id.DisplayMember = "DISPLAY_MEMBER"
            Dim dtMemberMoto As DataTable = T070MemberHndlngPlcLnkageDic.GetMotoMemberUserList()
            Dim row = dtMemberMoto.NewRow()
            cmbMoto_commember_id.DataSource = dtMemberMoto
            '------------
            'コントロールを配列に追加
            m_Controls.Add(cmbMoto_commember_id)
        End If
    End Sub
End Class
