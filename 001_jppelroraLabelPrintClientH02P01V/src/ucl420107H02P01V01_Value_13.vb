' Sets up a leisure-related input group: on load it fills the combo boxes, maps field keys to the
' controls for each field in m_hsControl, binds the airport list, and adds the input controls to
' m_Controls. The play hour combo gets a blank entry plus 0 to 23, and the airport combo gets a
' blank row ahead of the table data. Two calendar buttons open SubDateForm and copy the chosen
' date into the play date or return-pickup date box. The return-pickup handler also pushes a
' Shift+Enter keystroke through its box before focus moves back to the button.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Partial Public Class ucl420107H02P01V01_Value_13

#Region "コントロール"

#Region "グループ内　－　初期化処理"

    ''' <summary>
    ''' グループ内　－　初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub otodoke_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The designer also raises Load, so returning here keeps the airport query and list
        ' building out of design-time rendering.
        If Me.DesignMode Then
            Return
        End If

        '------ コンボボックス作成　（前文）------

        'レジャー区分
        Me.cmbLeisure_kbn.SetItems()

        '利用便の　プレー・搭乗時間
        Dim hhitems As New DropDownItems
        ' A Nothing key with empty text puts a blank first item in the list, so no hour has to be
        ' chosen.
        hhitems.Add(Nothing, String.Empty)
        ' Key and display text are the same unpadded number, for example 7 gives key "7" and text
        ' "7".
        For i As Integer = 0 To 23
            Dim keyi As String = i.ToString
            Dim valuei As String = i.ToString
            hhitems.Add(keyi, valuei)
        Next
        Me.cmbPlay_hh.SetItems(hhitems)
        '------ コンボボックス作成　（後文）------

        m_hsControl = New Hashtable
        'm_hsControlの作成（前文）
        Dim clist As New List(Of Windows.Forms.Control)
        '空港利用区分
        m_hsControl("kukoriyo_kbn") = New List(Of Windows.Forms.Control) From {Me.PnlKukoriyo_kbn, Me.lblKukoriyo_kbn, Me.rdoKukoriyo_kbn0, Me.rdoKukoriyo_kbn1}

        '空港名
        m_hsControl("kuko_delvrydaynumutlmapIds") = New List(Of Windows.Forms.Control) From {Me.cmbKuko_delvrydaynumutlmapIds}

        '利用便名 
        m_hsControl("riyobin_nm") = New List(Of Windows.Forms.Control) From {Me.txtRiyobin_nm}

        'レジャー区分
        m_hsControl("leisure_kbn") = New List(Of Windows.Forms.Control) From {Me.cmbLeisure_kbn}

        'プレー・搭乗日、プレー・搭乗時間
        m_hsControl("play_ymd") = New List(Of Windows.Forms.Control) From {Me.txtPlay_ymd, Me.btnPlay_ymd}
        ' One key can hold several controls: play_ymd holds both the text box and its calendar
        ' button.
        m_hsControl("play_hh") = New List(Of Windows.Forms.Control) From {Me.cmbPlay_hh}
        'クラブ本数
        m_hsControl("club_honsu") = New List(Of Windows.Forms.Control) From {Me.txtClub_honsu}

        '復路集荷
        m_hsControl("fukurosyuka_ymd") = New List(Of Windows.Forms.Control) From {Me.txtFukurosyuka_ymd, Me.btnFukurosyuka_ymd}

        'm_hsControlの作成（後文）

        'データソース設定（前文）---------------------

        '空港・カウンターコード用DS
        Me.cmbKuko_delvrydaynumutlmapIds.ValueMember = "VALUE_MEMBER"
        Me.cmbKuko_delvrydaynumutlmapIds.DisplayMember = "DISPLAY_MEMBER"
        ' The returned table must have VALUE_MEMBER and DISPLAY_MEMBER columns, or the item
        ' assignments below fail.
        Dim dt_airport As DataTable = Entity.T021Airport.GetT021AirportData()
        Dim nrow As DataRow = dt_airport.NewRow()
        nrow.Item("VALUE_MEMBER") = String.Empty
        nrow.Item("DISPLAY_MEMBER") = String.Empty
        ' The blank row goes in at index 0 before the DataSource is set, so the empty choice is
        ' listed first.
        dt_airport.Rows.InsertAt(nrow, 0)
        Me.cmbKuko_delvrydaynumutlmapIds.DataSource = dt_airport

        'データソース設定（後文）---------------------

#Region "LeisureグループにコントロールをList"

        ' Only the input controls are added here; panels, labels and calendar buttons are left
        ' out.
        m_Controls.Add(Me.rdoKukoriyo_kbn0)
        m_Controls.Add(Me.rdoKukoriyo_kbn1)
        m_Controls.Add(Me.cmbKuko_delvrydaynumutlmapIds)
        m_Controls.Add(Me.txtRiyobin_nm)
        m_Controls.Add(Me.cmbLeisure_kbn)
        m_Controls.Add(Me.txtPlay_ymd)
        m_Controls.Add(Me.cmbPlay_hh)
        m_Controls.Add(Me.txtClub_honsu)
        m_Controls.Add(Me.txtFukurosyuka_ymd)
#End Region

    End Sub

#End Region

#Region "クリック　－　カレンダー"

    ''' <summary>
    ''' 外部サブフォーム表示　（プレー・搭乗日）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPlay_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay_ymd.Click
        Using sf As New jp.pelrora.LabelPrintClient.Z01I01V01.SubDateForm
            ' The date changes only on OK; a cancelled dialog leaves the box as it was.
            If sf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtPlay_ymd.Value = sf.SelectDate
            End If
        End Using
    End Sub

#End Region

#Region "クリック　－　カレンダー"

    ''' <summary>
    ''' 外部サブフォーム表示　（復路集荷日）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFukurosyuka_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFukurosyuka_ymd.Click
        Using sf As New jp.pelrora.LabelPrintClient.Z01I01V01.SubDateForm
            If sf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtFukurosyuka_ymd.Value = sf.SelectDate
                ' The box gets focus so the Shift+Enter sent next goes to it.
                Me.txtFukurosyuka_ymd.SetFocus()
                SendKeys.Send("+{Enter}")
                ' DoEvents handles the queued keystroke while the box still has focus, before
                ' focus moves to the button below.
                Windows.Forms.Application.DoEvents()

                Me.btnFukurosyuka_ymd.SetFocus()

            End If
        End Using
    End Sub

#End Region

#End Region

End Class
