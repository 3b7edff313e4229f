Namespace Entity

    ''' <summary>
    ''' 発送予定入力データ（明細）クラス
    ''' </summary>
    ''' <remarks>
    ''' One product line of a shipment record (table T070DpcPlnTrxBDw). The record's Detail list holds
    ''' instances of this class; T070DpcPlnTrxHer.InsertDetailData writes them.
    ''' </remarks>
    Public Class T070DpcPlnTrxBDw

        ''' <summary>
        ''' 明細行（全項目を文字列で保持する）
        ''' </summary>
        Public Structure DetailRow
            ''' <summary>
            ''' Every field is a String, numeric ones included. T070DpcPlnTrxHer.InsertDetailData
            ''' reads each field through DETAIL_COLUMNS by its exact name, so a field renamed here
            ''' but not in that list makes the write throw. shohin_suryo, shohin_jyuryo,
            ''' shohin_tanka and shohin_kingaku go through a numeric cast in which a blank becomes
            ''' NULL.
            ''' </summary>
            Public com_member_id As String
            Public com_pc_id As String
            Public login_group_id As String
            Public login_user_id As String
            Public kanri_no As String
            Public meisai_no As String
            Public syuyaku_kanri_no As String
            Public shohin_cd As String
            Public shohin_nm As String
            Public shohin_suryo As String
            Public shohin_jyuryo As String
            Public shohin_tanka As String
            Public shohin_kingaku As String
            Public tax_rate_kbn As String
            Public shohin_biko01 As String
            Public shohin_biko02 As String
            Public shohin_biko03 As String
            Public shohin_biko04 As String
            Public shohin_biko05 As String
            Public shohin_biko06 As String
            Public shohin_biko07 As String
            Public shohin_biko08 As String
            Public shohin_biko09 As String
            Public shohin_biko10 As String
            Public torikomi_syori_kbn As String
            Public toroku_ymd As String
            Public koshin_ymd As String
            Public koshin_login_group_id As String
            Public koshin_login_user_id As String
        End Structure

        ''' <summary>明細行</summary>
        Public m_Detail As DetailRow

        ''' <summary>
        ''' 明細行の複製を返す
        ''' </summary>
        ''' <param name="argDetail">複製元</param>
        ''' <returns>複製（値のコピー。以後の変更は複製元に及ばない）</returns>
        Public Function CopyModel(ByVal argDetail As DetailRow) As DetailRow
            ' DetailRow is a Structure passed ByVal, so the copy already exists when the call
            ' starts and this line only hands it back. The String fields point at the same
            ' strings, which cannot be changed in place, so no deeper copy is needed.
            Return argDetail
        End Function

    End Class
End Namespace
