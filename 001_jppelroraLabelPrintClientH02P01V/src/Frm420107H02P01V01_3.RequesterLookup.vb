' Opens the customer master list in mode "1" (mail items), and on OK copies the chosen row into
' the detail panel, passes its kiji1 and kiji2 to service.SetKiji, then picks the cursor field
' from field4 of the T070SysControl row.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm

    ''' <summary>依頼顧客マスタ帳票出力(郵便物)ボタン押下</summary>
    Private Sub btnGoirai_kokyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' 顧客マスタ参照
        Dim frm As SubCliMstForm
        ' prod is read only after showSubDialog returns OK.
        Dim prod As Entity.T070CliMst.ProductRow

        '顧客マスタ一覧画面(SubCliMst)の起動。
        '[入力パラメータ]
        'mode="1" (郵便物一覧表示)
        frm = New SubCliMstForm("1")
        If frm.showSubDialog(prod) = Windows.Forms.DialogResult.OK Then    ' 顧客マスタから明細を選択して　OK

            ' 明細部に選択された顧客データをセット
            Ucl420107H02P01V01_Value_051.SetKokyakuData(prod)
            'T070CliMstの記事1,2を取得し、管外ダイレクトキーに格納
            service.SetKiji(prod.kiji1, prod.kiji2)
            'T070SysControlを検索、該当レコードによりカーソル位置を決める。
            Dim sysCtlRow As DataRow = Entity.T070SysControl.FindByPrimaryKey()
            ' When no T070SysControl row is found, the cursor is left where it was.
            If sysCtlRow IsNot Nothing Then
                ' Only "1" sends the cursor to the requester phone field; any other value, for
                ' example "0", goes to txtKiji1_nm.
                If DBHelper.GetString(sysCtlRow.Item("field4")) <> "1" Then
                    '品名１カーソルにセット
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                Else
                    '依頼顧客電番カーソルにセット
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_tel, 2)
                End If
            End If

        End If

    End Sub

End Class
