' Holds the express and delivery-designation inputs of a label-print screen. At runtime, Load
' fills the three designated-place dropdowns from the code master and limits the
' additional-service combo to four codes. It then registers the input controls in the shared
' m_hsControl table, keyed by field name, and in the m_Controls list. Afterwards, the event
' handlers keep the delivery-date inputs usable only for service code "6", fill the date from a
' picker dialog, and let the place-flag label toggle its checkbox.
Imports System.Data.SqlClient

Imports Priralor
Imports Byd.Connection

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' 速達／配達指定
''' </summary>
''' <remarks></remarks>
Public Class ucl420107H02P01V01_Value_08_02

    ''' <summary>
    ''' ロード処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Skipping this block in the designer keeps code-master lookups and control registration
        ' from running while the form is being edited.
        If Not Me.DesignMode Then

            ' 制御情報を初期化
            m_hsControl = New Hashtable()

            Dim shitei1 As DropDownItems
            Dim shitei2 As DropDownItems
            Dim chime As DropDownItems
            Dim tblShiteiBasyo1 As DataTable
            Dim tblShiteiBasyo2 As DataTable
            Dim tblChime As DataTable


#Region "指定場所第一希望"
            ' 第一希望 セット
            shitei1 = New DropDownItems()
            ' A blank first entry lets the first choice stay unselected; the chime list built
            ' below gets no blank entry.
            shitei1.Add("", "")
            ' 配達指定場所のテーブルからコードを登録
            tblShiteiBasyo1 = T070CodMst.GetCodeListSort("配達指定場所コード区分")
            For Each objRow As Data.DataRow In tblShiteiBasyo1.Rows
                ' code_no becomes the item value and code_nm the shown text, both trimmed so
                ' padded database values match on selection.
                Dim strValue As String = objRow("code_no").ToString().Trim
                Dim strText As String = objRow("code_nm").ToString().Trim
                shitei1.Add(strValue, strText)
            Next
            ' 追加
            cmbShiteibasyo_kibou1.SetItems(shitei1)
#End Region

#Region "指定場所第二希望"
            ' 第二希望 セット
            shitei2 = New DropDownItems()
            ' Both preference combos get their own item list from the same code category, so
            ' neither shares items with the other.
            shitei2.Add("", "")
            ' 配達指定場所のテーブルからコードを登録
            tblShiteiBasyo2 = T070CodMst.GetCodeListSort("配達指定場所コード区分")
            For Each objRow As Data.DataRow In tblShiteiBasyo2.Rows
                Dim strValue As String = objRow("code_no").ToString().Trim
                Dim strText As String = objRow("code_nm").ToString().Trim
                shitei2.Add(strValue, strText)
            Next
            ' 追加
            cmbShiteibasyo_kibou2.SetItems(shitei2)
#End Region

#Region "チャイム"
            chime = New DropDownItems()
            ' チャイム区分のテーブルからコードを登録
            tblChime = T070CodMst.GetCodeList("チャイム区分")
            ' The chime list uses GetCodeList rather than the sorted call used for the two place
            ' lists.
            For Each objRow As Data.DataRow In tblChime.Rows
                Dim strValue As String = objRow("code_no").ToString().Trim
                Dim strText As String = objRow("code_nm").ToString().Trim
                chime.Add(strValue, strText)
            Next
            ' 追加
            cmbShiteibasyo_chime.SetItems(chime)
#End Region
            ' 制御情報のコントロールを追加
            m_hsControl("haitatsushitei_sbt") = New List(Of Windows.Forms.Control) _
                                                  From {chkHaitatsushitei_sbt, CmbAddService}

            ' The date key groups the textbox with its picker button, so both are handled together
            ' through this table.
            m_hsControl("haitatsushitei_ymd") = New List(Of Windows.Forms.Control) _
                                                  From {txtHaitatsushitei_ymd, btnHaitatsushitei_ymd}

            m_hsControl("haitatsushitei_zon_kbn") = New List(Of Windows.Forms.Control) _
                                                      From {cmbHaitatsushitei_zon_kbn}

            m_hsControl("cvs_hanbetsu_cd") = New List(Of Windows.Forms.Control) _
                                               From {chkShiteibasyo_Flg}

            m_hsControl("cvs_gyosya_cd") = New List(Of Windows.Forms.Control) _
                                             From {cmbShiteibasyo_kibou1}

            m_hsControl("cvs_cvs_cd") = New List(Of Windows.Forms.Control) _
                                          From {cmbShiteibasyo_kibou2}

            m_hsControl("cvs_tenpo_cd") = New List(Of Windows.Forms.Control) _
                                            From {cmbShiteibasyo_chime}

            ' m_Controls receives the input controls but not the date button.
            m_Controls.Add(chkHaitatsushitei_sbt)
            m_Controls.Add(CmbAddService)

            ' The extra SQL fragment limits the service choices to codes 0, 6, 7 and 8; code 6
            ' drives the date enabling below.
            CmbAddService.SetItems(True, "AND code_no IN ('0', '6', '7', '8')")

            m_Controls.Add(txtHaitatsushitei_ymd)

            m_Controls.Add(cmbHaitatsushitei_zon_kbn)
            cmbHaitatsushitei_zon_kbn.SetItems()

            m_Controls.Add(chkShiteibasyo_Flg)
            m_Controls.Add(cmbShiteibasyo_kibou1)
            m_Controls.Add(cmbShiteibasyo_kibou2)
            m_Controls.Add(cmbShiteibasyo_chime)

        End If

    End Sub

    ''' <summary>
    ''' 速達/配達指定 &lt;配達指定日&gt;ボタン
    ''' </summary>
    Private Sub btnHaitatsushitei_ymd_Click(sender As Object, e As EventArgs) Handles btnHaitatsushitei_ymd.Click
        Dim frm As New SubDateForm
        ' The date is copied only on OK, so cancelling keeps any date already entered.
        If frm.ShowDialog = DialogResult.OK Then
            txtHaitatsushitei_ymd.Value = frm.SelectDate
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' 配達指定日逆コンサル
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CmbAddService_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbAddService.SelectedIndexChanged
        ' Only service "6" enables the date inputs. For example, picking "7" clears the date text
        ' and disables the label, textbox and button, so no stale date remains.
        If DBHelper.GetString(CmbAddService.SelectedValue).Trim() = "6" Then
            lblHaitatsushitei_ymd.Enabled = True
            txtHaitatsushitei_ymd.Enabled = True
            btnHaitatsushitei_ymd.Enabled = True
        Else
            txtHaitatsushitei_ymd.Text = ""
            txtHaitatsushitei_ymd.Enabled = False
            lblHaitatsushitei_ymd.Enabled = False
            btnHaitatsushitei_ymd.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 逆コンサル指定場所チェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub lblShiteibasyo_Flg_Click(sender As Object, e As EventArgs) Handles lblShiteibasyo_Flg.Click
        ' Clicking the label flips the checkbox, making the label act as a clickable caption.
        If chkShiteibasyo_Flg.Checked = False Then
            chkShiteibasyo_Flg.Checked = True
        ElseIf chkShiteibasyo_Flg.Checked = True Then
            chkShiteibasyo_Flg.Checked = False
        End If
    End Sub

End Class
