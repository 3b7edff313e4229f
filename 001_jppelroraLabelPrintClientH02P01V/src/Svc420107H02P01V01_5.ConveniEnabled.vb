Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Svc420107H02P01V01_5
    Inherits ServiceBase

    '
    ' * 復元時の逆変換前(画面表示時）の12::タブの項目の内容
    '

    '
    ' * 運賃計算結果を格納する。
    '
    ' * @param result 運賃計算結果
    '
    Friend Sub SetUnchinResult(ByVal result As YuPackUnchinResult)
        ' 基本運賃
        compareRow.Head.unchin_amn = result.Unchin_amn.ToString()
        ' 付加運賃
        compareRow.Head.fukurounchin_amn = result.fukurounchin_amn.ToString()
        ' 基本料金割増
        compareRow.Head.kihonryokin_amn = result.Kihonryokin_amn.ToString()
        ' 割増金額
        compareRow.Head.warimashi_amn = result.Warimashi_amn.ToString()
        ' Like every field here, the amount is stored as text through ToString(). For example,
        ' a value of 1200 is stored as "1200".
        compareRow.Head.horei_amn = result.horei_amn.ToString()
        ' 割引額
        compareRow.Head.waribiki_amn = result.Waribiki_amn.ToString()
        ' yuubinsyokei_amn has no caption comment of its own, but it is copied the same way as its
        ' neighbours. SetUnchinResultNG resets it as well, so the two methods stay in step at
        ' twelve fields each.
        compareRow.Head.yuubinsyokei_amn = result.Yuubinsyokei_amn.ToString()
        ' 代引き引換証発行料
        compareRow.Head.daibiki_hikikae_amn = result.Daibiki_hikikae_amn.ToString()
        ' 調整額
        compareRow.Head.chosei_amn = result.chosei_amn.ToString()
        ' その他料金
        compareRow.Head.sonota_amn = result.Sonota_amn.ToString()
        ' 消費税
        compareRow.Head.unchinshohizei_amn = result.unchinshohizei_amn.ToString()
        ' 領収書発行料
        compareRow.Head.ryosyu_amn = result.Ryosyu_amn.ToString()
    End Sub

    ''' <summary>
    ''' Clears exactly the fields that SetUnchinResult fills. Writing "0" instead of leaving
    ''' them alone means a failed calculation never leaves an earlier result's charges on
    ''' compareRow. A field added to one of these two methods has to be added to the other.
    ''' </summary>
    Friend Sub SetUnchinResultNG()
        ' 基本運賃
        compareRow.Head.unchin_amn = "0"
        ' 付加運賃
        compareRow.Head.fukurounchin_amn = "0"
        ' 基本料金割増
        compareRow.Head.kihonryokin_amn = "0"
        ' 割増金額
        compareRow.Head.warimashi_amn = "0"
        ' horei_amn, like the other eleven fields, gets the same text that a real zero gives
        ' through ToString(). Someone reading compareRow therefore cannot tell a failed
        ' calculation from a zero charge by these fields alone.
        compareRow.Head.horei_amn = "0"
        ' 割引額
        compareRow.Head.waribiki_amn = "0"
        ' yuubinsyokei_amn is cleared here too. Dropping this line would leave the previous
        ' result's value in place after a failure, while all the other charges read "0".
        compareRow.Head.yuubinsyokei_amn = "0"
        ' 代引き引換証発行料
        compareRow.Head.daibiki_hikikae_amn = "0"
        ' 調整額
        compareRow.Head.chosei_amn = "0"
        ' その他料金
        compareRow.Head.sonota_amn = "0"
        ' 消費税
        compareRow.Head.unchinshohizei_amn = "0"
        ' 領収書発行料
        compareRow.Head.ryosyu_amn = "0"
    End Sub

    '2015/10/30 コンビニ対応による非活性追加START
    Public Sub SetConveniEnabled()
        'コンビニデータ登録時、活性制御を追加
        If m_Conveni Then
            ' Runs only when m_Conveni is True, and only ever sets Enabled to False. Nothing
            ' in this method turns the controls back on, so the lock stays in place for these
            ' controls once it is applied.
            With m_form.Ucl420107H02P01V01_Value_01_011
                ' Every With block dereferences m_form and one of its user controls. m_form must
                ' already hold the built form before this method runs with m_Conveni True, or the
                ' first access throws a NullReferenceException. Within a block, captions and
                ' inputs are disabled side by side, and the buttons are disabled last.
                .lblUketsuke_ymd.Enabled = False
                .lblHaisoyoteidd_ymd.Enabled = False
                .lblSyukka_kigen_ymd.Enabled = False
                .lblTochaku_kigen_ymd.Enabled = False
                .lblOkyakusama_kanri_no.Enabled = False
                .lblJyuchu_no.Enabled = False
                .lblTsuiseki_no.Enabled = False
                .lblDaihyo_tsuiseki_no.Enabled = False
                .txtUketsuke_ymd.Enabled = False
                .txtHaisoyoteidd_ymd.Enabled = False
                ' Disabling a container disables every control inside it, so Panel1 locks its
                ' children without listing them one by one.
                .Panel1.Enabled = False
                .txtSyukka_kigen_ymd.Enabled = False
                .txtTochaku_kigen_ymd.Enabled = False
                .txtOkyakusama_kanri_no.Enabled = False
                .txtJyuchu_no.Enabled = False
                .txtTsuiseki_no.Enabled = False
                .txtDaihyo_tsuiseki_no.Enabled = False
                ' Each date text box above has a button beside it. Disabling a text box does not
                ' disable a separate button, so each button needs its own line to be locked too.
                .btnHaisoyoteidd_ymd.Enabled = False
                .btnSyukka_kigen_ymd.Enabled = False
                .btnTochaku_kigen_ymd.Enabled = False
            End With

            ' In this block the option groups are locked through their panels (pnlMotochaku_sbt,
            ' pnlKakitome_security_sbt, PnlJyuryo_sbt) rather than control by control. Options
            ' placed inside those panels are covered without lines of their own.
            With m_form.Ucl420107H02P01V01_Value_02_021
                ' Labels are disabled along with their inputs throughout, so each locked field
                ' and its caption both show as greyed out.
                .pnlMotochaku_sbt.Enabled = False
                .pnlKakitome_security_sbt.Enabled = False
                ' cmbPrint_no is locked along with the panels. A combo box disabled this way keeps
                ' its current selection, so the value it shows when the lock is applied is the one
                ' that stays.
                .cmbPrint_no.Enabled = False
                .lblMotochaku_sbt.Enabled = False
                .lblKakitome_security_sbt.Enabled = False
                .PnlJyuryo_sbt.Enabled = False
                .Lbl_Jyuryo_sbt.Enabled = False

            End With

            ' Only these two text boxes of Value_031 are touched. Any other control on that user
            ' control keeps whatever Enabled state it already had.
            With m_form.Ucl420107H02P01V01_Value_031
                .txtDaibiki_shinadai_kingaku.Enabled = False
                .txtDaibiki_shinashohizei_kingaku.Enabled = False
            End With

            ' The destination block lists captions first, then inputs, then buttons. A new field
            ' on Value_041 needs a line in both the caption group and the input group to be fully
            ' locked.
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
                ' The address is spread over three text boxes and the name over two, and each one
                ' is a separate control, so all five are listed. Disabling lblTodoke_kokyaku_adr
                ' above affects only the caption.
                .txtTodoke_kokyaku_adr1.Enabled = False
                .txtTodoke_kokyaku_adr2.Enabled = False
                .txtTodoke_kokyaku_adr3.Enabled = False
                .txtTodoke_kokyaku1_nm.Enabled = False
                .txtTodoke_kokyaku2_nm.Enabled = False
                .cmbTodoke_keisho_kbn.Enabled = False
                .txtTodoke_mail1_adr.Enabled = False
                .chkTodoke_kyokudome_kbn.Enabled = False
                .txtTodoke_kyokudome_zip.Enabled = False
                ' These three mail settings are locked through their panels, so the choices inside
                ' each panel follow the panel's state without needing their own lines.
                .pnlTodoke_kyokudomemail_kbn.Enabled = False
                .pnlTodoke_haitatsumail_kbn.Enabled = False
                .pnlTodoke_saihaitatsumail_kbn.Enabled = False

                ' In WinForms a disabled button raises no Click from the user. Turning these
                ' buttons off keeps their click handlers from being started on this screen while
                ' the lock is in place.
                .btnTodoke_kokyaku.Enabled = False
                .btnZipToAdr.Enabled = False
                .btnAdrToZip.Enabled = False
                .btnTodoke_kokyaku_adr.Enabled = False
                .btnRireki.Enabled = False
                .btnSearch.Enabled = False
                .LinkLabel1.Enabled = False
            End With

            ' The requester block repeats the destination pattern for the Goirai fields. As there,
            ' only the controls listed here are locked, and anything else on Value_051 keeps its
            ' state.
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
                ' btnZipToAdr and btnAdrToZip here belong to the Value_051 control. They are
                ' separate from the buttons of the same name locked in the Value_041 block,
                ' and both sets have to be disabled.
                .btnZipToAdr.Enabled = False
                .btnAdrToZip.Enabled = False
                .btnGoirai_kokyaku_adr.Enabled = False
            End With

            ' Each of the two Kiji fields comes as a caption, a text box and a button, and all
            ' three parts are disabled for both fields.
            With m_form.Ucl420107H02P01V01_Value_061
                .lblKiji1_nm.Enabled = False
                .lblKiji2_nm.Enabled = False

                .txtKiji1_nm.Enabled = False
                .txtKiji2_nm.Enabled = False

                .btnKiji1_nm.Enabled = False
                .btnKiji2_nm.Enabled = False
            End With

            ' Each check box is followed by its caption, so the pair is locked together. A check
            ' box disabled this way keeps its checked state.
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
                ' PnlHorei_sbt is locked as a whole panel, with lblHorei_sbt as its caption.
                .PnlHorei_sbt.Enabled = False
                .lblHorei_sbt.Enabled = False
                .txtYuso_kosu.Enabled = False
                .lblYuso_kosu.Enabled = False
            End With

            ' txtHaitatsushitei_ymd and btnHaitatsushitei_ymd are disabled side by side, the same
            ' text box and button pairing used for the dates in the first block.
            With m_form.Ucl420107H02P01V01_Value_081
                .lblHaitatsushitei_ymd.Enabled = False
                .txtHaitatsushitei_ymd.Enabled = False
                .btnHaitatsushitei_ymd.Enabled = False
                .lblTomeoki_kikan.Enabled = False
                .cmbTomeoki_kikan.Enabled = False
                .Label6.Enabled = False
                .lblHaitatsushitei_zon_kbn.Enabled = False
                .cmbHaitatsushitei_zon_kbn.Enabled = False
                .LabelEx1.Enabled = False
                ' LabelEx2 is hidden instead of greyed out. It is the only control in this
                ' method whose Visible property changes.
                .LabelEx2.Visible = False
            End With

            ' btnRyokinKeisan is disabled together with the three amount fields below. The amounts
            ' shown when the lock is applied cannot be edited here, and the button cannot be
            ' clicked.
            With m_form.Ucl420107H02P01V01_Value_091
                .lblWari_kbn.Enabled = False
                .pnlWari_kbn.Enabled = False
                .btnRyokinKeisan.Enabled = False
                .Label1.Enabled = False
                .Label2.Enabled = False
                .Label3.Enabled = False
                .Label5.Enabled = False
                ' This Label6 belongs to the Value_091 control and is separate from the Label6
                ' disabled in the Value_081 block.
                .Label6.Enabled = False

                .ryokin_unchin_amt.Enabled = False
                .tokushu_ryokin_amt.Enabled = False
                .unchin_total_amt.Enabled = False
            End With

            ' The two radio buttons for Kukoriyo_kbn are disabled one by one rather than through a
            ' shared panel, so another option added to the group would need its own line.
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

            ' Only the lookup part of the group fields sits between the 追加 markers.
            ' lblTodoke_group_nm, after them, is locked in the same pass, so all four controls end
            ' up disabled together.
            With m_form.Ucl420107H02P01V01_Value_141
                '追加START
                .lblTodoke_group_cd.Enabled = False
                .txtTodoke_group_cd.Enabled = False
                .btnTodoke_group_cd.Enabled = False
                '追加END
                .lblTodoke_group_nm.Enabled = False
            End With

            ' The code, the kind and the lookup button of Setshohin are all locked along with
            ' their three captions, so none of these values can be changed here.
            With m_form.Ucl420107H02P01V01_Value_151
                .lblSetshohin_cd.Enabled = False
                .lblSetshohin_nm.Enabled = False
                .lblSetshohin_kbn.Enabled = False

                .txtSetshohin_cd.Enabled = False
                .cmbSetshohin_kbn.Enabled = False
                .btnSetshohin_cd.Enabled = False
            End With

            ' The ten Free_biko fields are numbered 01 to 10, and each has a caption and a text
            ' box. An eleventh field would need two lines added, one in each run.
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

                ' The text boxes follow the same 01 to 10 order as their captions, which makes a
                ' missing number easy to spot when the two runs are compared.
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
    '2015/10/30 コンビニ対応による非活性追加END

End Class
