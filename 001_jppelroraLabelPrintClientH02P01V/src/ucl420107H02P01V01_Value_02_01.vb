' A user control that, on load, fills a print-number dropdown from a lookup query and groups its
' input controls under field names. SetInitData then sets those controls from a header record:
' mail-type, cash-on-delivery and registered-security radio buttons, and the print number.
' SetInitData works only after the load handler has filled the combo items, because the
' print-number branch selects by index and by value. It returns True when at least one of the four
' header fields is non-null.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class ucl420107H02P01V01_Value_02_01

#Region "ü¿Ĵü[ühÇƢĞʼn"

    '''-------------------------------------------------------------------------
    ''' <summary>
    ''' ücİyÉãü`Ḟüøü[üɮü[ƉửÃßėĂÛÃµüÜü·üB
    ''' </summary>
    ''' <param name="e">System.EventArgs</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Coding]	2009/11/13
    ''' </history>
    '''-------------------------------------------------------------------------
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Returns early in the designer, so no query runs and no control lists are built there.
        If Me.DesignMode Then Return

#Region "ü˙݂ͺ°ÄĢåØ"
        Dim ds As DropDownItems
        '1.üXü^üCü½ü[přp¦§Û°ęĚüĺÖZĚÝéŘpnhðæ¾ü·él
        ds = New DropDownItems
        ' The first entry has a Nothing key and empty text, so index 0 means nothing chosen and
        ' query rows start at index 1.
        ds.Add(Nothing, String.Empty)

        Dim dt As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems()

        For Each dr As DataRow In dt.Rows
            ' Null columns become empty strings, and the number is trimmed so it matches the
            ' trimmed value that SetInitData selects by.
            Dim strPrintno As String = Core.ReplaceNullValueAsString(dr.Item("comprint_no"), String.Empty).Trim()
            Dim strPrintnm As String = Core.ReplaceNullValueAsString(dr.Item("report_type_nm"), String.Empty)
            ds.Add(strPrintno, strPrintnm)
        Next

        '2.ę²Ę˙hĚlđĘ»Ä®č»ĻÄÝé
        cmbPrint_no.SetItems(ds)
        ' A count of 2 means the blank entry plus exactly one print number, so that single number
        ' is preselected when the combo is enabled.
        If cmbPrint_no.Items.Count = 2 And cmbPrint_no.Enabled = True Then
            cmbPrint_no.SelectedIndex = 1
        End If

        ' The table is disposed only after its rows have been copied into ds.
        dt.Dispose()
#End Region

        '2.üRü“ü[üĶü˘éĆ·éĹĆÉĆé§¦åÄpÄ·émµ¬Ä˝ĚĚőü·üB
        m_hsControl = New Hashtable
        ' Each key is a field name mapped to its input controls, and each radio-button group's
        ' list ends with its containing panel.
        m_hsControl("yubin_sbt") = New List(Of Control) From {rdoYubin_sbt1, rdoYubin_sbt2, rdoYubin_sbt3, rdoYubin_sbt5, rdoYubin_sbt6, rdoYubin_sbt7, rdoYubin_sbt8, rdoYubin_sbt9, PnlYubin_sbt}
        m_hsControl("print_no") = New List(Of Control) From {cmbPrint_no}
        m_hsControl("daibiki_sbt") = New List(Of Control) From {rdoDaibiki_sbt0, rdoDaibiki_sbt1, PnlDaibiki_sbt}

        m_hsControl("kakitome_security_sbt") = New List(Of Control) From {rdoKakitome_security_sbt0, rdoKakitome_security_sbt1, rdoKakitome_security_sbt2, rdoKakitome_security_sbt3, Pnlkakitome_security_sbt}
        m_hsControl("songaiyosyo_amn") = New List(Of Control) From {txtSongaiyosyo_amn}

        '3.üRü“ü[ü˙ưttÉãü`Ḟü[üāüXügɮü[ƉöÄ˙Âü N ü·üB
        'ü üWü I üuüRü“ü[ü ü𶳾é Åü Ṡëq üuüNęɮü[ü 
        'ü¨ü{ü¸ü^üEü‰ü^üEü¨üfü£ü^üo ü 
        'üCü“ü^üüü[ütü F¨ü[ü­üügü˝ü 
        'üfü‰ü^ü£ü‰ü^üCü“ü[üœüb".
        m_Controls.Add(rdoYubin_sbt1)
        m_Controls.Add(rdoYubin_sbt2)
        m_Controls.Add(rdoYubin_sbt3)
        m_Controls.Add(rdoYubin_sbt5)
        m_Controls.Add(rdoYubin_sbt6)
        m_Controls.Add(rdoYubin_sbt7)
        m_Controls.Add(rdoYubin_sbt8)
        m_Controls.Add(rdoYubin_sbt9)

        ' m_Controls gets the same inputs as m_hsControl but without the panels, in a flat list in
        ' this order.
        m_Controls.Add(cmbPrint_no)
        m_Controls.Add(rdoDaibiki_sbt0)
        m_Controls.Add(rdoDaibiki_sbt1)
        m_Controls.Add(rdoKakitome_security_sbt0)
        m_Controls.Add(rdoKakitome_security_sbt1)
        m_Controls.Add(rdoKakitome_security_sbt2)
        m_Controls.Add(rdoKakitome_security_sbt3)
        m_Controls.Add(txtSongaiyosyo_amn)
    End Sub

#End Region

#Region "ü÷üCüu"

    ''' <summary>
    ''' üpü[ü^ü[ü“üJü“ü^üēĂ˘üf üúÇƢĞʼn
    ''' </summary>
    ''' <param name="argData">T070DpcPlnTrxHer : ü˙ü[ü^</param>
    ''' <returns>True : üpü[ü^ü[ü“šïíéé Ä˝Ęĺ echo Akeitai Åü ·</returns>
    ''' <remarks></remarks>
    Public Function SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean

        ' This stays False unless at least one of the four header fields below is non-null.
        Dim bRet As Boolean = False

        'üuüpü[ü^ü[ü“üJü“ü^üēĂ˘üfüī echo Aea_Value_02_01 üúÇƢĞʼn
        If argData.Head.yubin_sbt IsNot Nothing Then
            ' Button 2 is the fallback: a value such as "2" or "4", which none of the checks below
            ' match, leaves it checked.
            rdoYubin_sbt2.Checked = True ' üfü tüHü üģ
            If argData.Head.yubin_sbt = "1" Then rdoYubin_sbt1.Checked = True
            If argData.Head.yubin_sbt = "3" Then rdoYubin_sbt3.Checked = True
            If argData.Head.yubin_sbt = "5" Then rdoYubin_sbt5.Checked = True
            If argData.Head.yubin_sbt = "6" Then rdoYubin_sbt6.Checked = True

            '2017/03/22 ör ĩČæÚŊĘųǞɨāĹœŔÉÇ 'Start
            'ŌŞŌŔĘų/Ưâ¬Ř
            If argData.Head.yubin_sbt = "7" Then rdoYubin_sbt7.Checked = True
            If argData.Head.yubin_sbt = "8" Then rdoYubin_sbt8.Checked = True
            '2017/03/22 ör ĩČæÚŊĘųǞɨāĹœŔÉÇ End

            '2020/05/29 ūuĩČÚĐʼnüĶ³ŗưōvͦÎÃŞcČú³üŔÉÇiǁãČÚņŞnÌm@ĹŇœĆéåØëūĹĆģüöōŔÉÇįūū@Start
            'ĪĘų
            If argData.Head.yubin_sbt = "9" Then rdoYubin_sbt9.Checked = True
            '2020/05/29 ūuĩČÚĐʼnüĶ³ŗưōvͦÎÃŞcČú³üŔÉÇiǁãČÚņŞnÌm@ĹŇœĆéåØëūĹĆģüöōŔÉÇįūū@End

            bRet = True
        End If
        If argData.Head.daibiki_sbt IsNot Nothing Then
            ' Button 0 is the fallback, and only "1" switches the selection to button 1.
            rdoDaibiki_sbt0.Checked = True 'üfüī üČęĆéüÁŹž
            If argData.Head.daibiki_sbt = "1" Then rdoDaibiki_sbt1.Checked = True
            bRet = True
        End If

        If argData.Head.kakitome_security_sbt IsNot Nothing Then
            ' Values "0" to "3" pick the matching button, and any other non-null value leaves
            ' button 0 checked.
            rdoKakitome_security_sbt0.Checked = True 'üfüī
            If argData.Head.kakitome_security_sbt = "0" Then
                rdoKakitome_security_sbt0.Checked = True
            ElseIf argData.Head.kakitome_security_sbt = "1" Then
                rdoKakitome_security_sbt1.Checked = True
            ElseIf argData.Head.kakitome_security_sbt = "2" Then
                rdoKakitome_security_sbt2.Checked = True
            ElseIf argData.Head.kakitome_security_sbt = "3" Then
                rdoKakitome_security_sbt3.Checked = True
            End If
            bRet = True
        End If

        '20130706 ĺŢ°ī·“ÁÅ×éQŔ _SĎX Start
        If argData.Head.print_no IsNot Nothing Then
            If argData.Head.print_no.Trim().Equals(String.Empty) Then
                ' An empty print number keeps the current choice, except when nothing is selected
                ' (index 0 or -1) and there is exactly one real option to preselect.
                If cmbPrint_no.SelectedIndex <= 0 And cmbPrint_no.Items.Count = 2 And cmbPrint_no.Enabled = True Then
                    'ĩČ¦§ąÜ°ÄĚĺÖˇĚü`Ḟ
                    cmbPrint_no.SelectedIndex = 1
                End If
            Else
                ' The trimmed value is matched against the trimmed keys added during load.
                cmbPrint_no.SelectedValue = argData.Head.print_no.Trim()
            End If
            bRet = True
        End If
        '20130706 ĺŢ°ī·“ÁÅ×éQŔ _SĎX End

        Return bRet 'üuü^ü[o
    End Function
#End Region

End Class
