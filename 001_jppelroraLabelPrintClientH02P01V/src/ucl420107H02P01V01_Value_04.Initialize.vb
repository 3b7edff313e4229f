' Sets up a collapsible group box for delivery-destination entry. The constructor fixes two
' defaults around the designer's InitializeComponent call. The Load handler, which does nothing in
' design mode, fills the honorific combo box and then builds two lookups. m_hsControl maps each
' field key to every control tied to that field, including related buttons, labels and panels.
' m_Controls collects only the input controls themselves, in the same order as the keys.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class ucl420107H02P01V01_Value_04
    Inherits Z01I01V01.Controls.CollapseGroupBox

    ''' <summary>
    ''' YuMailMatomeMode is set before InitializeComponent, so it already holds False while the
    ''' designer code runs. OwnerService is cleared afterwards.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        YuMailMatomeMode = False 'ゆうメールまとめるモード（デフォルトはFalse）

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        OwnerService = Nothing  '本クラスのオーナーサービス
    End Sub

    ''' <summary>
    ''' Starts as Nothing from the constructor, and nothing in this file assigns it a different
    ''' value.
    ''' </summary>
    Friend Property OwnerService As ServiceBase

#Region "Loadイベント"

    Private Sub otodoke_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Returning here in design mode keeps the designer from running SetItems or building the
        ' lookups.
        If Me.DesignMode = True Then
            Return
        End If

        ' 敬称コンボボックスの設定
        cmbTodoke_keisho_kbn.SetItems(True)

        ' Index 1 is selected only when at least two items exist. With zero or one item the
        ' selection is left unchanged, so the index never goes out of range.
        If cmbTodoke_keisho_kbn.Items.Count > 1 Then
            cmbTodoke_keisho_kbn.SelectedIndex = 1
        End If

        ' A new Hashtable is built on each Load. It is keyed by field name, and each value is a
        ' List(Of Control).
        m_hsControl = New Hashtable

        ' lstCon gets a fresh list before each key, so no two keys share a list. Adding controls
        ' after the list is stored still works, because the table holds the list itself.
        Dim lstCon As List(Of Control)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kokyaku_key_cd") = lstCon
        lstCon.Add(txtTodoke_kokyaku_key_cd)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kokyaku_tel") = lstCon
        lstCon.Add(txtTodoke_kokyaku_tel)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kokyaku_zip") = lstCon
        lstCon.Add(txtTodoke_kokyaku_zip)
        lstCon.Add(btnZipToAdr)
        lstCon.Add(btnAdrToZip)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kokyaku_adr1") = lstCon
        lstCon.Add(txtTodoke_kokyaku_adr1)
        ' btnTodoke_kokyaku_adr is added to the adr1, adr2 and adr3 lists, so one button belongs
        ' to three keys.
        lstCon.Add(btnTodoke_kokyaku_adr)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kokyaku_adr2") = lstCon
        lstCon.Add(txtTodoke_kokyaku_adr2)
        lstCon.Add(btnTodoke_kokyaku_adr)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kokyaku_adr3") = lstCon
        lstCon.Add(txtTodoke_kokyaku_adr3)
        lstCon.Add(btnTodoke_kokyaku_adr)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kokyaku1_nm") = lstCon
        lstCon.Add(txtTodoke_kokyaku1_nm)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kokyaku2_nm") = lstCon
        lstCon.Add(txtTodoke_kokyaku2_nm)

        lstCon = New List(Of Control)
        m_hsControl("todoke_keisho_kbn") = lstCon
        lstCon.Add(cmbTodoke_keisho_kbn)

        lstCon = New List(Of Control)
        m_hsControl("todoke_mail1_adr") = lstCon
        lstCon.Add(txtTodoke_mail1_adr)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kyokudome_kbn") = lstCon
        lstCon.Add(chkTodoke_kyokudome_kbn)
        lstCon.Add(lblTodoke_kyokudome_kbn)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kyokudome_zip") = lstCon
        lstCon.Add(txtTodoke_kyokudome_zip)
        lstCon.Add(LinkLabel1)
        lstCon.Add(btnSearch)

        lstCon = New List(Of Control)
        m_hsControl("todoke_kyokudomemail_kbn") = lstCon
        lstCon.Add(rdoTodoke_kyokudomemail_kbn0)
        lstCon.Add(rdoTodoke_kyokudomemail_kbn1)
        ' Each radio-pair key also holds its container panel, so the panel is grouped with both
        ' options.
        lstCon.Add(pnlTodoke_kyokudomemail_kbn)

        lstCon = New List(Of Control)
        m_hsControl("todoke_haitatsumail_kbn") = lstCon
        lstCon.Add(rdoTodoke_haitatsumail_kbn0)
        lstCon.Add(rdoTodoke_haitatsumail_kbn1)
        lstCon.Add(pnlTodoke_haitatsumail_kbn)

        lstCon = New List(Of Control)
        m_hsControl("todoke_saihaitatsumail_kbn") = lstCon
        lstCon.Add(rdoTodoke_saihaitatsumail_kbn0)
        lstCon.Add(rdoTodoke_saihaitatsumail_kbn1)
        lstCon.Add(pnlTodoke_saihaitatsumail_kbn)

        ' Only input controls go here, with no buttons, labels or panels. Both radio buttons of
        ' each pair are included.
        m_Controls.Add(txtTodoke_kokyaku_key_cd)
        m_Controls.Add(txtTodoke_kokyaku_tel)
        m_Controls.Add(txtTodoke_kokyaku_zip)
        m_Controls.Add(txtTodoke_kokyaku_adr1)
        m_Controls.Add(txtTodoke_kokyaku_adr2)
        m_Controls.Add(txtTodoke_kokyaku_adr3)
        m_Controls.Add(txtTodoke_kokyaku1_nm)
        m_Controls.Add(txtTodoke_kokyaku2_nm)
        m_Controls.Add(cmbTodoke_keisho_kbn)
        m_Controls.Add(txtTodoke_mail1_adr)
        m_Controls.Add(chkTodoke_kyokudome_kbn)
        m_Controls.Add(txtTodoke_kyokudome_zip)
        m_Controls.Add(rdoTodoke_kyokudomemail_kbn0)
        m_Controls.Add(rdoTodoke_kyokudomemail_kbn1)
        m_Controls.Add(rdoTodoke_haitatsumail_kbn0)
        m_Controls.Add(rdoTodoke_haitatsumail_kbn1)
        m_Controls.Add(rdoTodoke_saihaitatsumail_kbn0)
        m_Controls.Add(rdoTodoke_saihaitatsumail_kbn1)

    End Sub

#End Region

End Class
