' Moves shipping-label data between a product master row, the form's user-control panels and the
' service's stored records. InitShohinNm copies product flags and codes into checkboxes, radio
' buttons and the size combo, and respects each control's Enabled state. InsertData and UpdateData
' gather form data into tempData with GetData(…, 1) and save it. Afterwards they keep the parcel
' count as text in yuso_kosu and refill compareRow with GetData(…, 2). The JIS accessors and the
' fee setters read and write compareRow.Head. When m_Conveni is set, SetConveniEnabled disables
' most input controls.
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constant
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Priralor
Imports jp.pelrora.LabelPrintClient.P01P01V02.API
Imports jp.pelrora.LabelPrintClient.H02P01V01.UIControl
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.P01P01V02.BLL
Imports Byd.Connection

Partial Public Class Svc420107H02P01V01_1
    Inherits ServiceBase

    ''' <summary>
    ''' 初期表示（商品名）
    ''' </summary>
    ''' <param name="productRow">表示内容</param>
    Public Sub InitShohinNm(ByVal productRow As T070PdtMst.ProductRow)
        ' ucl02 is panel 071, which holds the handling checkboxes, the size combo and the horei
        ' radio buttons that are written below.
        Dim ucl02 = Me.m_form.Ucl420107H02P01V01_Value_071
        ' Each handling flag follows the same rule. A blank value leaves the checkbox as it was,
        ' "1" checks it only when the control is enabled, and any other value unchecks it. For
        ' example, binrui_kbn = "1" with chkBinrui_Kbn disabled ends up unchecked.
        If DBHelper.GetString(productRow.binrui_kbn).Trim = "" Then

        ElseIf DBHelper.GetString(productRow.binrui_kbn) = "1" Then
            ' A disabled checkbox is forced off, so a "1" is never shown as checked on a control
            ' the user cannot change.
            If ucl02.chkBinrui_Kbn.Enabled = True Then

                ucl02.chkBinrui_Kbn.Checked = True
            Else
                ucl02.chkBinrui_Kbn.Checked = False
            End If
        Else
            ucl02.chkBinrui_Kbn.Checked = False
        End If

        ' namamono_kbn uses the same blank / "1" / other rule as binrui_kbn.
        If DBHelper.GetString(productRow.namamono_kbn).Trim = "" Then

        ElseIf DBHelper.GetString(productRow.namamono_kbn) = "1" Then
            If ucl02.chkNamamono_Kbn.Enabled = True Then

                ucl02.chkNamamono_Kbn.Checked = True
            Else
                ucl02.chkNamamono_Kbn.Checked = False
            End If
        Else
            ucl02.chkNamamono_Kbn.Checked = False
        End If

        ' sakasama_ng_kbn uses the same blank / "1" / other rule.
        If DBHelper.GetString(productRow.sakasama_ng_kbn).Trim = "" Then

        ElseIf DBHelper.GetString(productRow.sakasama_ng_kbn) = "1" Then
            If ucl02.chkSakasama_Ng_Kbn.Enabled = True Then

                ucl02.chkSakasama_Ng_Kbn.Checked = True
            Else
                ucl02.chkSakasama_Ng_Kbn.Checked = False
            End If
        Else
            ucl02.chkSakasama_Ng_Kbn.Checked = False
        End If

        ' shitadumi_ng_kbn uses the same blank / "1" / other rule.
        If DBHelper.GetString(productRow.shitadumi_ng_kbn).Trim = "" Then

        ElseIf DBHelper.GetString(productRow.shitadumi_ng_kbn) = "1" Then
            If ucl02.chkShitadumi_Ng_Kbn.Enabled = True Then

                ucl02.chkShitadumi_Ng_Kbn.Checked = True
            Else
                ucl02.chkShitadumi_Ng_Kbn.Checked = False
            End If
        Else
            ucl02.chkShitadumi_Ng_Kbn.Checked = False
        End If

        ' waremono_kbn uses the same blank / "1" / other rule.
        If DBHelper.GetString(productRow.waremono_kbn).Trim = "" Then

        ElseIf DBHelper.GetString(productRow.waremono_kbn) = "1" Then
            If ucl02.chkWaremono_Kbn.Enabled = True Then

                ucl02.chkWaremono_Kbn.Checked = True
            Else
                ucl02.chkWaremono_Kbn.Checked = False
            End If
        Else
            ucl02.chkWaremono_Kbn.Checked = False
        End If

        ' horei_sbt is applied only while rdo_Jyuryo_sbt0 on panel 021 is checked; otherwise the
        ' horei radios keep their current state. The values "0", "1" and "2" select the matching
        ' radio. Any other value, including blank, selects none.
        If Me.m_form.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt0.Checked = True Then

            If DBHelper.GetString(productRow.horei_sbt) = "0" Then
                ucl02.rdoHorei_sbt0.Checked = True
            End If

            If DBHelper.GetString(productRow.horei_sbt) = "1" Then
                ' If the radio for "1" or "2" is disabled, selection falls back to rdoHorei_sbt0,
                ' so a disabled option is never left selected.
                If ucl02.rdoHorei_sbt1.Enabled = True Then
                    ucl02.rdoHorei_sbt1.Checked = True
                Else
                    ucl02.rdoHorei_sbt0.Checked = True
                End If
            End If

            If DBHelper.GetString(productRow.horei_sbt) = "2" Then
                If ucl02.rdoHorei_sbt2.Enabled = True Then
                    ucl02.rdoHorei_sbt2.Checked = True
                Else
                    ucl02.rdoHorei_sbt0.Checked = True
                End If
            End If
        End If

        ' When the combo is disabled it is cleared instead of taking size_kbn, so a size is not
        ' kept on a control the user cannot change.
        If ucl02.cmbSize_kbn.Enabled = True Then
            ucl02.cmbSize_kbn.SelectedValue = DBHelper.GetString(productRow.size_kbn)
        Else
            ucl02.cmbSize_kbn.SelectedValue = String.Empty
        End If

        ' The same rdo_Jyuryo_sbt0 condition gates the kakitome_security_sbt mapping. Despite its
        ' name, ucl03 here is panel 021. "0" selects rdoMoto_sbt with rdoKakitome_security_sbt0,
        ' "1" selects rdoKakitome_security_sbt0 with rdoDaibiki_sbt, and "2" selects
        ' rdoKakitome_security_sbt2 with rdoDaibiki_sbt.
        If Me.m_form.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt0.Checked = True Then
            Dim ucl03 = Me.m_form.Ucl420107H02P01V01_Value_021
            If DBHelper.GetString(productRow.kakitome_security_sbt) = "0" Then
                ucl03.rdoMoto_sbt.Checked = True
                ucl03.rdoKakitome_security_sbt0.Checked = True

            End If

            If DBHelper.GetString(productRow.kakitome_security_sbt) = "1" Then
                ucl03.rdoKakitome_security_sbt0.Checked = True
                ucl03.rdoDaibiki_sbt.Checked = True
            End If

            If DBHelper.GetString(productRow.kakitome_security_sbt) = "2" Then
                ucl03.rdoKakitome_security_sbt2.Checked = True
                ucl03.rdoDaibiki_sbt.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 新規登録
    ''' </summary>
    Public Overloads Function InsertData() As Boolean
        Dim isOk As Boolean = False

        ' Fills tempData from the form in mode 1 before saving; compareRow is refilled in mode 2
        ' after the save.
        Call GetData(tempData, 1)

        ' Calls the InsertData overload that takes the gathered row.
        isOk = InsertData(tempData)
        ' For two or more parcels, isOk is combined with the UpdateT070WrkTblFwdDat result, so
        ' the value returned is True only when both steps succeed.
        If DBHelper.GetInt(tempData.Head.yuso_kosu) >= 2 Then
            isOk = UpdateT070WrkTblFwdDat() And isOk
        End If

        ' Stores the saved parcel count as integer text. UpdateData compares against this value to
        ' detect a changed count, and a count of 0 is kept as an empty string.
        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString()
        If Me.yuso_kosu = "0" Then
            Me.yuso_kosu = ""
        End If
        ' compareRow is refilled after the save, so the JIS and fee setters and later comparisons
        ' work on the state just written.
        Call GetData(compareRow, 2)
        Return isOk
    End Function

    ''' <summary>
    ''' 更新登録
    ''' </summary>
    Public Overloads Function UpdateData() As Boolean
        Dim isOk As Boolean = False
        ' As in InsertData, the form is read into tempData in mode 1 before anything is compared
        ' or saved.
        Call GetData(tempData, 1)

        ' The comparison is done on strings against the value stored by the last insert or update.
        ' For example, a record saved with 2 parcels stores "2"; if the form now holds "3", the
        ' confirmation message I0742010017 is shown.
        If tempData.Head.yuso_kosu <> yuso_kosu Then
            Dim rtn As Integer = MessageBox.Show(MessageManger.GetMessage("I0742010017"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If rtn = Windows.Forms.DialogResult.OK Then

                ' With a changed count, the single-argument UpdateData overload runs first and
                ' UpdateT070WrkTblFwdDatForMerge runs after it.
                isOk = UpdateData(tempData)
                ' isOk here holds the update result combined with UpdateT070WrkTblFwdDatForMerge.
                isOk = UpdateT070WrkTblFwdDatForMerge(tempData) And isOk
            Else

                ' On Cancel nothing is saved, and yuso_kosu and compareRow keep their previous
                ' values because the steps below are skipped.
                Return False
            End If
        Else
            ' With an unchanged count, the update is keyed by the kanri_no, meisai_no and
            ' meisai_eda_no held in stKeys.
            isOk = UpdateData(stKeys.kanri_no, stKeys.meisai_no, stKeys.meisai_eda_no, tempData)
        End If

        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString()
        ' A count of zero is kept as an empty string, so the next comparison matches an empty
        ' count field rather than "0".
        If Me.yuso_kosu = "0" Then
            Me.yuso_kosu = ""
        End If

        Call GetData(compareRow, 2)
        Return isOk
    End Function

    ''' <summary>
    ''' Stores the delivery-customer JIS code in compareRow.Head.
    ''' </summary>
    Public Overrides Sub setTodokeJisCd(ByVal jiscd As String)
        Me.compareRow.Head.todoke_kokyaku_jis = jiscd
    End Sub

    ''' <summary>
    ''' Stores the requester JIS code in compareRow.Head.
    ''' </summary>
    Public Overrides Sub setGoiraiJisCd(ByVal jiscd As String)
        Me.compareRow.Head.goirai_kokyaku_jis = jiscd
    End Sub

    ''' <summary>
    ''' Returns String.Empty for both Nothing and empty values, so callers never receive Nothing.
    ''' </summary>
    Public Function getTodokeJisCd() As String
        If String.IsNullOrEmpty(Me.compareRow.Head.todoke_kokyaku_jis) Then
            Return String.Empty
        End If
        Return Me.compareRow.Head.todoke_kokyaku_jis
    End Function

    ''' <summary>
    ''' Same Nothing-to-empty normalisation for the requester JIS code.
    ''' </summary>
    Public Function getGoiraiJisCd() As String
        If String.IsNullOrEmpty(Me.compareRow.Head.goirai_kokyaku_jis) Then
            Return String.Empty
        End If
        Return Me.compareRow.Head.goirai_kokyaku_jis
    End Function

    ''' <summary>
    ''' Copies the twelve fee amounts from result into compareRow.Head as text, using each value's
    ''' ToString. SetUnchinResultNG writes "0" to the same twelve fields.
    ''' </summary>
    Friend Sub SetUnchinResult(ByVal result As YuPackUnchinResult)
        compareRow.Head.unchin_amn = result.Unchin_amn.ToString
        compareRow.Head.fukurounchin_amn = result.fukurounchin_amn.ToString
        compareRow.Head.kihonryokin_amn = result.Kihonryokin_amn.ToString
        compareRow.Head.warimashi_amn = result.Warimashi_amn.ToString
        compareRow.Head.horei_amn = result.horei_amn.ToString
        compareRow.Head.waribiki_amn = result.Waribiki_amn.ToString
        compareRow.Head.yuubinsyokei_amn = result.Yuubinsyokei_amn.ToString
        compareRow.Head.daibiki_hikikae_amn = result.Daibiki_hikikae_amn.ToString
        compareRow.Head.chosei_amn = result.chosei_amn.ToString
        compareRow.Head.sonota_amn = result.Sonota_amn.ToString
        compareRow.Head.unchinshohizei_amn = result.unchinshohizei_amn.ToString
        compareRow.Head.ryosyu_amn = result.Ryosyu_amn.ToString
    End Sub

    ''' <summary>
    ''' Used in place of SetUnchinResult; every fee field becomes "0", so compareRow never keeps
    ''' amounts from an earlier calculation.
    ''' </summary>
    Friend Sub SetUnchinResultNG()
        compareRow.Head.unchin_amn = "0"
        compareRow.Head.fukurounchin_amn = "0"
        compareRow.Head.kihonryokin_amn = "0"
        compareRow.Head.warimashi_amn = "0"
        compareRow.Head.horei_amn = "0"
        compareRow.Head.waribiki_amn = "0"
        compareRow.Head.yuubinsyokei_amn = "0"
        compareRow.Head.daibiki_hikikae_amn = "0"
        compareRow.Head.chosei_amn = "0"
        compareRow.Head.sonota_amn = "0"
        compareRow.Head.unchinshohizei_amn = "0"
        compareRow.Head.ryosyu_amn = "0"
    End Sub

    ''' <summary>
    '''コンビニグティの時、特定の項目をdisable(Visible)にする
    ''' </summary>
    Sub SetConveniEnabled()
        ' When m_Conveni is False, no control changes. No control is re-enabled anywhere in this
        ' method, so restoring the controls depends on code elsewhere.
        If m_Conveni Then
            Dim ucl01 = Me.m_form.Ucl420107H02P01V01_Value_011
            'すべての項目をEnableFalseにする
            ucl01.lblHaisoyoteidate.Enabled = False
            ucl01.txtHaisoyoteidd_ymd.Enabled = False
            ' In WinForms, disabling a panel also disables every child control inside it.
            ucl01.Panel1.Enabled = False
            ucl01.btnHaisoyoteidd_ymd.Enabled = False

            Dim ucl021 = Me.m_form.Ucl420107H02P01V01_Value_021
            ucl021.pnlMotochaku_sbt.Enabled = False
            ucl021.pnlKakitome_security_sbt.Enabled = False
            ucl021.cmbPrint_no.Enabled = False
            ucl021.lblMotochaku_sbt.Enabled = False
            ucl021.lblKakitome_security_sbt.Enabled = False
            ' Disabling PnlJyuryo_sbt makes its child radios report Enabled = False, but their
            ' Checked state, which InitShohinNm reads, is not changed here.
            ucl021.PnlJyuryo_sbt.Enabled = False
            ucl021.lbl_Jyuryo_sbt.Enabled = False

            Dim ucl03 = Me.m_form.Ucl420107H02P01V01_Value_031
            ucl03.txtDaibiki_shinadai_kingaku.Enabled = False
            ucl03.txtDaibiki_shinashohizei_kingaku.Enabled = False

            Dim ucl04 = Me.m_form.Ucl420107H02P01V01_Value_041
            ucl04.lblTodoke_kokyaku_key_cd.Enabled = False
            ucl04.lblTodoke_kokyaku_tel.Enabled = False
            ucl04.lblTodoke_kokyaku_zip.Enabled = False
            ucl04.lblTodoke_kokyaku_adr.Enabled = False
            ucl04.lblTodoke_kokyaku_nm.Enabled = False
            ucl04.lblTodoke_mail1_adr.Enabled = False
            ucl04.lblTodoke_kyokudome_kbn.Enabled = False
            ucl04.lblTodoke_kyokudome_zip.Enabled = False
            ucl04.lblTodoke_kyokudomemail_kbn.Enabled = False
            ucl04.lblTodoke_haitatsumail_kbn.Enabled = False
            ucl04.lblTodoke_saihaitatsumail_kbn.Enabled = False

            ucl04.txtTodoke_kokyaku_key_cd.Enabled = False
            ucl04.txtTodoke_kokyaku_tel.Enabled = False
            ucl04.txtTodoke_kokyaku_zip.Enabled = False
            ucl04.txtTodoke_kokyaku_adr1.Enabled = False
            ucl04.txtTodoke_kokyaku_adr2.Enabled = False
            ucl04.txtTodoke_kokyaku_adr3.Enabled = False
            ucl04.txtTodoke_kokyaku1_nm.Enabled = False
            ucl04.txtTodoke_kokyaku2_nm.Enabled = False
            ucl04.cmbTodoke_keisho_kbn.Enabled = False
            ucl04.txtTodoke_mail1_adr.Enabled = False

            ucl04.chkTodoke_kyokudome_kbn.Enabled = False
            ucl04.txtTodoke_kyokudome_zip.Enabled = False
            ucl04.pnlTodoke_kyokudomemail_kbn.Enabled = False
            ucl04.pnlTodoke_haitatsumail_kbn.Enabled = False
            ucl04.pnlTodoke_saihaitatsumail_kbn.Enabled = False


            ucl04.btnTodoke_kokyaku.Enabled = False
            ucl04.btnZipToAdr.Enabled = False
            ucl04.btnAdrToZip.Enabled = False
            ucl04.btnTodoke_kokyaku_adr.Enabled = False
            ucl04.btnRireki.Enabled = False
            ucl04.btnSearch.Enabled = False
            ucl04.LinkLabel1.Enabled = False

            Dim ucl05 = Me.m_form.Ucl420107H02P01V01_Value_051

            ucl05.lblGoirai_kokyaku_key_cd.Enabled = False
            ucl05.lblGoirai_kokyaku_tel.Enabled = False
            ucl05.lblGoirai_kokyaku_zip.Enabled = False
            ucl05.lblGoirai_kokyaku_adr.Enabled = False
            ucl05.lblgoirai_mail1_adr.Enabled = False
            ucl05.lblGoirai_todokemail_kbn.Enabled = False
            ucl05.lblGoirai_todokehagaki_kbn.Enabled = False

            ucl05.txtGoirai_kokyaku_key_cd.Enabled = False
            ucl05.txtGoirai_kokyaku_tel.Enabled = False
            ucl05.txtGoirai_kokyaku_zip.Enabled = False
            ucl05.txtGoirai_kokyaku_adr1.Enabled = False
            ucl05.txtGoirai_kokyaku_adr2.Enabled = False
            ucl05.txtGoirai_kokyaku_adr3.Enabled = False
            ucl05.cmbGoirai_keisho_kbn.Enabled = False
            ucl05.txtGoirai_mail1_adr.Enabled = False
            ucl05.pnlGoirai_todokemail_kbn.Enabled = False
            ucl05.pnlGoirai_todokehagaki_kbn.Enabled = False

            ucl05.btnGoirai_kokyaku.Enabled = False
            ucl05.btnZipToAdr.Enabled = False
            ucl05.btnAdrToZip.Enabled = False
            ucl05.btnGoirai_kokyaku_adr.Enabled = False

            Dim ucl06 = Me.m_form.Ucl420107H02P01V01_Value_061
            ucl06.lblKiji1_nm.Enabled = False
            ucl06.lblKiji2_nm.Enabled = False
            ucl06.txtKiji1_nm.Enabled = False
            ucl06.txtKiji2_nm.Enabled = False
            ucl06.btnKiji1_nm.Enabled = False
            ucl06.btnKiji2_nm.Enabled = False

            Dim ucl07 = Me.m_form.Ucl420107H02P01V01_Value_071
            ucl07.lblJyuchu_no.Enabled = False
            ucl07.txtJyuchu_no.Enabled = False
            ucl07.lblTyuuijikou.Enabled = False
            ' After these lines, InitShohinNm treats the handling checkboxes as disabled. A "1"
            ' flag then leaves them unchecked, and the size combo is cleared instead of taking
            ' size_kbn.
            ucl07.chkWaremono_Kbn.Enabled = False
            ucl07.chkNamamono_Kbn.Enabled = False
            ucl07.chkBinrui_Kbn.Enabled = False
            ucl07.chkSakasama_Ng_Kbn.Enabled = False
            ucl07.chkShitadumi_Ng_Kbn.Enabled = False
            ucl07.cmbSize_kbn.Enabled = False
            ucl07.lblSize_kbn.Enabled = False
            ' A disabled PnlHorei_sbt makes rdoHorei_sbt1 and rdoHorei_sbt2 report Enabled =
            ' False. InitShohinNm then falls back to rdoHorei_sbt0 for horei_sbt "1" or "2".
            ucl07.PnlHorei_sbt.Enabled = False
            ucl07.lblHorei_sbt.Enabled = False

            Dim ucl08 = Me.m_form.Ucl420107H02P01V01_Value_081
            ucl08.lblHaitatsushitei_ymd.Enabled = False
            ucl08.txtHaitatsushitei_ymd.Enabled = False
            ucl08.btnHaitatsushitei_ymd.Enabled = False
            ucl08.lblTomeoki_kikan.Enabled = False
            ucl08.cmbTomeoki_kikan.Enabled = False
            ucl08.Label6.Enabled = False
            ucl08.lblHaitatsushitei_zon_kbn.Enabled = False
            ucl08.cmbHaitatsushitei_zon_kbn.Enabled = False
            ucl08.LabelEx1.Enabled = False
            ' LabelEx2 is hidden rather than disabled; it is the one Visible change in this
            ' method.
            ucl08.LabelEx2.Visible = False

            Dim ucl09 = Me.m_form.Ucl420107H02P01V01_Value_091
            ucl09.lblWari_kbn.Enabled = False
            ucl09.pnlWari_kbn.Enabled = False
            ' Disabling btnRyokinKeisan prevents fee calculation from being started on this panel,
            ' and the amount fields below are also locked.
            ucl09.btnRyokinKeisan.Enabled = False
            ucl09.Label1.Enabled = False
            ucl09.Label2.Enabled = False
            ucl09.Label3.Enabled = False
            ucl09.Label5.Enabled = False
            ucl09.Label6.Enabled = False
            ucl09.ryokin_unchin_amt.Enabled = False
            ucl09.tokushu_ryokin_amt.Enabled = False
            ucl09.unchin_total_amt.Enabled = False
        End If
    End Sub

End Class
