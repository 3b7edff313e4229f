' Lets the user pick shipping-label settings: payment-type, registered-mail and weight radio
' buttons, plus an invoice-type dropdown. Load fills the dropdown from the print-settings table
' and registers the input controls in shared lookup collections keyed by data field name.
' SetInitData then copies a record's head values onto those controls, so Load must run before it
' for dropdown values to match.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class ucl420107H02P01V01_Value_02

    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skips the database query and control registration when the form designer hosts the
        ' control.
        If DesignMode Then Return

        Dim items As New DropDownItems '送り状種別
        ' A blank first entry lets "nothing selected" be a valid choice.
        items.Add(Nothing, String.Empty)
        Dim dt As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems()
        Dim sDtxt As String
        Dim sPrtNo As String
        For Each dr As DataRow In dt.Rows
            '送り状種別
            sPrtNo = Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim
            sDtxt = Core.ReplaceNullValueAsString(dr("report_type_nm"), String.Empty)
            items.Add(sPrtNo, sDtxt)
        Next
        cmbPrint_no.SetItems(items)
        ' A count of 2 means the blank entry plus exactly one real type, so that single type is
        ' preselected.
        If cmbPrint_no.Items.Count = 2 And cmbPrint_no.Enabled = True Then
            cmbPrint_no.SelectedIndex = 1
        End If

        dt.Dispose()

        ' Maps each head field name to the controls showing it, including their panels; for
        ' example field_yobi05 maps to the weight radio buttons.
        m_hsControl = New Hashtable
        m_hsControl("motochaku_sbt") = New List(Of Control) From {rdoMoto_sbt, rdoChaku_sbt, rdoDaibiki_sbt, pnlMotochaku_sbt}
        m_hsControl("kakitome_security_sbt") = New List(Of Control) From {rdoKakitome_security_sbt0, rdoKakitome_security_sbt2, pnlKakitome_security_sbt}
        m_hsControl("print_no") = New List(Of Control) From {cmbPrint_no}
        m_hsControl("songaiyosyo_amn") = New List(Of Control) From {txtSongaiyosyo_amn}
        m_hsControl("field_yobi05") = New List(Of Control) From {rdo_Jyuryo_sbt0, rdo_Jyuryo_sbt1, PnlJyuryo_sbt}

        ' Only the input controls are added here; the panels are left out.
        m_Controls.Add(rdoMoto_sbt)
        m_Controls.Add(rdoChaku_sbt)
        m_Controls.Add(rdoDaibiki_sbt)
        m_Controls.Add(rdoKakitome_security_sbt0)
        m_Controls.Add(rdoKakitome_security_sbt2)
        m_Controls.Add(txtSongaiyosyo_amn)
        m_Controls.Add(cmbPrint_no)
        m_Controls.Add(rdo_Jyuryo_sbt0)
        m_Controls.Add(rdo_Jyuryo_sbt1)
    End Sub

    ''' <summary>
    ''' 設定情報データのコントロールへの反映
    ''' </summary>
    ''' <param name="argData">Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData</param>
    ''' <returns>データが反映されたらTrue</returns>
    ''' <remarks></remarks>
    Public Function SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean
        Dim bRet As Boolean = False

        'RadioButtonの設定

        '元着払い
        If (argData.Head.motochaku_sbt IsNot Nothing) Then
            ' Values other than "0" or "1" change no radio button but still count as applied.
            If (argData.Head.motochaku_sbt = "0") Then
                rdoMoto_sbt.Checked = True
            End If
            If (argData.Head.motochaku_sbt = "1") Then
                rdoChaku_sbt.Checked = True
            End If
            bRet = True
        End If

        '代引
        If (argData.Head.daibiki_sbt IsNot Nothing) Then
            If (argData.Head.daibiki_sbt = "1") Then
                rdoDaibiki_sbt.Checked = True
            End If
            bRet = True
        End If

        '書留関連（加工品・重量の場合は設定しない）
        If (argData.Head.horei_sbt <> "2") AndAlso (argData.Head.field_yobi05 <> "1") AndAlso (argData.Head.kakitome_security_sbt IsNot Nothing) Then
            'このタイミングでラジオボタンの初期化を行う
            rdoKakitome_security_sbt0.Checked = True
            ' Because sbt0 was just checked, any value other than "0" or "2" leaves sbt0 selected.
            If argData.Head.kakitome_security_sbt = "0" Then
                rdoKakitome_security_sbt0.Checked = True
            ElseIf argData.Head.kakitome_security_sbt = "2" Then
                rdoKakitome_security_sbt2.Checked = True
            End If
            bRet = True
        End If

        'プルダウン設定
        '-送り状種別
        If (argData.Head.print_no IsNot Nothing) Then
            '値が空白の場合、強制的に一般化コードを設定する
            If (argData.Head.print_no.Trim.Equals(String.Empty)) Then
                ' A blank code selects the only real entry, but only if the current selection is
                ' none or the blank entry.
                If ((cmbPrint_no.SelectedIndex <= 0) And (cmbPrint_no.Items.Count = 2) And cmbPrint_no.Enabled = True) Then
                    cmbPrint_no.SelectedIndex = 1
                End If
            Else
                cmbPrint_no.SelectedValue = argData.Head.print_no.Trim
            End If
            bRet = True
        End If

        ' True if any of the four head fields was present, even when its value matched no control.
        Return bRet
    End Function

End Class
