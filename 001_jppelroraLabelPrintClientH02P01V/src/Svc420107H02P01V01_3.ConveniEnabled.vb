' Fills the amount fields of compareRow.Head with either a calculation result or zeros. When the
' class is in its m_Conveni mode, it also disables input controls across the sections of m_form.
' The two amount methods write the same twelve fields, so each call replaces every amount left by
' the previous call. The disabling method only runs its body when m_Conveni is True and only ever
' sets Enabled to False (and hides one label); it never re-enables anything, so when m_Conveni is
' False every control keeps whatever state it already had.
Option Strict Off
Option Explicit On
Imports jp.co.pelrora.jsf_5100
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.M08P01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T780DpcMcHed
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T790DpcMcDtl
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T062Group
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T030Service
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T980AuditLog
Imports jp.pelrora.LabelPrintClient.P01P01V02.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T050SekyuTrxHer
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T051SekyuTrxMei
Imports jp.pelrora.LabelPrintClient.OsjMsgSearchResult

Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase

    ''' <summary>
    ''' Copies each of the twelve amounts from result into the same-named field of compareRow.Head,
    ''' converting each with ToString so the head stores text. result must not be Nothing: the first
    ''' property access would then raise a NullReferenceException, and no field would be written.
    ''' </summary>
    Friend Sub SetUnchinResult(ByVal result As YuPackUnchinResult)
        ' The order of these assignments does not matter, because each line reads one property of
        ' result and writes one head field independently of the others.
        compareRow.Head.unchin_amn = result.Unchin_amn.ToString()
        compareRow.Head.fukurounchin_amn = result.fukurounchin_amn.ToString()
        compareRow.Head.kihonryokin_amn = result.Kihonryokin_amn.ToString()
        compareRow.Head.warimashi_amn = result.Warimashi_amn.ToString()
        compareRow.Head.horei_amn = result.horei_amn.ToString()
        compareRow.Head.waribiki_amn = result.Waribiki_amn.ToString()
        compareRow.Head.yuubinsyokei_amn = result.Yuubinsyokei_amn.ToString()
        compareRow.Head.daibiki_hikikae_amn = result.Daibiki_hikikae_amn.ToString()
        compareRow.Head.chosei_amn = result.chosei_amn.ToString()
        compareRow.Head.sonota_amn = result.Sonota_amn.ToString()
        compareRow.Head.unchinshohizei_amn = result.unchinshohizei_amn.ToString()
        compareRow.Head.ryosyu_amn = result.Ryosyu_amn.ToString()
    End Sub

    ''' <summary>
    ''' Failure counterpart of SetUnchinResult: writes the text "0" into exactly the same twelve
    ''' fields, so no amount from an earlier successful result survives a failed calculation. When
    ''' an amount field is added to or removed from one of these two methods, the other needs the
    ''' same change, or the fields would drift out of step.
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
    ''' コンビニ取扱の場合は入力を無効にする。
    ''' </summary>
    Public Sub SetConveniEnabled()
        ' コンビニ取扱の場合は入力を無効にする。
        If m_Conveni Then

            ' 1.IDと属性の設定 
            With m_form.Ucl420107H02P01V01_Value_01_011
                ' Labels are disabled together with their matching input boxes further down, so
                ' each caption greys out along with the box it describes.
                .lblUketsuke_ymd.Enabled = False
                .lblHaisoyoteidd_ymd.Enabled = False
                .lblSyukka_kigen_ymd.Enabled = False
                .lblTochaku_kigen_ymd.Enabled = False
                ' 2016/02/02 依頼主No 項目名変更
                .lblOkyakusama_kanri_no.Enabled = False
                .lblJyuchu_no.Enabled = False
                ' 追跡用NoのA部/B部の自動転記項目入力制限かける
                .lblTsuiseki_no.Enabled = False
                .lblDaihyo_tsuiseki_no.Enabled = False

                '背景色も灰色として、Enable = falseとする

                '受付日時
                .txtUketsuke_ymd.Enabled = False
                '配達予定日時
                .txtHaisoyoteidd_ymd.Enabled = False
                '出荷期限日
                .Panel1.Enabled = False
                ' The date and number boxes are disabled one by one, unlike Panel1 just above,
                ' which is switched off as a whole container.
                .txtSyukka_kigen_ymd.Enabled = False
                .txtTochaku_kigen_ymd.Enabled = False
                .txtOkyakusama_kanri_no.Enabled = False
                .txtJyuchu_no.Enabled = False
                ' 追跡用NoのA部/B部の自動転記項目入力制限かける
                .txtTsuiseki_no.Enabled = False
                .txtDaihyo_tsuiseki_no.Enabled = False
                'カレンダー　ボタン
                .btnHaisoyoteidd_ymd.Enabled = False
                ' The calendar buttons are disabled as well as the date text boxes; otherwise a
                ' date could still be picked through a button while its box stays locked.
                .btnSyukka_kigen_ymd.Enabled = False
                .btnTochaku_kigen_ymd.Enabled = False
            End With

            ' In this section, choices held in panels (pnlMotochaku_sbt, pnlKakitome_security_sbt,
            ' PnlJyuryo_sbt) are disabled at panel level rather than control by control. The
            ' print-number combo box is disabled directly.
            With m_form.Ucl420107H02P01V01_Value_02_021
                .pnlMotochaku_sbt.Enabled = False
                .pnlKakitome_security_sbt.Enabled = False
                .cmbPrint_no.Enabled = False
                .lblMotochaku_sbt.Enabled = False
                .lblKakitome_security_sbt.Enabled = False

                .PnlJyuryo_sbt.Enabled = False
                .Lbl_Jyuryo_sbt.Enabled = False
            End With

            ' Only the two daibiki amount boxes in this section are disabled; any other control on
            ' Ucl420107H02P01V01_Value_031 keeps its current state.
            With m_form.Ucl420107H02P01V01_Value_031
                .txtDaibiki_shinadai_kingaku.Enabled = False

                .txtDaibiki_shinashohizei_kingaku.Enabled = False

            End With

            With m_form.Ucl420107H02P01V01_Value_041

                .lblTodoke_kokyaku_key_cd.Enabled = False
                .lblTodoke_kokyaku_tel.Enabled = False
                .lblTodoke_kokyaku_zip.Enabled = False
                .lblTodoke_kokyaku_adr.Enabled = False
                .lblTodoke_kokyaku_nm.Enabled = False
                .lblTodoke_mail1_adr.Enabled = False
                .lblTodoke_kyokudome_kbn.Enabled = False
                .lblTodoke_kyokudome_zip.Enabled = False
                .lblTodoke_kyokudomemail_kbn.Enabled = False
                .lblTodoke_haitatsumail_kbn.Enabled = False
                .lblTodoke_saihaitatsumail_kbn.Enabled = False

                .txtTodoke_kokyaku_key_cd.Enabled = False
                .txtTodoke_kokyaku_tel.Enabled = False
                .txtTodoke_kokyaku_zip.Enabled = False
                .txtTodoke_kokyaku_adr1.Enabled = False
                .txtTodoke_kokyaku_adr2.Enabled = False
                .txtTodoke_kokyaku_adr3.Enabled = False
                .txtTodoke_kokyaku1_nm.Enabled = False
                .txtTodoke_kokyaku2_nm.Enabled = False
                .cmbTodoke_keisho_kbn.Enabled = False
                .txtTodoke_mail1_adr.Enabled = False
                .chkTodoke_kyokudome_kbn.Enabled = False
                .txtTodoke_kyokudome_zip.Enabled = False
                .pnlTodoke_kyokudomemail_kbn.Enabled = False
                .pnlTodoke_haitatsumail_kbn.Enabled = False
                .pnlTodoke_saihaitatsumail_kbn.Enabled = False

                .btnTodoke_kokyaku.Enabled = False
                .btnZipToAdr.Enabled = False
                .btnAdrToZip.Enabled = False
                .btnTodoke_kokyaku_adr.Enabled = False

                .btnRireki.Enabled = False
                .btnSearch.Enabled = False
                .LinkLabel1.Enabled = False

            End With

            With m_form.Ucl420107H02P01V01_Value_051

                .lblGoirai_kokyaku_key_cd.Enabled = False
                .lblGoirai_kokyaku_tel.Enabled = False
                .lblGoirai_kokyaku_zip.Enabled = False
                .lblGoirai_kokyaku_adr.Enabled = False
                .lblgoirai_mail1_adr.Enabled = False
                .lblGoirai_todokemail_kbn.Enabled = False
                .lblGoirai_todokehagaki_kbn.Enabled = False

                .txtGoirai_kokyaku_key_cd.Enabled = False
                .txtGoirai_kokyaku_tel.Enabled = False
                .txtGoirai_kokyaku_zip.Enabled = False
                .txtGoirai_kokyaku_adr1.Enabled = False
                .txtGoirai_kokyaku_adr2.Enabled = False
                .txtGoirai_kokyaku_adr3.Enabled = False
                .cmbGoirai_keisho_kbn.Enabled = False
                .txtGoirai_mail1_adr.Enabled = False
                .pnlGoirai_todokemail_kbn.Enabled = False
                .pnlGoirai_todokehagaki_kbn.Enabled = False
                .btnGoirai_kokyaku.Enabled = False
                .btnZipToAdr.Enabled = False
                .btnAdrToZip.Enabled = False
                .btnGoirai_kokyaku_adr.Enabled = False

            End With

            ' Each Kiji text box is disabled together with its companion button, so neither field
            ' can be filled through the button.
            With m_form.Ucl420107H02P01V01_Value_061
                .lblKiji1_nm.Enabled = False
                .lblKiji2_nm.Enabled = False

                .txtKiji1_nm.Enabled = False
                .txtKiji2_nm.Enabled = False

                .btnKiji1_nm.Enabled = False
                .btnKiji2_nm.Enabled = False
            End With

            ' Each check box is disabled with its label, and so are the size combo box, the
            ' PnlHorei_sbt panel and the txtYuso_kosu count box.
            With m_form.Ucl420107H02P01V01_Value_07_021
                .lblNote.Enabled = False
                .chkWaremono_kbn.Enabled = False
                .lblWaremono_kbn.Enabled = False
                .chkNamamono_kbn.Enabled = False
                .lblNamamono_kbn.Enabled = False
                .chkBinrui_kbn.Enabled = False
                .lblBinrui_kbn.Enabled = False
                .chkSakasama_ng_kbn.Enabled = False
                .lblSakasama_ng_kbn.Enabled = False
                .chkShitadumi_ng_kbn.Enabled = False
                .lblShitadumi_ng_kbn.Enabled = False
                .cmbSize_kbn.Enabled = False
                .lblSize_kbn.Enabled = False
                .PnlHorei_sbt.Enabled = False
                .lblHorei_sbt.Enabled = False
                .txtYuso_kosu.Enabled = False
                .lblYuso_kosu.Enabled = False

            End With
            ' Label6 here belongs to Ucl420107H02P01V01_Value_081 and is a different control from
            ' the Label6 disabled in the Ucl420107H02P01V01_Value_091 block below.
            With m_form.Ucl420107H02P01V01_Value_081
                .lblHaitatsushitei_ymd.Enabled = False
                .txtHaitatsushitei_ymd.Enabled = False
                .btnHaitatsushitei_ymd.Enabled = False
                .lblTomeoki_kikan.Enabled = False
                .cmbTomeoki_kikan.Enabled = False
                .Label6.Enabled = False
                .lblHaitatsushitei_zon_kbn.Enabled = False
                .cmbHaitatsushitei_zon_kbn.Enabled = False
                ' After LabelEx1 is disabled, LabelEx2 is hidden through Visible rather than
                ' greyed out; it is the only control in this method that disappears instead of
                ' being disabled.
                .LabelEx1.Enabled = False
                ' 2016/02/02 ゆうパックタブで日付・時間帯を制限しないメッセージを非表示に修正
                .LabelEx2.Visible = False
            End With
            ' btnRyokinKeisan is disabled together with the three amount fields
            ' (ryokin_unchin_amt, tokushu_ryokin_amt, unchin_total_amt) and their labels, so the
            ' amounts shown in this section can be neither edited nor recalculated from this
            ' button.
            With m_form.Ucl420107H02P01V01_Value_091
                .lblWari_kbn.Enabled = False
                .pnlWari_kbn.Enabled = False
                .btnRyokinKeisan.Enabled = False
                .Label1.Enabled = False
                .Label2.Enabled = False
                .Label3.Enabled = False
                .Label5.Enabled = False
                .Label6.Enabled = False
                .ryokin_unchin_amt.Enabled = False
                .tokushu_ryokin_amt.Enabled = False
                .unchin_total_amt.Enabled = False
            End With

            ' The two rdoKukoriyo_kbn radio buttons are disabled individually because they are not
            ' wrapped in a panel here. Each date box is disabled with its calendar button.
            With m_form.Ucl420107H02P01V01_Value_131
                .lblKukoriyo_kbn.Enabled = False
                .rdoKukoriyo_kbn0.Enabled = False
                .rdoKukoriyo_kbn1.Enabled = False
                .lblLeisure_kbn.Enabled = False
                .cmbLeisure_kbn.Enabled = False
                .lblPlay_ymd.Enabled = False
                .txtPlay_ymd.Enabled = False
                .btnPlay_ymd.Enabled = False
                .lblPlay_hh.Enabled = False
                .cmbPlay_hh.Enabled = False
                .lblClub_honsu.Enabled = False
                .txtClub_honsu.Enabled = False
                .lblFukurosyuka_ymd.Enabled = False
                .txtFukurosyuka_ymd.Enabled = False
                .btnFukurosyuka_ymd.Enabled = False
            End With

            ' Only the group code input and its lookup button accept input here;
            ' lblTodoke_group_nm is a label and is disabled only so it greys out with them.
            With m_form.Ucl420107H02P01V01_Value_141
                .lblTodoke_group_cd.Enabled = False
                .txtTodoke_group_cd.Enabled = False
                .btnTodoke_group_cd.Enabled = False
                .lblTodoke_group_nm.Enabled = False
            End With

            ' The set-product code, its lookup button and the kbn combo box are disabled together,
            ' so the code cannot be changed through the button either.
            With m_form.Ucl420107H02P01V01_Value_151
                .lblSetshohin_cd.Enabled = False
                .lblSetshohin_nm.Enabled = False
                .lblSetshohin_kbn.Enabled = False
                .txtSetshohin_cd.Enabled = False
                .cmbSetshohin_kbn.Enabled = False
                .btnSetshohin_cd.Enabled = False
            End With

            ' All ten free-remark rows, 01 through 10, are disabled: first the ten labels, then
            ' the ten text boxes. A new remark row added to the form would need its own pair of
            ' lines here, or it would stay editable in m_Conveni mode.
            With m_form.Ucl420107H02P01V01_Value_161
                .lblFree_biko01.Enabled = False
                .lblFree_biko02.Enabled = False
                .lblFree_biko03.Enabled = False
                .lblFree_biko04.Enabled = False
                .lblFree_biko05.Enabled = False
                .lblFree_biko06.Enabled = False
                .lblFree_biko07.Enabled = False
                .lblFree_biko08.Enabled = False
                .lblFree_biko09.Enabled = False
                .lblFree_biko10.Enabled = False
                .txtFree_biko01.Enabled = False
                .txtFree_biko02.Enabled = False
                .txtFree_biko03.Enabled = False
                .txtFree_biko04.Enabled = False
                .txtFree_biko05.Enabled = False
                .txtFree_biko06.Enabled = False
                .txtFree_biko07.Enabled = False
                .txtFree_biko08.Enabled = False
                .txtFree_biko09.Enabled = False
                .txtFree_biko10.Enabled = False
            End With
        End If
    End Sub

End Class
