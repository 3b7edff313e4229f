' Drives one label-entry form: it fills the header labels, applies a chosen template, and moves
' the form to a saved page of this machine's records. SetPageData first reads the screen into a
' fresh record and compares it with the snapshot kept in compareRow. If they differ, it asks
' before throwing the edits away. It then loads the page's head and detail rows, fills the
' controls, and refreshes navigation and enablement. It ends by retaking the snapshot, so the next
' page move compares against what was last shown. SetTemplatePageData fills the form from the
' template tables instead and does not touch the snapshot.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.CenterInterface

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Byd.Connection.DBHelper

Imports jp.pelrora.LabelPrintClient.Z02I01V01.Common


Partial Public Class Svc420107H02P01V01_1
    Inherits ServiceBase

#Region "部品変数"

    ''' <summary>
    ''' Form whose controls every method here reads and writes; it is set once in the constructor.
    ''' </summary>
    Private m_form As Frm420107H02P01V01_1
    ''' <summary>
    ''' Entity whose CompareRow decides whether the user changed anything since the page was shown.
    ''' </summary>
    Private T070DpcPlnTrxHerEntity As T070DpcPlnTrxHer
    Protected stKeys As New stKey
    ''' <summary>
    ''' Screen values captured at the end of a successful SetPageData. They are the baseline for the
    ''' next type "2" change check.
    ''' </summary>
    Dim compareRow As New T070DpcPlnTrxHer.T070DpcPlnTrxData

#End Region

#Region "コンストラクタ"

    '------------------------------------------------------------------------
    ' <<メソッド名>>
    '    New
    '
    ' <<機能>>
    '    コンストラクタ
    '
    ' <<返り値>>
    '    なし
    '
    ' <<機能説明>>
    '    ・メンバ変数の初期化
    '
    '------------------------------------------------------------------------
    Public Sub New(ByVal argForm As Frm420107H02P01V01_1)
        '-------------------------------------------------------------------------------
        ' メンバ変数の初期化
        '-------------------------------------------------------------------------------
        '領域大分類
        m_form = CType(argForm, Frm420107H02P01V01_1)
        'データ入力項目
        T070DpcPlnTrxHerEntity = New T070DpcPlnTrxHer()


    End Sub


#End Region

#Region "業務固有のメソッド"

    '------------------------------------------------------------------------
    ' <<メソッド名>>
    '    SetHeadData
    '
    ' <<機能>>
    '    ヘッダコントロールのデータを表示する
    '
    ' <<返り値>>
    '    なし
    '
    ' <<機能説明>>
    '    ・ヘッダコントロールのデータを設定する。
    '
    '------------------------------------------------------------------------
    Public Overloads Sub SetHeadData()

        ' The login user comes from the shared Heads state, not from the form.
        With m_form

            .lblLogin_user_id.Text = Heads.login_user_id
            .lblProNm.Text = Frm420107H02P01V01_1.FORM_NM

        End With

    End Sub

    '------------------------------------------------------------------------
    ' <<メソッド名>>
    '    SetTemplatePageData
    '
    ' <<機能>>
    '    テンプレの設定を行う
    '
    ' <<返り値>>
    '    なし
    '
    ' <<機能説明>>
    '    ・引数の処理モード
    '
    '------------------------------------------------------------------------
    Public Sub SetTemplatePageData(ByVal fnc As Fnc420107H02P01V01_1, ByVal argProcessMode As Integer)

        Dim dtTempHead As DataTable

        Dim dtTempDetail As DataTable

        '2.テンプレから取得
        dtTempHead = EntTemplate.SelectTemplateHeadData(m_form.cmbTemplate.SelectedValue.ToString)
        ' The detail rows are fetched even when the template has no head row. They are used only
        ' when a head row exists.
        dtTempDetail = EntTemplate.SelectTemplateDetailData(m_form.cmbTemplate.SelectedValue.ToString)
        '1.送り状ともにテンプレが存在する場合
        If dtTempHead.Rows.Count > 0 Then
            'ヘッダコントロールに画面データを設定する
            SetFormData(dtTempHead, dtTempDetail, "1")
        End If

        'UPD 2014/11/28 個数入力枚数制御はSetTemplateSettingへ
        SetTemplateSetting(DBHelper.GetString(m_form.cmbTemplate.SelectedValue))
        ' Mode 1 clears the header after the template settings are applied, so the cleared values
        ' are what remain.
        If (argProcessMode = 1) Then   'ADD 2014/11/28

            ClearHeadData(m_form)

        End If

        '個数入力機能追加対応 ADD START 2014/11/28(金)
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))
        '個数入力機能追加対応 ADD END 2014/11/28(金)
    End Sub

    '------------------------------------------------------------------------
    ' <<メソッド名>>
    '    SetPageData
    '
    ' <<機能>>
    '    再表示したいページのデータをコントロールに設定する
    '
    ' <<返り値>>
    '    なし
    '
    ' <<機能説明>>
    '    ・
    '
    '------------------------------------------------------------------------
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_1, ByVal NowPage As Integer, ByVal type As String) As Boolean
        ' A literal is passed for the ByRef flag, so this overload's caller cannot tell a form
        ' switch from a normal page fill; both return True.
        Return SetPageData(fnc, NowPage, type, False, False)
    End Function

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' TITLE   : H02P05用SVC追加
    ' DATE    : 20120625
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_1, ByVal NowPage As Integer, ByVal type As String, ByRef changeFormFlag As Boolean, ByVal LoginAndNextFlg As Boolean) As Boolean
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' TITLE   : H02P05用SVC追加
        ' DATE    : 20120625
        ' MEMO    : データ変更チェックを追加
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Dim kosu As Integer

        Dim templateData As T070DpcPlnTrxHer.T070DpcPlnTrxData

        Dim tempRow As DataRow
        Dim dtHead As DataTable
        Dim dtDetail As DataTable
        Dim template_no As String
        Dim tplcnfTable As DataTable

        ' A fresh record holding the screen's current values, used only for the change comparison
        ' below.
        Dim SetData As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        '再表示前に変更チェックを行う

        'データを取得する
        GetData(SetData, 2)

        ' The unsaved-change prompt applies only to type "2" page moves, and is skipped when the
        ' move follows a login with next.
        If type = "2" And LoginAndNextFlg = False Then
            If Not T070DpcPlnTrxHerEntity.CompareRow(compareRow, SetData) Then
                'データに変更がある場合

                Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010007"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                ' Cancel is the default button. Choosing it returns False before any query,
                ' leaving the screen and compareRow as they were.
                If result = Windows.Forms.DialogResult.Cancel Then
                    '何もしない
                    Return False
                End If

            End If
        End If

        'ヘッダー部情報の取得
        dtHead = EntTemplate.SelectHeadData(SystemContext.MachineId, NowPage)

        ' When the page number has no saved row for this machine, nothing on screen changes and
        ' the caller gets False.
        If dtHead.Rows.Count <= 0 Then

            Return False

        End If

        ' Only the first head row is used; its kanri_no selects the detail rows.
        tempRow = dtHead.Rows(0)

        '明細部情報の取得
        dtDetail = EntTemplate.SelectDetailData(DBHelper.GetString(tempRow.Item("kanri_no")))

        'ユースケース分岐
        template_no = DBHelper.GetString(tempRow.Item("template_no"))

        '再表示前に届け先郵便番号が「5000001」の場合は手入力メッセージを表示

        If type = "2" AndAlso ChangeForm(YUPACK_KANYI, DBHelper.GetString(tempRow.Item("input_kbn")), m_form, NowPage) Then
            '手入力の場合、手入力用フォームに切り替える
            changeFormFlag = True
            ' The early return skips filling the controls and retaking compareRow, leaving that to
            ' the form that takes over.
            Return True
        End If



        'ヘッダコントロールに画面データを設定する
        SetFormData(dtHead, dtDetail, "2")
        '明細部データを設定する
        '(ここで設定解除の判断を行う)       '設定解除対応 2013/1/21 コメント解除
        '---------------------------------------

        templateData = New T070DpcPlnTrxHer.T070DpcPlnTrxData

        templateData = Me.GetTemplateData

        Me.m_form.Ucl420107H02P01V01_Value_031.SetView(templateData)

        'テンプレNo.をセットしてテンプレ設定ボタンを押下してください。

        If template_no <> "" Then
            ' An empty template number means the page was saved without a template, so the first
            ' combo entry is chosen.
            m_form.cmbTemplate.SelectedValue = template_no
        Else
            '初期表示時
            m_form.cmbTemplate.SelectedIndex = 0
        End If

        ' Template settings follow the page's own template number rather than a combo value the
        ' user may have picked.
        SetTemplateSetting(template_no)  '設定解除対応 2013/1/21 コメント解除


        SetTempData(dtHead, dtDetail)

        ' The row count for this machine bounds navigation; for example, 5 rows with NowPage 3
        ' shows page 3 of 5.
        kosu = EntTemplate.SelectDataCnt(SystemContext.MachineId)
        'ナビゲーションステータスの設定

        fnc.SetNavigationStatus(kosu, NowPage)

        'ヘッダに画面情報を表示する
        SetHeadData(m_form, kosu, NowPage)

        MotochakuCheck()

        SecurityCheck()

        CheckRadioButton()

        '印字ボタン制御
        SetPrintNoCheck(True)

        SetMailEnable()

        '個数入力機能追加対応 ADD START 2014/11/28(金)
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu.Trim), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))
        '個数入力機能追加対応 ADD END 2014/11/28(金)


        ''個数入力機能追加対応_複数送り状対応 ADD START
        SetSbtEnable(DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))
        ''個数入力機能追加対応_複数送り状対応 ADD END

        ''コントロールのenabaleの解除
        ''個数入力機能追加対応_複数送り状対応_一括設定対応 ADD START
        yuso_kosu = tempData.Head.yuso_kosu.Trim

        'ADD START 2013/02/08
        '--------------------------------------------
        Me.m_form.Ucl420107H02P01V01_Value_041.SetControlsEnable(True)

        ' Called again after SetControlsEnable(True), so the print-number state is reapplied over
        ' the blanket enabling.
        SetPrintNoCheck(True)
        'ADD END   2013/02/08
        '-------------------------------------------
        Me.m_form.Ucl420107H02P01V01_Value_041.CheckKyokudome()

        'テンプレートが存在する場合はテンプレート設定ボタンを押せなくする
        tplcnfTable = T070DTplCnf.FindByPrimaryKey(tempData.Head.com_member_id, tempData.Head.com_pc_id, tempData.Head.login_user_id, YUPACK_KANYI)
        ' A stored template configuration for this member, PC and user leaves only Clear usable.
        ' Otherwise only Set is usable, so exactly one of the two buttons is enabled.
        If tplcnfTable.Rows.Count > 0 Then
            With m_form
                .BtnTplSet.Enabled = False
                .BtnTplClr.Enabled = True
            End With
        Else
            With m_form
                .BtnTplClr.Enabled = False
                .BtnTplSet.Enabled = True
            End With
        End If

        SetConveniEnabled()

        ''コントロールのenabaleの解除
        ''個数入力機能追加対応_複数送り状対応_一括設定対応 ADD END

        ' This runs before compareRow is captured, so a value it changes is not taken for an
        ' edit on the next page switch.
        ShiteibasyoCheck()

        ' Snapshot of the fully prepared screen. Only edits made after this point count as changes
        ' on the next page move.
        GetData(compareRow, 2)

        Return True

    End Function

#End Region

End Class
