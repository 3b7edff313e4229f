' Sets up a label entry form and wires its input controls to shared checks kept in service.
' InitializeForm clears the screen and picks the active group. When ProcessMode is 2 it locks
' template controls and enables or disables radio buttons by tsuiseki_no_torikomi_flg; otherwise
' it fills the screen from tmpData or from template data. It then attaches handlers, so later
' radio, combo, text and button events call service checks, most ending with ShiteibasyoCheck. The
' customer and product buttons open modal pickers and copy the chosen row into the form only on
' OK.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_1
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' フォーム初期化
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        ' Controls and view are reset and the status is set for ProcessMode before SetHeadData, so
        ' the head data is written onto a blank screen rather than onto values left from an
        ' earlier use of the form.
        ClearControlsValue()
        service.ClearView()
        fnc.SetControlStatus(Me.ProcessMode)
        fnc.SetLoginButtonDefault()
        service.SetHeadData()

        ' In mode 2 the group is always 2 and SetGroupStatus is not called. Otherwise group 1 is
        ' used when tmpData holds nothing and group 2 when it holds data, and that group status is
        ' applied.
        If Me.ProcessMode = 2 Then
            NowGroup = 2
        Else
            If T070DpcPlnTrxHer.isNothing(tmpData) Then
                NowGroup = 1
                fnc.SetGroupStatus(NowGroup)
            Else
                NowGroup = 2
                fnc.SetGroupStatus(NowGroup)
            End If
        End If

        ' The flag must be read here because the mode 2 branch, the weight section near the end
        ' and RadioHoreiCheckChanged all compare it with "1".
        GetTsuisekiNoTorikomiFlg()

        If Me.ProcessMode = 2 Then
            '修正時の場合

            btnClear.Enabled = False
            ' Page data is loaded for the current NowPage with "1" before the template combo and
            ' buttons are locked below.
            service.SetPageData(fnc, NowPage, "1")

            cmbTemplate.Enabled = False
            BtnTplSet.Enabled = False
            BtnTplClr.Enabled = False

            ' With the flag at "1", the transport, security, print number, weight, notification
            ' and Horei choices are all locked. The other branch re-enables most of these, but
            ' leaves the weight radios and notification radios as they were.
            If tsuiseki_no_torikomi_flg.Equals("1") = True Then
                With Ucl420107H02P01V01_Value_021
                    .rdoMoto_sbt.Enabled = False
                    .rdoChaku_sbt.Enabled = False
                    .rdoDaibiki_sbt.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .cmbPrint_no.Enabled = False
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                End With

                With Ucl420107H02P01V01_Value_051
                    .rdoGoirai_todokehagaki_kbn0.Enabled = False
                    .rdoGoirai_todokehagaki_kbn1.Enabled = False
                End With

                With Ucl420107H02P01V01_Value_071
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                End With
            Else
                With Ucl420107H02P01V01_Value_021
                    .rdoMoto_sbt.Enabled = True
                    .rdoChaku_sbt.Enabled = True
                    .rdoDaibiki_sbt.Enabled = True
                    .rdoKakitome_security_sbt0.Enabled = True
                    .rdoKakitome_security_sbt2.Enabled = True
                    .cmbPrint_no.Enabled = True
                End With

                With Ucl420107H02P01V01_Value_071
                    .rdoHorei_sbt0.Enabled = True
                    .rdoHorei_sbt1.Enabled = True
                    .rdoHorei_sbt2.Enabled = True

                    '凍結プログラムブロックフラグが0の場合の制御
                    If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                        ' When FrzUtlPbyFlg is "0", the third Horei option is disabled. If it was
                        ' already checked, the selection moves to the first option so a disabled
                        ' choice never stays selected.
                        .rdoHorei_sbt2.Enabled = False
                        If .rdoHorei_sbt2.Checked Then
                            .rdoHorei_sbt0.Checked = True
                        End If
                    End If
                End With


                With Ucl420107H02P01V01_Value_081
                    .cmbHaitatsushitei_zon_kbn.Enabled = True
                End With
            End If
            ' Focus goes to the delivery date field of Value_011 once mode 2 setup is done.
            Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Focus()

        Else
            '参照時
            Dim CurData As New T070DpcPlnTrxHer.T070DpcPlnTrxData
            ' CurData starts as template data. It is replaced only when tmpData holds data, and in
            ' that case the form is filled from it before the dependent checks run.
            CurData = service.GetTemplateData
            If T070DpcPlnTrxHer.isNothing(tmpData) Then
                'データなし
                CurData = service.GetTemplateData
            Else
                CurData = tmpData
                ' SetFormData runs first, so the checks that follow act on the values just loaded.
                ' SetLabelEnabled then receives the whole Controls collection.
                service.SetFormData(CurData)
                service.InsertMathItem(cmbTemplate)
                service.MotochakuCheck()
                service.SecurityCheck()
                service.SetPrintNoCheck(True)
                service.SetMailEnable()
                Ucl420107H02P01V01_Value_041.CheckKyokudome()
                service.SetLabelEnabled(Controls)
                Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
            End If
            With Ucl420107H02P01V01_Value_051
                ' The sender office label is built from whichever record CurData ended up holding,
                ' template or tmpData, together with the zip code kept by Value_051.
                .lblSashidashiten_nm.Text = ServiceBase.GetSashidashiten(CurData, .SashidashiZip)
            End With
            ' The first template is selected only when the list has items; an empty list is left
            ' with no selection.
            If cmbTemplate.Items.Count > 0 Then
                cmbTemplate.SelectedIndex = 0
            End If

            Ucl420107H02P01V01_Value_031.SetView(CurData)

            Dim defaultTemplateNo As String = String.Empty
            ' Default detail data is applied only when InitializeDefaultTemplateNo leaves a
            ' non-empty number in defaultTemplateNo; it starts empty, so it counts as no default
            ' unless the call fills it.
            service.InitializeDefaultTemplateNo(cmbTemplate, "01", defaultTemplateNo)

            If Not String.IsNullOrEmpty(defaultTemplateNo) Then
                SetDefaultDetailData()
            End If

            ' When SetInitData returns True, three handlers are called directly with Me and an
            ' empty EventArgs. They are attached only further down this method, so calling them
            ' here is how their effects reach the loaded data.
            If Ucl420107H02P01V01_Value_021.SetInitData(tmpData) Then
                Dim eventargs As New EventArgs
                RadioCheckChanged(Me, eventargs)
                RadioMotochakuCheckChanged(Me, eventargs)
                RadioSecurityCheckChanged(Me, eventargs)
            End If

            ' The remaining value controls get tmpData even when it holds nothing, so each handles
            ' the empty case itself.
            Ucl420107H02P01V01_Value_041.SetInitData(tmpData)
            Ucl420107H02P01V01_Value_051.SetInitData(tmpData)
            Ucl420107H02P01V01_Value_061.SetInitData(tmpData)
            Ucl420107H02P01V01_Value_071.SetInitData(tmpData)
            Ucl420107H02P01V01_Value_081.SetInitData(tmpData)

        End If

        '項目チェック用関数を登録する==========================================================

        '全件一括ラジオボタンにチェック用関数を登録する
        AddHandler Ucl420107H02P01V01_Value_021.rdoMoto_sbt.CheckedChanged, AddressOf RadioCheckChanged
        ' Any of the eight transport, security and Horei radios reloads template data into
        ' Value_031 through RadioCheckChanged.
        AddHandler Ucl420107H02P01V01_Value_021.rdoChaku_sbt.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_021.rdoDaibiki_sbt.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.CheckedChanged, AddressOf RadioCheckChanged


        '所定ラジオボタンの指定をチェックするイベント登録
        AddHandler Ucl420107H02P01V01_Value_021.rdoMoto_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        ' The same transport radios also call RadioMotochakuCheckChanged. A single change raises
        ' both handlers in the order they were attached, so the template view is refreshed before
        ' MotochakuCheck runs.
        AddHandler Ucl420107H02P01V01_Value_021.rdoChaku_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_021.rdoDaibiki_sbt.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        ' Each weight radio runs JyuryoCheck and also ChkZipChanged, attached just below.
        AddHandler Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt0.CheckedChanged, AddressOf RadioJyuryoCheckChanged
        AddHandler Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt1.CheckedChanged, AddressOf RadioJyuryoCheckChanged

        AddHandler Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt0.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt1.CheckedChanged, AddressOf ChkZipChanged

        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.CheckedChanged, AddressOf RadioHoreiCheckChanged
        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.CheckedChanged, AddressOf RadioHoreiCheckChanged
        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.CheckedChanged, AddressOf RadioHoreiCheckChanged

        '配達指定登録の場合は所定処理を設定する
        AddHandler Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.CheckedChanged, AddressOf chkShiteibasyo_FlgChanged

        '差出人顧客再検索
        AddHandler Ucl420107H02P01V01_Value_041.btnTodoke_kokyaku.Click, AddressOf btnTodoke_kokyaku_Click
        ' Both customer buttons open the customer picker. Only the Value_041 button was attached
        ' on the line above.
        AddHandler Ucl420107H02P01V01_Value_051.btnGoirai_kokyaku.Click, AddressOf btnGoirai_kokyaku_Click

        '記事情報設定
        AddHandler Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioSecurityCheckChanged

        'データ入力ありで画面遷移した場合の印字№所定処理設定
        AddHandler Ucl420107H02P01V01_Value_021.cmbPrint_no.SelectedIndexChanged, AddressOf RadioPrintNoCheckChanged

        '品名変更ボタンが押下された場合の動作を登録
        AddHandler Ucl420107H02P01V01_Value_071.btnShohin_nm.Click, AddressOf btnShohin_nm_Click

        '配達指定完了日の日付参照ズレによる警告処理
        checkSoutatsuDate(Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip)

        'XXXXXX999の郵便番号がきたとき
        'ラジオボタン制御
        AddHandler Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.TextChanged, AddressOf ChkZipChanged
        ' ChkZipChanged also runs on zip text changes and on each Horei radio, so changing any of
        ' these rechecks the zip-dependent radio state.
        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.CheckedChanged, AddressOf ChkZipChanged

        '------------------2012/06/01追加------------------'
        'セブンイレブン用印字NOの初期化処理
        service.SetPrintNoCheck(True)

        ' With the flag at "1", the weight label and both weight radios are disabled in every
        ' mode. Otherwise CheckRadioButton reapplies the radio state after a reload.
        If tsuiseki_no_torikomi_flg.Equals("1") = True Then
            '2016/10/22-------------------------------------
            '重量区分使用不可
            With Ucl420107H02P01V01_Value_021
                .lbl_Jyuryo_sbt.Enabled = False
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
            End With
            '-----------------------------------------------
        Else
            'リロード時の再設定処理
            service.CheckRadioButton()
        End If

        ' SetConveniEnabled and ShiteibasyoCheck run after every handler is attached, so the final
        ' enabled state reflects all the settings made above.
        service.SetConveniEnabled()

        'フォーム初期表示の際の配達指定停止処理
        service.ShiteibasyoCheck()

        '初期化処理の終了を設定する
        service.InitFlg = False

    End Sub

    ''' <summary>
    ''' テンプレート選択時データセット
    ''' </summary>
    Private Sub RadioCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is ignored, so every radio routed here has the same effect: template data is
        ' fetched again and pushed into Value_031.
        Dim CurDataRow As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        CurDataRow = service.GetTemplateData()

        '値を画面の各コントロールに設定する
        Ucl420107H02P01V01_Value_031.SetView(CurDataRow)

    End Sub

    '2016/10/22-------------------------------------
    ''' <summary>
    ''' 重量区分押下時所定処理設定
    ''' </summary>
    Private Sub RadioJyuryoCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' ShiteibasyoCheck runs last in each radio handler, so the delivery place state is
        ' recomputed after the specific check has changed the screen.
        service.JyuryoCheck()
        service.ShiteibasyoCheck()

    End Sub
    '-----------------------------------------------

    ''' <summary>
    ''' 押下時所定処理設定
    ''' </summary>
    Private Sub RadioHoreiCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' HoreiCheck is skipped when the flag is "1", but ShiteibasyoCheck still runs.
        If Not tsuiseki_no_torikomi_flg.Equals("1") Then
            service.HoreiCheck()
        End If

        service.ShiteibasyoCheck()

    End Sub

    ''' <summary>
    ''' 押下時所定処理設定
    ''' </summary>
    Private Sub RadioMotochakuCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        service.MotochakuCheck()
        service.ShiteibasyoCheck()

    End Sub

    ''' <summary>
    ''' 記事内容押下時所定処理設定
    ''' </summary>
    Private Sub RadioSecurityCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        service.SecurityCheck()
        service.ShiteibasyoCheck()

    End Sub

    ''' <summary>
    ''' データ入力後画面遷移時の所定処理設定
    ''' </summary>
    Public Sub RadioPrintNoCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' SetPrintNoCheck is called here without an argument, while setup calls it with True. The
        ' date check runs only when m_YuMailMatomeMode is False.
        service.SetPrintNoCheck()
        If service.m_YuMailMatomeMode = False Then
            checkSoutatsuDate(Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd)
        End If

    End Sub

    ''' <summary>
    ''' 葉書区分押下時の印字№設定
    ''' </summary>
    Public Sub SetPrintNoControl(ByVal sender As Object, ByVal e As System.EventArgs)

        ' DirectCast throws if the sender does not implement IControlEx. The sender is matched by
        ' Id, so the size logic runs only for the three Horei radios.
        Dim eventSender As IControlEx = DirectCast(sender, IControlEx)
        If eventSender.Id = Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Id _
            OrElse eventSender.Id = Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Id _
            OrElse eventSender.Id = Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Id Then
            ' For example, checking rdoHorei_sbt2 sets size "03", disables the security panel and
            ' forces security option 0. rdoHorei_sbt1 gives "02" and any other state gives "01",
            ' both with the panel enabled.
            If Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Value = True Then
                '料金別納郵便（第二種）の時
                Ucl420107H02P01V01_Value_071.setSize("02")
                Ucl420107H02P01V01_Value_021.pnlKakitome_security_sbt.Enabled = True
                Ucl420107H02P01V01_Value_021.lblKakitome_security_sbt.Enabled = True
            ElseIf Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Value = True Then
                '料金後納郵便（はがき）の時
                Ucl420107H02P01V01_Value_071.setSize("03")
                Ucl420107H02P01V01_Value_021.pnlKakitome_security_sbt.Enabled = False
                Ucl420107H02P01V01_Value_021.lblKakitome_security_sbt.Enabled = False
                Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Checked = True
                '料金別納郵便（第一種〜第三種）の時
            Else
                Ucl420107H02P01V01_Value_071.setSize("01")
                Ucl420107H02P01V01_Value_021.pnlKakitome_security_sbt.Enabled = True
                Ucl420107H02P01V01_Value_021.lblKakitome_security_sbt.Enabled = True
            End If
        End If

        ' Whatever the sender, the print number combo is rebuilt from GetDataForPrintNo, and the
        ' sender office label is refreshed from the same record.
        Dim CurDataRow As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        CurDataRow = service.GetDataForPrintNo()
        service.SetPrintNoControl(CurDataRow, Ucl420107H02P01V01_Value_021.cmbPrint_no)

        With Ucl420107H02P01V01_Value_051
            .lblSashidashiten_nm.Text = ServiceBase.GetSashidashiten(CurDataRow, .SashidashiZip)
        End With
    End Sub

    ''' <summary>
    ''' 再検索処理　届け先顧客
    ''' </summary>
    Private Sub btnTodoke_kokyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The picker is opened with "2" for the delivery customer; the requester button uses "1".
        Dim subForm As Form = New SubCliMstForm("2")

        Dim dialogReturn As System.Windows.Forms.DialogResult

        Dim dataRow As T070CliMst.ProductRow = Nothing
        dataRow = DirectCast(dataRow, T070CliMst.ProductRow)

        dialogReturn = DirectCast(subForm, SubCliMstForm).showSubDialog(dataRow)

        ' The row is read only when the dialog returns OK; on any other result nothing on the form
        ' changes.
        If dialogReturn = System.Windows.Forms.DialogResult.OK Then

            Ucl420107H02P01V01_Value_041.SetKokyakuData(dataRow)

            '記事取得
            service.SetKiji(dataRow.kiji1, dataRow.kiji2)

            ' The system control row chooses where the cursor goes next. When field7 is "1" the
            ' cursor goes to the phone field with 2, and for any other value to the requester key
            ' code with 1. When no row is found the cursor stays where it is.
            Dim dataRow2 As System.Data.DataRow = T070SysControl.FindByPrimaryKey()
            If dataRow2 IsNot Nothing Then
                Select Case DBHelper.GetString(dataRow2("field7"))
                    Case "1"
                        '電話番号
                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel, 2)
                    Case Else
                        'キーコード
                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' 再検索処理　依頼主顧客
    ''' </summary>
    Private Sub btnGoirai_kokyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Same flow as the delivery customer search, but the customer data goes to Value_051
        ' instead.
        Dim subForm As Form = New SubCliMstForm("1")

        Dim dialogReturn As System.Windows.Forms.DialogResult

        Dim dataRow As T070CliMst.ProductRow = Nothing
        dataRow = DirectCast(dataRow, T070CliMst.ProductRow)

        dialogReturn = DirectCast(subForm, SubCliMstForm).showSubDialog(dataRow)

        If dialogReturn = System.Windows.Forms.DialogResult.OK Then

            Ucl420107H02P01V01_Value_051.SetKokyakuData(dataRow)

            '記事取得
            service.SetKiji(dataRow.kiji1, dataRow.kiji2)

            Dim dataRow2 As System.Data.DataRow = T070SysControl.FindByPrimaryKey()
            If dataRow2 IsNot Nothing Then
                ' Here field4 decides: "1" moves the cursor to the requester phone field, and any
                ' other value moves it to the first article field of Value_061.
                Select Case DBHelper.GetString(dataRow2("field4"))
                    Case "1"
                        '電話番号
                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_tel, 2)
                    Case Else
                        '記事1
                        ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' 品名変更ボタンクリック時に品名変更画面を起動する
    ''' </summary>
    Private Sub btnShohin_nm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The product picker returns a row. On OK, Value_071 shows its values first, then
        ' InitShohinNm applies the same row to the service.
        Dim subForm As Form = New SubPdtMstForm()

        Dim dialogReturn As System.Windows.Forms.DialogResult

        Dim dataRow As T070PdtMst.ProductRow = Nothing
        dataRow = DirectCast(dataRow, T070PdtMst.ProductRow)

        dialogReturn = DirectCast(subForm, SubPdtMstForm).showSubDialog(dataRow)
        If dialogReturn = System.Windows.Forms.DialogResult.OK Then
            '品名と料金をセットする
            Ucl420107H02P01V01_Value_071.SetValue(dataRow)
            service.InitShohinNm(dataRow)
        End If
    End Sub

End Class
