' Shows a group code and its looked-up name: the load handler registers the code controls in
' m_hsControl and m_Controls, SetInitData fills them from the data's Head, and ClearView blanks
' the name when no code is typed.
#Region "インポート定義"

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070GrpDlivryPlcMst
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Base

#End Region

Partial Public Class ucl420107H02P01V01_Value_14

#Region "初期処理定義"

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>なし</remarks>
    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registration is skipped in the designer, so the control tables stay unset there.
        If Not DesignMode Then
            ' コントロールハッシュの定義
            m_hsControl = New Hashtable
            m_hsControl("todoke_group_cd") = New List(Of Control) From {txtTodoke_group_cd, btnTodoke_group_cd}
            m_Controls.Add(txtTodoke_group_cd)
        End If
    End Sub

#End Region

#Region "表示処理定義"

    ''' <summary>入力されていない場合はラベル値を初期する</summary>
    ''' <remarks>なし</remarks>
    Public Sub ClearView()
        ' A code of only whitespace counts as empty; a typed code leaves the label as it is.
        If txtTodoke_group_cd.Text.Trim = String.Empty Then
            lblTodoke_group_nm.Text = String.Empty
        End If
    End Sub

#End Region

#Region "伝票データクラスセット処理"

    ''' <summary>
    ''' 伝票データクラスのフォーム設定処理
    ''' </summary>
    ''' <param name="argData">帳票出力データクラス</param>
    ''' <returns>成功した場合、「True」</returns>
    ''' <remarks>なし</remarks>
    Public Function SetInitData(ByVal argData As T070DpcPlnTrxData) As Boolean

        Dim ret As Boolean = False
        ' Only Nothing is rejected: an empty string is still copied and the function returns True.
        If argData.Head.todoke_group_cd IsNot Nothing Then '空でない場合

            txtTodoke_group_cd.Text = argData.Head.todoke_group_cd
            lblTodoke_group_nm.Text = GetTodokeGroupNm(txtTodoke_group_cd.Text)
            ret = True
        End If
        Return ret
    End Function

#End Region

End Class
