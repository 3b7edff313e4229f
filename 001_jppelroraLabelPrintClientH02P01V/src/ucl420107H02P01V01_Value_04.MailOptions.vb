' Keeps the post-office-hold mail radio buttons consistent with the delivery and redelivery mail
' radio buttons, and fills the delivery-address fields from a shipment record. The two
' CheckedChanged handlers share one rule, read from the login user row: when post-office hold is
' ticked and its mail option is "0", choosing "1" for delivery or redelivery mail locks the
' hold-mail pair on "0". Clearing both of those options unlocks the pair again. SetInitData writes
' into these same controls, so its radio assignments raise the handlers while the record is still
' loading.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports System.Windows.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Partial Public Class ucl420107H02P01V01_Value_04
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

#Region "制御処理"
    ''' ----------------------------------------------------------
    ''' <summary>
    '''     新配達希望日　ラジオボタン変更処理（動的制御）</summary>
    ''' <remarks>
    '''     新配達希望日を変更した場合に発生するイベント</remarks>
    ''' ----------------------------------------------------------
    Private Sub rdoTodoke_haitatsumail_kbn1_CheckedChanged(ByVal sender As System.Object, _
                                                           ByVal e As System.EventArgs) _
                        Handles rdoTodoke_haitatsumail_kbn1.CheckedChanged

        ' In this mode the handler does nothing, so the hold-mail controls keep whatever enabled
        ' and checked state they already have. The redelivery handler below has no such check.
        If YuMailMatomeMode Then Return

        ' The handler also runs in the designer, where the login user lookup should not be
        ' reached, so all the work sits inside this check.
        If Not (Me.DesignMode) Then
            Dim usrLinRow As DataRow
            usrLinRow = Entity.T070UsrLinMst.FindByPrimaryKey()
            Dim kyokudome_mail_kbn As String

            ' When the user row is present, its kyokudome_mail_kbn can stop the handler early.
            ' When no row is found, the Else branch applies the same locking rule with no setting
            ' to consult.
            If usrLinRow IsNot Nothing Then
                '-- ログインユーザー情報取得
                kyokudome_mail_kbn = DBHelper.GetString(usrLinRow("kyokudome_mail_kbn"))

                '局留メール区分が"0"(送信しない)なら fn終了
                If kyokudome_mail_kbn = "0" Then
                    ' With the setting "0", the hold-mail controls are left untouched, whatever
                    ' the delivery options are.
                    Return
                End If

                If chkTodoke_kyokudome_kbn.Checked Then

                    ' The rule only applies while the hold-mail option is on "0". If "1" is
                    ' selected, nothing changes. Because the lock below forces "0", a locked pair
                    ' still passes this test later and can be unlocked.
                    If rdoTodoke_kyokudomemail_kbn0.Checked Then

                        ' CheckedChanged fires on this radio both when it gains and when it loses
                        ' its check. The current state of both "1" buttons therefore decides the
                        ' branch. For example, redelivery "1" with delivery "0" still locks.
                        If rdoTodoke_haitatsumail_kbn1.Checked Or _
                            rdoTodoke_saihaitatsumail_kbn1.Checked Then

                            rdoTodoke_kyokudomemail_kbn1.Enabled = False
                            rdoTodoke_kyokudomemail_kbn0.Enabled = False
                            lblTodoke_kyokudomemail_kbn.Enabled = False
                            ' The pair is disabled first and then forced to "0", so the user
                            ' cannot pick "1" while either mail option is "1".
                            rdoTodoke_kyokudomemail_kbn0.Checked = True

                        Else
                            ' Both mail options are now off "1", so the hold-mail pair and its
                            ' label become selectable again.
                            rdoTodoke_kyokudomemail_kbn1.Enabled = True
                            rdoTodoke_kyokudomemail_kbn0.Enabled = True
                            lblTodoke_kyokudomemail_kbn.Enabled = True

                        End If
                    End If
                End If
            Else

                '局留メール区分設定無しの場合

                '局留希望にチェックが入ってて局留の文字列"0"が選択されている状態なら
                If chkTodoke_kyokudome_kbn.Checked Then
                    ' Same rule as the found-row branch, applied when the login user has no
                    ' setting row.
                    If rdoTodoke_kyokudomemail_kbn0.Checked Then

                        If rdoTodoke_haitatsumail_kbn1.Checked Or _
                            rdoTodoke_saihaitatsumail_kbn1.Checked Then

                            rdoTodoke_kyokudomemail_kbn1.Enabled = False
                            rdoTodoke_kyokudomemail_kbn0.Enabled = False
                            lblTodoke_kyokudomemail_kbn.Enabled = False
                            rdoTodoke_kyokudomemail_kbn0.Checked = True

                        Else
                            rdoTodoke_kyokudomemail_kbn1.Enabled = True
                            rdoTodoke_kyokudomemail_kbn0.Enabled = True
                            lblTodoke_kyokudomemail_kbn.Enabled = True

                        End If
                    End If

                End If
            End If
        End If

    End Sub

    ''' ----------------------------------------------------------
    ''' <summary>
    '''     再配達希望日　ラジオボタン変更処理</summary>
    ''' <remarks>
    '''     再配達希望日を変更した場合に発生するイベント</remarks>
    ''' ----------------------------------------------------------
    Private Sub rdoTodoke_saihaitatsumail_kbn1_CheckedChanged(ByVal sender As System.Object, _
                                                              ByVal e As System.EventArgs) _
                        Handles rdoTodoke_saihaitatsumail_kbn1.CheckedChanged

        ' The redelivery handler runs the same steps as the delivery handler, so either radio
        ' changing re-evaluates the lock using both states.
        If Not (Me.DesignMode) Then
            Dim usrLinRow As DataRow
            usrLinRow = Entity.T070UsrLinMst.FindByPrimaryKey()
            Dim kyokudome_mail_kbn As String

            ' A setting of "0" ends the handler here, exactly as in the delivery handler.
            If usrLinRow IsNot Nothing Then
                '-- ログインユーザー情報取得
                kyokudome_mail_kbn = DBHelper.GetString(usrLinRow("kyokudome_mail_kbn"))

                '局留メール区分が"0"(送信しない)なら fn終了
                If kyokudome_mail_kbn = "0" Then
                    Return
                End If

                If chkTodoke_kyokudome_kbn.Checked Then

                    If rdoTodoke_kyokudomemail_kbn0.Checked Then

                        If rdoTodoke_haitatsumail_kbn1.Checked Or _
                            rdoTodoke_saihaitatsumail_kbn1.Checked Then

                            rdoTodoke_kyokudomemail_kbn1.Enabled = False
                            rdoTodoke_kyokudomemail_kbn0.Enabled = False
                            lblTodoke_kyokudomemail_kbn.Enabled = False
                            rdoTodoke_kyokudomemail_kbn0.Checked = True

                        Else
                            rdoTodoke_kyokudomemail_kbn1.Enabled = True
                            rdoTodoke_kyokudomemail_kbn0.Enabled = True
                            lblTodoke_kyokudomemail_kbn.Enabled = True

                        End If
                    End If
                End If
            Else

                '局留メール区分設定無しの場合

                '局留希望にチェックが入ってて局留の文字列"0"が選択されている状態なら
                If chkTodoke_kyokudome_kbn.Checked Then
                    If rdoTodoke_kyokudomemail_kbn0.Checked Then

                        If rdoTodoke_haitatsumail_kbn1.Checked Or _
                            rdoTodoke_saihaitatsumail_kbn1.Checked Then

                            rdoTodoke_kyokudomemail_kbn1.Enabled = False
                            rdoTodoke_kyokudomemail_kbn0.Enabled = False
                            lblTodoke_kyokudomemail_kbn.Enabled = False
                            rdoTodoke_kyokudomemail_kbn0.Checked = True

                        Else
                            rdoTodoke_kyokudomemail_kbn1.Enabled = True
                            rdoTodoke_kyokudomemail_kbn0.Enabled = True
                            lblTodoke_kyokudomemail_kbn.Enabled = True

                        End If
                    End If

                End If
            End If
        End If
    End Sub
#End Region

#Region "データ導入処理"

    ''' <summary>
    '''   コントロール初期表示メソッド
    ''' </summary>
    ''' <param name="argData">導入データ</param>
    ''' <returns>True:データ設定の為表示時フラグをセットする / False:データ設定は無し</returns>
    ''' <remarks>ユーザコントロールのデータ導入処理</remarks>
    Public Function SetInitData(ByVal argData As _
                                Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean

        ' The result becomes True as soon as any single field is non-null. It stays False only
        ' when every field checked below is Nothing. Nothing leaves the matching control unchanged
        ' rather than clearing it.
        Dim result As Boolean = False

        ''お届け先
        If argData.Head.todoke_kokyaku1_nm IsNot Nothing Then
            txtTodoke_kokyaku1_nm.Text = argData.Head.todoke_kokyaku1_nm
            result = True
        End If

        If argData.Head.todoke_kokyaku2_nm IsNot Nothing Then
            txtTodoke_kokyaku2_nm.Text = argData.Head.todoke_kokyaku2_nm
            result = True
        End If

        If argData.Head.todoke_keisho_kbn IsNot Nothing Then
            ' A blank or space-only title code, such as "  ", trims to "" and selects the combo
            ' entry "0". Any other value is passed to SelectedValue as it stands.
            If argData.Head.todoke_keisho_kbn.Trim() = "" Then
                cmbTodoke_keisho_kbn.SelectedValue = "0"
            Else
                cmbTodoke_keisho_kbn.SelectedValue = argData.Head.todoke_keisho_kbn
            End If
            result = True
        End If

        If argData.Head.todoke_kokyaku_adr1 IsNot Nothing Then
            txtTodoke_kokyaku_adr1.Text = argData.Head.todoke_kokyaku_adr1
            result = True
        End If
        If argData.Head.todoke_kokyaku_adr2 IsNot Nothing Then
            txtTodoke_kokyaku_adr2.Text = argData.Head.todoke_kokyaku_adr2
            result = True
        End If
        If argData.Head.todoke_kokyaku_adr3 IsNot Nothing Then
            txtTodoke_kokyaku_adr3.Text = argData.Head.todoke_kokyaku_adr3
            result = True
        End If
        If argData.Head.todoke_kokyaku_tel IsNot Nothing Then
            txtTodoke_kokyaku_tel.Text = argData.Head.todoke_kokyaku_tel
            result = True
        End If
        If argData.Head.todoke_kokyaku_zip IsNot Nothing Then
            txtTodoke_kokyaku_zip.Text = argData.Head.todoke_kokyaku_zip
            result = True
        End If
        If argData.Head.todoke_mail1_adr IsNot Nothing Then
            txtTodoke_mail1_adr.Text = argData.Head.todoke_mail1_adr
            result = True
        End If
        If argData.Head.todoke_kokyaku_key_cd IsNot Nothing Then
            txtTodoke_kokyaku_key_cd.Text = argData.Head.todoke_kokyaku_key_cd
            result = True
        End If

        ' Only "1" checks the "1" button. Any other non-null value, such as "0" or "", checks the
        ' "0" button. Checking either button in this group raises the delivery handler above.
        If argData.Head.todoke_haitatsumail_kbn IsNot Nothing Then
            If argData.Head.todoke_haitatsumail_kbn = "1" Then
                rdoTodoke_haitatsumail_kbn1.Checked = True
            Else
                rdoTodoke_haitatsumail_kbn0.Checked = True
            End If
            result = True
        End If
        ' Setting these buttons raises the redelivery handler. It reads the hold checkbox and the
        ' hold-mail buttons as they are before those two are assigned further down.
        If argData.Head.todoke_saihaitatsumail_kbn IsNot Nothing Then
            If argData.Head.todoke_saihaitatsumail_kbn = "1" Then
                rdoTodoke_saihaitatsumail_kbn1.Checked = True
            Else
                rdoTodoke_saihaitatsumail_kbn0.Checked = True
            End If
            result = True
        End If
        ' Assigned after both mail groups, so this value replaces any "0" that the handlers forced
        ' while those groups were being set.
        If argData.Head.todoke_kyokudomemail_kbn IsNot Nothing Then
            If argData.Head.todoke_kyokudomemail_kbn = "1" Then
                rdoTodoke_kyokudomemail_kbn1.Checked = True
            Else
                rdoTodoke_kyokudomemail_kbn0.Checked = True
            End If
            result = True
        End If
        ' The hold checkbox is assigned last. No handler in this file reacts to it, so the lock is
        ' not re-evaluated after this assignment.
        If argData.Head.todoke_kyokudome_kbn IsNot Nothing Then
            If argData.Head.todoke_kyokudome_kbn = "1" Then
                chkTodoke_kyokudome_kbn.Checked = True
            Else
                chkTodoke_kyokudome_kbn.Checked = False
            End If
            result = True
        End If

        ' Callers use True to tell that the record supplied at least one value for this group.
        Return result
    End Function

#End Region

End Class
