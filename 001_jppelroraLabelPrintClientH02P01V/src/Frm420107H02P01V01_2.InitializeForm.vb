' Prepares the label entry form when it opens and then wires its controls to handlers that keep
' dependent controls and the preview panel in step. Initialization clears the controls and picks
' the active group from ProcessMode and from whether tmpData holds loaded data. ProcessMode 2
' locks the template controls and fills the page. Other modes load either template data or the
' existing record into the sub-panels. Handlers are attached only after loading, so value changes
' made during loading do not raise them, and the handlers needed for the starting state are called
' directly once instead.
Imports Byd.Connection

Partial Public Class Frm420107H02P01V01_2
    Inherits BaseEntryForm
    Implements IEntryForm

    ''' <summary>
    ''' The order matters: the base initialization and clearing run before any data is placed. Data
    ''' is placed before any AddHandler, and the mail-type correction at the end runs after the
    ''' handlers exist, so it does trigger them.
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        MyBase.ClearControlsValue()
        service.ClearView()
        fnc.SetControlStatus(ProcessMode)
        fnc.SetLoginButtonDefault()
        service.SetHeadData()
        ' ProcessMode 2 sets group 2 without calling SetGroupStatus. Otherwise, no loaded data
        ' gives group 1 and loaded data gives group 2, and SetGroupStatus is applied either way.
        If ProcessMode = 2 Then
            NowGroup = 2
        ElseIf Z01I01V01.Entity.T070DpcPlnTrxHer.isNothing(tmpData) Then
            NowGroup = 1
            fnc.SetGroupStatus(NowGroup)
        Else
            NowGroup = 2
            fnc.SetGroupStatus(NowGroup)
        End If
        ' 2013.07.02 CHANGE END 追加処理を考慮

        '追跡番号取込み設定を取得
        GetTsuisekiNoTorikomiFlg()

        If ProcessMode = 2 Then
            '登録モード＋複写の場合は取得データをセット
            btnClear.Enabled = False
            ' The page is filled from NowPage with the literal "1" passed through to service.
            service.SetPageData(fnc, NowPage, "1")
            cmbTemplate.Enabled = False
            '2013.04.04 CHANGE START
            'テンプレート処理中の場合があるため
            BtnTplSet.Enabled = False
            BtnTplClr.Enabled = False
            '2013.04.04 CHANGE END
            SettxtSongaiyosyo_amn_Enabled(Nothing, Nothing)
            ' A flag of "1" locks all fourteen mail, cash-on-delivery and registered-security
            ' radio buttons. Any other value re-enables every one of them.
            If tsuiseki_no_torikomi_flg.Equals("1") Then
                With Ucl420107H02P01V01_Value_02_011
                    .rdoYubin_sbt1.Enabled = False
                    .rdoYubin_sbt2.Enabled = False
                    .rdoYubin_sbt3.Enabled = False
                    .rdoYubin_sbt5.Enabled = False
                    .rdoYubin_sbt6.Enabled = False
                    .rdoYubin_sbt7.Enabled = False
                    .rdoYubin_sbt8.Enabled = False
                    .rdoYubin_sbt9.Enabled = False
                    .rdoDaibiki_sbt0.Enabled = False
                    .rdoDaibiki_sbt1.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt1.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .rdoKakitome_security_sbt3.Enabled = False
                End With
            Else
                With Ucl420107H02P01V01_Value_02_011
                    .rdoYubin_sbt1.Enabled = True
                    .rdoYubin_sbt2.Enabled = True
                    .rdoYubin_sbt3.Enabled = True
                    .rdoYubin_sbt5.Enabled = True
                    .rdoYubin_sbt6.Enabled = True
                    .rdoYubin_sbt7.Enabled = True
                    .rdoYubin_sbt8.Enabled = True
                    .rdoYubin_sbt9.Enabled = True
                    .rdoDaibiki_sbt0.Enabled = True
                    .rdoDaibiki_sbt1.Enabled = True
                    .rdoKakitome_security_sbt0.Enabled = True
                    .rdoKakitome_security_sbt1.Enabled = True
                    .rdoKakitome_security_sbt2.Enabled = True
                    .rdoKakitome_security_sbt3.Enabled = True
                End With
            End If
            Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.Focus()

        Else
            Dim tmpTrxLocal As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
            tmpTrxLocal = New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

            ' Without loaded data, the template data is used only for the preview panel further
            ' down. With loaded data, the record is pushed into the form and the dependent checks
            ' run against it.
            If Z01I01V01.Entity.T070DpcPlnTrxHer.isNothing(tmpData) Then
                '取得データが存在しない場合（基本モード）
                tmpTrxLocal = service.GetTemplateData()
            Else
                '取得データが存在する場合（修正モード）
                tmpTrxLocal = tmpData
                'データをセット
                service.SetFormData(tmpTrxLocal)
                '項目のテキストのマスタの値を挿入
                service.InsertMathItem(cmbTemplate)
                SettxtSongaiyosyo_amn_Enabled(Nothing, Nothing)
                service.MotochakuCheck()
                service.YubinCheck()
                service.SetMailEnable()
                service.SetPrintNoCheck()

                '局留チェック
                Ucl420107H02P01V01_Value_04_011.CheckKyokudome()
                service.SetLabelEnabled(Me.Controls)
                ' A missing mail type is defaulted to "2" before SetPrintNoControl reads the
                ' record, so the print-number combo is built from a filled value.
                If tmpTrxLocal.Head.yubin_sbt Is Nothing Then
                    tmpTrxLocal.Head.yubin_sbt = "2"
                End If
                service.SetPrintNoControl(tmpTrxLocal, Ucl420107H02P01V01_Value_02_011.cmbPrint_no)
                Ucl420107H02P01V01_Value_011.txtHaisoyoteidd_ymd.SetFocus()
            End If
            ' The preview panel gets tmpTrxLocal in both cases: template data for a new entry, the
            ' loaded record for an edit.
            Ucl420107H02P01V01_Value_031.SetView(tmpTrxLocal)

            ' The first template is selected only when the list is non-empty. An empty combo is
            ' left without a selection.
            If cmbTemplate.Items.Count > 0 Then
                cmbTemplate.SelectedIndex = 0
            End If
            Dim defaultTemplateNo As String = System.String.Empty
            ' defaultTemplateNo starts empty. SetDefaultDetailData runs only if the service call
            ' leaves a non-empty template number in it.
            service.InitializeDefaultTemplateNo(cmbTemplate, "02", defaultTemplateNo)
            If Not System.String.IsNullOrEmpty(defaultTemplateNo) Then
                SetDefaultDetailData()
            End If

            ' When panel 02 reports that it applied initial data, the handlers for its radio
            ' buttons are called by hand, because they are not attached yet.
            If Ucl420107H02P01V01_Value_02_011.SetInitData(tmpData) Then
                Dim ee As New EventArgs
                RadioCheckChanged(Me, ee)
                RadioMotochakuCheckChanged(Me, ee)
                SettxtSongaiyosyo_amn_Enabled(Me, ee)
            End If

            Ucl420107H02P01V01_Value_04_011.SetInitData(tmpData)
            Ucl420107H02P01V01_Value_05_011.SetInitData(tmpData)
            Ucl420107H02P01V01_Value_07_011.SetInitData(tmpData)
        End If

        Dim e As New EventArgs
        ' YubinCheck runs once for the starting mail type in every mode, since the mail-type
        ' handlers below are not yet attached.
        RadioYubinChanged(Me, e)

        ' Several buttons get more than one handler, and handlers run in the order they are added.
        ' For rdoYubin_sbt1, for example, RadioCheckChanged runs first, then RadioYubinChanged,
        ' then ChkZipChanged.
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt2.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt3.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt5.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt6.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt7.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt8.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt1.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt1.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.CheckedChanged, AddressOf RadioCheckChanged
        AddHandler Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.CheckedChanged, AddressOf RadioCheckChanged
        ' The four registered-security buttons also drive the enabled state of the amount box, on
        ' top of the preview refresh wired above.
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.CheckedChanged, AddressOf SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt1.CheckedChanged, AddressOf SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.CheckedChanged, AddressOf SettxtSongaiyosyo_amn_Enabled
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.CheckedChanged, AddressOf SettxtSongaiyosyo_amn_Enabled

        AddHandler Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt0.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt1.CheckedChanged, AddressOf RadioMotochakuCheckChanged
        AddHandler Ucl420107H02P01V01_Value_04_011.btnTodoke_kokyaku.Click, AddressOf btnTodoke_kokyaku_Click
        AddHandler Ucl420107H02P01V01_Value_05_011.btnGoirai_kokyaku.Click, AddressOf btnGoirai_kokyaku_Click
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt2.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt3.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt5.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt6.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt7.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt8.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.CheckedChanged, AddressOf RadioYubinChanged
        AddHandler Ucl420107H02P01V01_Value_07_011.btnShohin_nm.Click, AddressOf btnShohin_nm_Click

        ' checkSoutatsuDate runs after the mail-type handlers are attached but before the
        ' zip-change handlers are.
        checkSoutatsuDate()

        ' The postcode text and every mail-type button feed ChkZipChanged, so a change of either
        ' postcode or mail type re-runs the zip logic.
        AddHandler Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_zip.TextChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt2.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt3.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt5.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt6.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt7.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt8.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.CheckedChanged, AddressOf ChkZipChanged
        AddHandler Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.CheckedChanged, AddressOf ChkZipChanged
        '処理通番
        AddHandler Ucl420107H02P01V01_Value_02_011.cmbPrint_no.SelectedIndexChanged, AddressOf RadioPrintNoCheckChanged
        AddHandler Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.SelectedIndexChanged, AddressOf cmbAtsusa_kbnChanged

        '2012.10.18 災害番号、指定場所の項目を追加 CHANGE START
        AddHandler Ucl420107H02P01V01_Value_08_011.chkShiteibasyo_Flg.CheckedChanged, AddressOf chkShiteibasyo_FlgChanged
        ' ShiteibasyoCheck is applied once for the starting state right after its checkbox handler
        ' is attached.
        service.ShiteibasyoCheck()
        '2012.10.18 災害番号、指定場所の項目を追加 CHANGE END

        service.InitFlg = False

        '2013.02.25 CHANGE START
        '項目名：窓口差出  FROM:メール便(2)に変更になっているため、メール便に変更する対応を行う
        If Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt5.Checked Then
            ' The handlers are attached by now. If this changes rdoYubin_sbt2 from unchecked to
            ' checked, its RadioCheckChanged, RadioYubinChanged and ChkZipChanged run in that
            ' order, after InitFlg has already been cleared.
            Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt2.Checked = True
        End If
        '2013.02.25 CHANGE END

    End Sub

    ''' <summary>
    ''' sender and e are never read, which is why the initialization can call this with Me and an
    ''' empty EventArgs. The preview is rebuilt from service.GetTemplateData on each call.
    ''' </summary>
    Private Sub RadioCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim tmpTrxLocal As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        tmpTrxLocal = New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        'データをセット
        tmpTrxLocal = service.GetTemplateData()

        Ucl420107H02P01V01_Value_031.SetView(tmpTrxLocal)
    End Sub

    ''' <summary>
    ''' The print-number combo is rebuilt from GetDataForPrintNo rather than from template data,
    ''' unlike the preview refresh above.
    ''' </summary>
    Public Sub SetPrintNoControl(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tmpTrxLocal As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        tmpTrxLocal = New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        'データをセット
        tmpTrxLocal = service.GetDataForPrintNo()

        service.SetPrintNoControl(tmpTrxLocal, Ucl420107H02P01V01_Value_02_011.cmbPrint_no)
    End Sub

    ''' <summary>
    ''' RadioMotochakuCheckChanged and RadioYubinChanged ignore their arguments and only re-run the
    ''' matching service check, so they can be called directly as well as by events.
    ''' </summary>
    Private Sub RadioMotochakuCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        service.MotochakuCheck()
    End Sub

    Private Sub RadioYubinChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        service.YubinCheck()
    End Sub

    Private Sub btnTodoke_kokyaku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The delivery-customer lookup passes "2", while the requester lookup below passes "1".
        ' The panel is updated only when the dialog returns OK.
        Dim form As Z01I01V01.SubCliMstForm = New Z01I01V01.SubCliMstForm("2")
        Dim selectedRow As Z01I01V01.Entity.T070CliMst.ProductRow
        selectedRow = Nothing
        If form.showSubDialog(selectedRow) = DialogResult.OK Then
            Ucl420107H02P01V01_Value_04_011.SetKokyakuData(selectedRow)
            ' Focus after selection depends on field7 of the system control row: any value other
            ' than "1" sends the cursor to the requester key code with mode 1, and "1" sends it to
            ' the delivery phone with mode 2. With no row, focus is left as it is.
            Dim row1 As DataRow = Z01I01V01.Entity.T070SysControl.FindByPrimaryKey()
            If row1 IsNot Nothing Then
                If DBHelper.GetString(row1("field7")) <> "1" Then
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_key_cd, 1) '依頼者(手打ちマスタ事前)
                Else
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_04_011.txtTodoke_kokyaku_tel, 2)
                End If
            End If
        End If
    End Sub

    Private Sub btnGoirai_kokyaku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim form As Z01I01V01.SubCliMstForm = New Z01I01V01.SubCliMstForm("1")
        Dim selectedRow As Z01I01V01.Entity.T070CliMst.ProductRow
        selectedRow = Nothing
        If form.showSubDialog(selectedRow) = DialogResult.OK Then
            Ucl420107H02P01V01_Value_05_011.SetKokyakuData(selectedRow)
            Dim row1 As DataRow = Z01I01V01.Entity.T070SysControl.FindByPrimaryKey()
            If row1 IsNot Nothing Then
                ' Same pattern as the delivery lookup, but keyed on field4. A value other than "1"
                ' moves to the product name with mode 1, and "1" moves to the requester phone with
                ' mode 2.
                If DBHelper.GetString(row1("field4")) <> "1" Then
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_07_011.txtShohin_nm, 1) '品名(手打ちマスタ事前)
                Else
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_05_011.txtGoirai_kokyaku_tel, 2)
                End If
            End If
        End If
    End Sub

    Private Sub btnShohin_nm_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim form As Z01I01V01.SubPdtMstForm = New Z01I01V01.SubPdtMstForm()
        Dim selectedRow As Z01I01V01.Entity.T070PdtMst.ProductRow
        selectedRow = Nothing
        ' On OK, the chosen product row is written into panel 07 first, and then the service
        ' initializes its product-name handling from the same row.
        If form.showSubDialog(selectedRow) = DialogResult.OK Then
            Ucl420107H02P01V01_Value_07_011.SetValue(selectedRow)
            service.InitShohinNm(selectedRow)
        End If
    End Sub

End Class
