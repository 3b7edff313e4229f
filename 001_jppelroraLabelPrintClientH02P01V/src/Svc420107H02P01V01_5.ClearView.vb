' Resets the label-entry form's controls for three cases: a full clear, a clear between continuous
' prints, and a clear after login. Each path clears the control tree or selected user controls,
' then calls SyukaSakiReset so the two member combo boxes get a selection when they have items.
' Template setting rows from EntTemplate.SelectSettingData drive SetControlEnable. Specific
' labels, buttons and fee fields are then enabled explicitly, so they stay usable whatever the
' template says.
Imports Proc420107H02P01V01
Imports System.Data.SqlClient

Imports jp.co.valrazo.DBConnection
Imports jp.co.valrazo.corporatepost.Common
Imports jp.co.valrazo.corporatepost.Entity
Imports jp.co.valrazo.corporatepost.Constraints
Imports jp.co.valrazo.corporatepost.Utility
Imports jp.co.valrazo.corporatepost.Consts
Imports Business.JBS001J02_SearchAddress


Partial Public Class Svc420107H02P01V01_5
    Inherits ServiceBase

#Region "メンバー定数"

#End Region

#Region "コントロール設定"


    ''' <summary>
    ''' Does nothing when the template id returns no setting rows, leaving the current enabled
    ''' states as they are.
    ''' </summary>
    Private Sub SetTemplateSetting(ByVal tpl_id As String)
        Dim dtTpl As DataTable = EntTemplate.SelectSettingData(tpl_id)

        If dtTpl.Rows.Count > 0 Then
            '項目設定
            Me.SetGroupPlus(m_form.Controls, Me.InitGroupPlusTable(dtTpl))
            Me.SetControlEnable(m_form.Controls, dtTpl)
            Me.SetLabelEnabled(m_form.Controls)
            ' These enables run after SetControlEnable and SetLabelEnabled, so the fee calculation
            ' button and amount fields end up enabled regardless of the settings rows.
            With m_form.Ucl420107H02P01V01_Value_091
                .btnRyokinKeisan.Enabled = True
                .Label1.Enabled = True
                .Label2.Enabled = True
                .Label3.Enabled = True
                .Label5.Enabled = True
                .Label6.Enabled = True
                .ryokin_unchin_amt.Enabled = True
                .tokushu_ryokin_amt.Enabled = True
                .unchin_total_amt.Enabled = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' クリア（差出人については変更があればリセットする。）
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearView()
        Me.ClearView(m_form.Controls)
        Me.m_form.Ucl420107H02P01V01_Value_031.ClearView()
        ' Besides clearing controls, the remembered customer key codes are set to empty and the
        ' amount on the _031 control is set to 0; ClearLoginView skips these three resets.
        Me.m_form.LastTodoke_kokyaku_key_cd = String.Empty
        Me.m_form.LastGoirai_kokyaku_key_cd = String.Empty
        Me.m_form.Ucl420107H02P01V01_Value_031.deDaibiki_shinadai_kingaku = 0
        Me.m_form.Ucl420107H02P01V01_Value_141.ClearView()
        Me.m_form.Ucl420107H02P01V01_Value_151.ClearView()
        Me.SyukaSakiReset()
    End Sub
    ''' <summary>
    ''' クリア 連続印字
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearContinuousView()
        ' The settings table is fetched once and used both by SetControlEnable and by the
        ' template-driven continuous clear further down.
        Dim dtTpl As DataTable = EntTemplate.SelectSettingData(m_form.cmbTemplate.SelectedValue.ToString)

        Me.m_Conveni = False

        '入力規制の設定
        Dim dataEnt As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        dataEnt = Me.GetDataForPrintNo()

        ' The print-number combo is configured from GetDataForPrintNo before the generic enabling
        ' pass runs.
        Me.SetPrintNoControl(dataEnt, m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no)
        Me.SetControlEnable(m_form.Controls, dtTpl)

        Me.SetLabelEnabled(m_form.Controls)


        With m_form.Ucl420107H02P01V01_Value_07_021
            .lblNote.Enabled = True
        End With

        With m_form.Ucl420107H02P01V01_Value_081
            .LabelEx1.Enabled = True
            .LabelEx2.Enabled = True
        End With

        With m_form.Ucl420107H02P01V01_Value_091
            .btnRyokinKeisan.Enabled = True
            .lblWari_kbn.Enabled = True
            .Label1.Enabled = True
            .Label2.Enabled = True
            .Label3.Enabled = True
            .Label5.Enabled = True
            .Label6.Enabled = True
            .ryokin_unchin_amt.Enabled = True
            .tokushu_ryokin_amt.Enabled = True
            .unchin_total_amt.Enabled = True
        End With

        With m_form.Ucl420107H02P01V01_Value_141
            .txtTodoke_group_cd.Enabled = True
            .btnTodoke_group_cd.Enabled = True
            .lblTodoke_group_cd.Enabled = True
            .lblTodoke_group_nm.Enabled = True
        End With
        ' _151 is cleared here, while _141 is cleared only later, after its group-code controls
        ' have been enabled.
        Me.m_form.Ucl420107H02P01V01_Value_151.ClearView()

        With m_form.Ucl420107H02P01V01_Value_131
            .lblKukoriyo_kbn.Enabled = True
            .rdoKukoriyo_kbn0.Enabled = True
            .rdoKukoriyo_kbn1.Enabled = True
            .lblLeisure_kbn.Enabled = True
            .cmbLeisure_kbn.Enabled = True
            .lblPlay_ymd.Enabled = True
            .txtPlay_ymd.Enabled = True
            .btnPlay_ymd.Enabled = True
            .lblPlay_hh.Enabled = True
            .cmbPlay_hh.Enabled = True
            .lblClub_honsu.Enabled = True
            .txtClub_honsu.Enabled = True
            .lblFukurosyuka_ymd.Enabled = True
            .txtFukurosyuka_ymd.Enabled = True
            .btnFukurosyuka_ymd.Enabled = True
        End With


        ' The overload that takes the control tree and settings runs only when the selected
        ' template returned rows.
        If dtTpl.Rows.Count > 0 Then
            ClearContinuousView(m_form.Controls, dtTpl)
        End If

        With m_form.Ucl420107H02P01V01_Value_02_021
            ' With exactly two items and the combo enabled, an unselected (-1) or first (0) entry
            ' is moved to index 1; with three or more items the selection is left alone.
            If .cmbPrint_no.SelectedIndex <= 0 And 2 = .cmbPrint_no.Items.Count And .cmbPrint_no.Enabled Then
                .cmbPrint_no.SelectedIndex = 1
            End If

        End With
        Me.m_form.Ucl420107H02P01V01_Value_141.ClearView()
        ' After _141 is cleared, a blank or whitespace-only group code calls SetControls(True) on
        ' _041, and any remaining code calls SetControls(False).
        If Me.m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim = String.Empty Then
            Me.m_form.Ucl420107H02P01V01_Value_041.SetControls(True)
        Else
            Me.m_form.Ucl420107H02P01V01_Value_041.SetControls(False)
        End If
        ' These steps run last, after all clearing and enabling, so they act on the final state of
        ' the controls.
        Me.SetSbtEnable(0)
        Me.SetPrintNoCheck(True)
        Me.SyukaSakiReset()
        Me.ShiteibasyoCheck()
    End Sub


    ''' <summary>
    ''' クリア
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearLoginView()
        Me.ClearView(m_form.Controls)
        Me.m_form.Ucl420107H02P01V01_Value_031.ClearView()
        Me.m_form.Ucl420107H02P01V01_Value_141.ClearView()
        Me.m_form.Ucl420107H02P01V01_Value_151.ClearView()
        Me.SyukaSakiReset()
    End Sub

    ''' <summary>
    ''' Each combo gets index 0 only when it has items and nothing is selected; an existing
    ''' selection is kept, and an empty combo is skipped to avoid an out-of-range index.
    ''' </summary>
    Public Sub SyukaSakiReset()
        If Me.m_form.Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.Items.Count > 0 Then
            If Me.m_form.Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.SelectedIndex = -1 Then
                Me.m_form.Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.SelectedIndex = 0
            End If
        End If
        If Me.m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.Items.Count > 0 Then
            If Me.m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedIndex = -1 Then
                Me.m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedIndex = 0
            End If
        End If
    End Sub

#End Region

End Class
