' Shows a set product code with its looked-up name and a category dropdown that is usable only
' while a code is entered; SetView and ClearView resync both from the code box.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Public Class ucl420107H02P01V01_Value_15

#Region "イベント"
    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Skipped in the designer, where dropdown items and control maps are not needed.
        If Not Me.DesignMode Then
            'ドロップダウン設定
            Me.cmbSetshohin_kbn.SetItems()

            'サーバーIFのキー項目にNothingを持つコントロールを登録
            m_hsControl = New Hashtable
            ' The server item key maps to both the code text box and its lookup button.
            m_hsControl("setshohin_cd") = New List(Of Control) From {txtSetshohin_cd, btnSetshohin_cd}
            m_hsControl("setshohin_kbn") = New List(Of Control) From {cmbSetshohin_kbn}

            m_Controls.Add(txtSetshohin_cd)
            m_Controls.Add(cmbSetshohin_kbn)

        End If

    End Sub
#End Region

#Region "メソッド"
    Public Sub ClearView()

        'セット商品コードが未入力の場合は名称ラベル表示をクリアする
        If txtSetshohin_cd.Text.Trim = String.Empty Then
            lblSetshohin_nm.Text = String.Empty
        End If

    End Sub
    Public Sub SetView()

        If txtSetshohin_cd.Text.Trim = String.Empty Then
            cmbSetshohin_kbn.Enabled = False
            ' A blank code never keeps a category selected.
            cmbSetshohin_kbn.SelectedIndex = -1
        Else
            cmbSetshohin_kbn.Enabled = True
            If cmbSetshohin_kbn.SelectedIndex = -1 Then
                ' A non-blank code always gets a category, defaulting to the first item.
                cmbSetshohin_kbn.SelectedIndex = 0
            End If
        End If
    End Sub

    Public Sub SetInitData(ByVal argData As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' A Nothing code leaves the box and label untouched.
        If argData.Head.setshohin_cd IsNot Nothing Then
            txtSetshohin_cd.Text = argData.Head.setshohin_cd
            lblSetshohin_nm.Text = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070GrpPdtMst.GetSetShohinNm(txtSetshohin_cd.Text)
        End If
    End Sub

#End Region

End Class
