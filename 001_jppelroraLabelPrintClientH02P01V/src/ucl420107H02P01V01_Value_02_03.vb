' Shows a user control for choosing mail type, invoice print type, cash-on-delivery type,
' registered/security type and a damage-compensation amount. On load it fills the print-number
' dropdown from the print label configuration table. It then registers the input controls in
' m_hsControl, grouped by field name, and in m_Controls as a flat list. SetInitData later copies
' header values from a T070DpcPlnTrxData into the radio buttons and dropdown. Its print-number
' step depends on the items that Load has already added to cmbPrint_no.
Option Explicit On
Option Strict On

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer

''' <summary>種別入力コントロール
''' </summary>
''' <remarks>
''' </remarks>
Public Class ucl420107H02P01V01_Value_02_03

    ''' <summary>画面ロード処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyClass.Load
        ' Skipping in design mode keeps the data query below from running inside the forms
        ' designer.
        If DesignMode Then
            Return
        End If
        '送り状種別ドロップダウンの設定
        Dim IL As New Z01I01V01.Controls.DropDownItems
        ' A blank first entry with a Nothing value lets the dropdown show no selection, so index 0
        ' always means not chosen.
        IL.Add(Nothing, String.Empty)
        Dim dtPrint As DataTable = Nothing
        dtPrint = Z01I01V01.Entity.T070PrtLblCnfMst.SelectPrintNoDropDownItems
        For Each row As DataRow In dtPrint.Rows
            '送り状種別コード値
            Dim print_no_cd As String = z01i01v01.Utility.Core.ReplaceNullValueAsString(row.Item("comprint_no"), String.Empty).Trim()
            '送り状種別コード名
            Dim print_no_nm As String = z01i01v01.Utility.Core.ReplaceNullValueAsString(row.Item("report_type_nm"), String.Empty)
            IL.Add(print_no_cd, print_no_nm)
        Next
        cmbPrint_no.SetItems(IL)
        ' A count of 2 means the blank entry plus exactly one real entry, so that single entry is
        ' picked automatically when the user can edit the dropdown.
        If cmbPrint_no.Items.Count = 2 And cmbPrint_no.Enabled Then
            cmbPrint_no.SelectedIndex = 1
        End If
        dtPrint.Dispose()

        ' Each key matches a header field name and lists every control for that field, including
        ' its panel.
        m_hsControl = New Hashtable
        m_hsControl("yubin_sbt") = New List(Of Control) From {rdoYubin_sbt1, rdoYubin_sbt2, rdoYubin_sbt3, rdoYubin_sbt5, rdoYubin_sbt6, rdoYubin_sbt7, rdoYubin_sbt8, rdoYubin_sbt9, PnlYubin_sbt}
        m_hsControl("print_no") = New List(Of Control) From {cmbPrint_no}
        m_hsControl("daibiki_sbt") = New List(Of Control) From {rdoDaibiki_sbt0, rdoDaibiki_sbt1, PnlDaibiki_sbt}
        m_hsControl("kakitome_security_sbt") = New List(Of Control) From {rdoKakitome_security_sbt0, rdoKakitome_security_sbt1, rdoKakitome_security_sbt2, rdoKakitome_security_sbt3, Pnlkakitome_security_sbt}
        m_hsControl("songaiyosyo_amn") = New List(Of Control) From {txtSongaiyosyo_amn}

        ' This flat list holds only the input controls, not the panels.
        m_Controls.Add(rdoYubin_sbt1)
        m_Controls.Add(rdoYubin_sbt2)
        m_Controls.Add(rdoYubin_sbt3)
        m_Controls.Add(rdoYubin_sbt5)
        m_Controls.Add(rdoYubin_sbt6)
        m_Controls.Add(rdoYubin_sbt7)
        m_Controls.Add(rdoYubin_sbt8)
        m_Controls.Add(rdoYubin_sbt9)
        m_Controls.Add(cmbPrint_no)
        m_Controls.Add(rdoDaibiki_sbt0)
        m_Controls.Add(rdoDaibiki_sbt1)
        m_Controls.Add(rdoKakitome_security_sbt0)
        m_Controls.Add(rdoKakitome_security_sbt1)
        m_Controls.Add(rdoKakitome_security_sbt2)
        m_Controls.Add(rdoKakitome_security_sbt3)
        m_Controls.Add(txtSongaiyosyo_amn)


    End Sub

    ''' <summary>初期データセット
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetInitData(ByVal argData As T070DpcPlnTrxData) As Boolean
        ' Returns True when at least one of the four header fields is not Nothing, and False when
        ' all are Nothing.
        SetInitData = False
        ''郵便種別
        If Not argData.Head.yubin_sbt Is Nothing Then
            ' rdoYubin_sbt2 is checked first as the fallback, so a value such as "2" or "4" that
            ' matches no test below leaves it selected.
            rdoYubin_sbt2.Checked = True
            If argData.Head.yubin_sbt = "1" Then
                rdoYubin_sbt1.Checked = True
            End If
            If argData.Head.yubin_sbt = "3" Then
                rdoYubin_sbt3.Checked = True
            End If
            If argData.Head.yubin_sbt = "5" Then
                rdoYubin_sbt5.Checked = True
            End If
            If argData.Head.yubin_sbt = "6" Then
                rdoYubin_sbt6.Checked = True
            End If
            If argData.Head.yubin_sbt = "7" Then
                rdoYubin_sbt7.Checked = True
            End If
            If argData.Head.yubin_sbt = "8" Then
                rdoYubin_sbt8.Checked = True
            End If
            If argData.Head.yubin_sbt = "9" Then
                rdoYubin_sbt9.Checked = True
            End If
            SetInitData = True
        End If

        ''代引種別
        If Not argData.Head.daibiki_sbt Is Nothing Then
            ' rdoDaibiki_sbt0 is the fallback, so any value other than "1" selects it.
            rdoDaibiki_sbt0.Checked = True
            If argData.Head.daibiki_sbt = "1" Then
                rdoDaibiki_sbt1.Checked = True
            End If

            SetInitData = True
        End If

        ''書留種別
        If Not argData.Head.kakitome_security_sbt Is Nothing Then
            ' This fallback makes any value outside "0" to "3" select rdoKakitome_security_sbt0.
            rdoKakitome_security_sbt0.Checked = True
            If argData.Head.kakitome_security_sbt = "0" Then
                rdoKakitome_security_sbt0.Checked = True
            ElseIf argData.Head.kakitome_security_sbt = "1" Then
                rdoKakitome_security_sbt1.Checked = True
            ElseIf argData.Head.kakitome_security_sbt = "2" Then
                rdoKakitome_security_sbt2.Checked = True
            ElseIf argData.Head.kakitome_security_sbt = "3" Then
                rdoKakitome_security_sbt3.Checked = True
            End If

            SetInitData = True
        End If

        ''送り状種類
        If Not argData.Head.print_no Is Nothing Then

            ' A blank code keeps the current choice unless nothing is selected yet, the list has
            ' exactly one real entry and the dropdown is enabled.
            If argData.Head.print_no.Trim.Equals(String.Empty) Then
                If cmbPrint_no.SelectedIndex <= 0 And cmbPrint_no.Items.Count = 2 And cmbPrint_no.Enabled Then
                    cmbPrint_no.SelectedIndex = 1

                End If
            Else
                ' Selection is by value against the trimmed codes from Load, so a stored code like
                ' "01 " still matches the item "01".
                cmbPrint_no.SelectedValue = argData.Head.print_no.Trim
            End If

            SetInitData = True
        End If


    End Function
End Class
