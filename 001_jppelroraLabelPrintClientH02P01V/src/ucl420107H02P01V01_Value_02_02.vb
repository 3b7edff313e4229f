' When the control loads outside the designer, it fills the invoice-type combo from
' T070PrtLblCnfMst.SelectPrintNoDropDownItems and registers its input controls in m_hsControl and
' m_Controls. SetInitData then copies stored header values from a T070DpcPlnTrxData into the radio
' buttons and the combo. Selecting a combo entry by value only works once the Load handler has
' filled the items.
Imports System.Data
Imports System.Data.SqlClient
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Byd.ConnectionAccessor

Partial Public Class ucl420107H02P01V01_Value_02_02
    'コンストラクタ
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
    ''' <summary>
    ''' Everything is skipped in design mode, so the form designer never runs the database lookup or
    ''' fills the control lists.
    ''' </summary>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If (Me.DesignMode = False) Then

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '送り状種別
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim items As DropDownItems = New DropDownItems()
            ' A blank entry with a Nothing value sits at index 0, so the combo can show no choice.
            ' This is why later checks treat a count of 2 as a single real option.
            items.Add(Nothing, String.Empty)
            Dim dt As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems()

            For Each dr As DataRow In dt.Rows

                ' データ
                Dim strPrint_No As String = Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim
                Dim strKanji As String = Core.ReplaceNullValueAsString(dr("report_type_nm"), String.Empty)

                ' コンボボックスへ追加
                items.Add(strPrint_No, strKanji)

            Next dr
            Me.cmbPrint_no.SetItems(items)

            'コンボボックス　１項目のみの場合は１項目目を選択するよう変更
            If (Me.cmbPrint_no.Items.Count = 2 And cmbPrint_no.Enabled = True) Then
                cmbPrint_no.SelectedIndex = 1
            End If
            dt.Dispose()

            ' Each data field name maps to the controls that edit it, including the container
            ' panel, so the field and its controls can be handled together.
            Me.m_hsControl = New Hashtable()
            Me.m_hsControl("motochaku_sbt") = _
                New List(Of System.Windows.Forms.Control) _
                    (New System.Windows.Forms.Control() {rdoMoto_sbt, _
                                    rdoChaku_sbt, _
                                    rdoDaibiki_sbt, _
                                    pnlMotochaku_sbt})

            Me.m_hsControl("kakitome_security_sbt") = _
                New List(Of System.Windows.Forms.Control) _
                    (New System.Windows.Forms.Control() {rdoKakitome_security_sbt0, _
                                    rdoKakitome_security_sbt2, _
                                    pnlKakitome_security_sbt})

            Me.m_hsControl("print_no") = _
                New List(Of System.Windows.Forms.Control) _
                    (New System.Windows.Forms.Control() {cmbPrint_no})

            Me.m_hsControl("songaiyosyo_amn") = _
                New List(Of System.Windows.Forms.Control) _
                    (New System.Windows.Forms.Control() {txtSongaiyosyo_amn})

            Me.m_hsControl("field_yobi05") = _
                New List(Of System.Windows.Forms.Control) _
                    (New System.Windows.Forms.Control() {rdo_Jyuryo_sbt0, _
                                    rdo_Jyuryo_sbt1, _
                                    PnlJyuryo_sbt})

            ' Only the input controls are added here, not the panels.
            Me.m_Controls.Add(Me.rdoMoto_sbt)
            Me.m_Controls.Add(Me.rdoChaku_sbt)
            Me.m_Controls.Add(Me.rdoDaibiki_sbt)
            Me.m_Controls.Add(Me.rdoKakitome_security_sbt0)
            Me.m_Controls.Add(Me.rdoKakitome_security_sbt2)
            Me.m_Controls.Add(Me.txtSongaiyosyo_amn)
            Me.m_Controls.Add(Me.cmbPrint_no)
            Me.m_Controls.Add(Me.rdo_Jyuryo_sbt0)
            Me.m_Controls.Add(Me.rdo_Jyuryo_sbt1)

        End If

    End Sub
    ''' <summary>
    ''' Returns True when any motochaku, daibiki, security or print_no value is stored, even one
    ''' that no branch recognises. False means the defaults stay in place.
    ''' </summary>
    Public Function SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean

        'false:T070にデータがない場合(デフォルト値をセット) true:データがある場合
        SetInitData = False

        '元着代引き
        If Not (argData.Head.motochaku_sbt Is Nothing) Then
            If argData.Head.motochaku_sbt = "0" Then
                rdoMoto_sbt.Checked = True
            End If
            If argData.Head.motochaku_sbt = "1" Then
                rdoChaku_sbt.Checked = True
            End If
            SetInitData = True
        End If

        '代引
        If Not (argData.Head.daibiki_sbt Is Nothing) Then
            If argData.Head.daibiki_sbt = "1" Then
                rdoDaibiki_sbt.Checked = True
            End If
            SetInitData = True
        End If

        'セキュリティ
        If argData.Head.horei_sbt <> "2" AndAlso argData.Head.field_yobi05 <> "1" Then
            If Not (argData.Head.kakitome_security_sbt Is Nothing) Then
                ' rdoKakitome_security_sbt0 is checked first as a fallback, so any value other
                ' than "2" (for example "1") leaves it checked.
                rdoKakitome_security_sbt0.Checked = True
                If argData.Head.kakitome_security_sbt = "0" Then
                    rdoKakitome_security_sbt0.Checked = True
                ElseIf argData.Head.kakitome_security_sbt = "2" Then
                    rdoKakitome_security_sbt2.Checked = True
                End If
                SetInitData = True
            End If
        End If

        '送り状種別
        If Not (argData.Head.print_no Is Nothing) Then
            ' A blank stored print number falls back to auto-picking the single real option, but
            ' only while nothing beyond the blank entry is selected.
            If argData.Head.print_no.Trim.Equals(String.Empty) Then
                'コンボボックス　１項目のみの場合は１項目目を選択するよう変更
                If (Me.cmbPrint_no.SelectedIndex <= 0 And Me.cmbPrint_no.Items.Count = 2 And cmbPrint_no.Enabled = True) Then
                    cmbPrint_no.SelectedIndex = 1
                End If
            Else
                ' The stored value is trimmed to match the trimmed item values loaded in
                ' goirai_Load.
                cmbPrint_no.SelectedValue = argData.Head.print_no.Trim
            End If
            SetInitData = True
        End If

    End Function

End Class
