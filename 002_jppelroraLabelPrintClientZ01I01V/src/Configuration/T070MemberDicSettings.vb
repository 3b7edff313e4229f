Namespace Configuration
    ''' <summary>
    '''     会員区分辞書の現在の会員・PCの値（SystemContext.MemberDic）
    ''' </summary>
    Public Class T070MemberDicSettings
        ''' <summary>
        ''' Every property starts as an empty string, so a freshly created instance returns empty
        ''' text rather than Nothing for any value that has not been assigned; a setter can still
        ''' store Nothing.
        ''' </summary>
        Public Property pc_discrm_cd As String = String.Empty
        Public Property com_member_nm As String = String.Empty
        Public Property com_pc_nm As String = String.Empty
        Public Property trd_stop_kbn As String = String.Empty
        Public Property platform_id As String = String.Empty
        Public Property db_sbt As String = String.Empty
        Public Property env_kbn As String = String.Empty
        Public Property acd_status_lbk_xst As String = String.Empty
        Public Property tel_dic_use_kbn As String = String.Empty
        Public Property mlt_add_mode_kbn As String = String.Empty
        Public Property cst_xst As String = String.Empty
        Public Property cst_biko As String = String.Empty
        ''' <summary>
        ''' From here on the properties are flags held as strings; nothing in this class converts or
        ''' checks their contents, so whatever text is assigned is returned unchanged.
        ''' </summary>
        Public Property FrzUtlPbyFlg As String = String.Empty
        Public Property ReservOptUtlPbyFlg As String = String.Empty
        Public Property QRCodePriChrUtlPbyFlg As String = String.Empty
        Public Property NumWthYuhMalUtlPbyFlg As String = String.Empty
        Public Property LblLyoutrFncUtlPbyFlg As String = String.Empty
        Public Property ReservLnkageUtlPbyFlg As String = String.Empty
        Public Property FixLnkageUtlPbyFlg As String = String.Empty
    End Class
End Namespace
