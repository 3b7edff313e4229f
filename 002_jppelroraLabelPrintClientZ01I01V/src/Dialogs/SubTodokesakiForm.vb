Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' お届け先履歴検索画面。この PC で登録した発送予定（T070DpcPlnTrxHer_1、削除されていないもの）の
''' お届け先を、同じお届け先は1件にまとめて新しい順に一覧する。選ばれたお届け先は RirekiData で返す。
''' </summary>
Public Class SubTodokesakiForm
    Inherits SubListBaseForm

    ''' <summary>
    ''' Starts as an empty HeadRow; SetSelectedRow replaces it with a new one, so the property
    ''' returns either this empty record or the last selection.
    ''' </summary>
    Private m_RirekiData As New T070DpcPlnTrxHer.HeadRow

    ''' <summary>OK で選ばれたお届け先（todoke_* 項目）</summary>
    Public ReadOnly Property RirekiData As T070DpcPlnTrxHer.HeadRow
        Get
            Return m_RirekiData
        End Get
    End Property

    ''' <summary>一覧に取り出すお届け先の項目</summary>
    Private Shared ReadOnly TodokeColumns As String() = { _
        "todoke_kokyaku_key_cd", "todoke_kokyaku_tel", "todoke_kokyaku_zip", _
        "todoke_kokyaku_adr1", "todoke_kokyaku_adr2", "todoke_kokyaku_adr3", _
        "todoke_kokyaku1_nm", "todoke_kokyaku2_nm", "todoke_keisho_kbn", "todoke_mail1_adr", _
        "todoke_kyokudome_kbn", "todoke_kyokudome_shiten_nm", "todoke_kyokudomemail_kbn", _
        "todoke_haitatsumail_kbn", "todoke_saihaitatsumail_kbn"}

    ''' <summary>
    ''' The list shows 6 of the 15 fields read by GetListData; the rest are still filled in by
    ''' SetSelectedRow.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Text = "お届け先履歴検索"
        AddListColumn("todoke_kokyaku1_nm", "お届け先名称1", 160)
        AddListColumn("todoke_kokyaku2_nm", "お届け先名称2", 100)
        AddListColumn("todoke_kokyaku_tel", "電話番号", 100)
        AddListColumn("todoke_kokyaku_zip", "郵便番号", 70)
        AddListColumn("todoke_kokyaku_adr1", "住所1", 200)
        AddListColumn("todoke_kokyaku_key_cd", "顧客コード", 100)
    End Sub

    ''' <summary>
    ''' 名称・電話番号・住所1に検索文字列を含むお届け先を一覧する。
    ''' </summary>
    Protected Overrides Function GetListData(ByVal searchText As String) As DataTable
        Dim cols As String = String.Join(", ", TodokeColumns)
        Dim sql As New StringBuilder
        Dim prms As New Dictionary(Of String, String)
        ' MAX(kanri_no) gives each merged destination its newest management number: one used under
        ' 100 and 120 gets 120 and is listed above one last used under 110.
        sql.AppendLine("SELECT " & cols & ", MAX(H1.kanri_no) AS last_kanri_no")
        sql.AppendLine("  FROM T070DpcPlnTrxHer_1 AS H1")
        ' Only member and PC are filtered, not group or user, so destinations entered by any login
        ' user on this PC appear.
        sql.AppendLine(" WHERE H1.com_member_id = :com_member_id")
        sql.AppendLine("   AND H1.com_pc_id = :com_pc_id")
        ' Rows with an empty first name are left out, so unnamed destinations never appear.
        sql.AppendLine("   AND H1.todoke_kokyaku1_nm <> ''")
        ' A row stays only if its detail row in T070DpcPlnTrxHer_3, matched on all seven keys, has
        ' del_kbn '0'.
        sql.AppendLine("   AND EXISTS (SELECT 1 FROM T070DpcPlnTrxHer_3 AS H3")
        sql.AppendLine("                WHERE H3.com_member_id = H1.com_member_id AND H3.com_pc_id = H1.com_pc_id")
        sql.AppendLine("                  AND H3.login_group_id = H1.login_group_id AND H3.login_user_id = H1.login_user_id")
        sql.AppendLine("                  AND H3.kanri_no = H1.kanri_no AND H3.meisai_no = H1.meisai_no")
        sql.AppendLine("                  AND H3.meisai_eda_no = H1.meisai_eda_no AND H3.del_kbn = '0')")
        prms("com_member_id") = SystemContext.ComMemberID
        prms("com_pc_id") = SystemContext.ComPcID
        ' The search looks at name 1, name 2, phone and address 1 only; zip and customer key code
        ' are not searched.
        If searchText <> String.Empty Then
            sql.AppendLine("   AND (H1.todoke_kokyaku1_nm LIKE :search OR H1.todoke_kokyaku2_nm LIKE :search")
            sql.AppendLine("        OR H1.todoke_kokyaku_tel LIKE :search OR H1.todoke_kokyaku_adr1 LIKE :search)")
            prms("search") = "%" & searchText & "%"
        End If
        sql.AppendLine(" GROUP BY " & cols)
        sql.AppendLine(" ORDER BY last_kanri_no DESC")
        Return MasterQuery.Fill(Nothing, sql.ToString, prms)
    End Function

    Protected Overrides Sub SetSelectedRow(ByVal row As DataRow)
        Dim data As New T070DpcPlnTrxHer.HeadRow
        data.todoke_kokyaku_key_cd = DBHelper.GetString(row("todoke_kokyaku_key_cd")).Trim
        data.todoke_kokyaku_tel = DBHelper.GetString(row("todoke_kokyaku_tel")).Trim
        data.todoke_kokyaku_zip = DBHelper.GetString(row("todoke_kokyaku_zip")).Trim
        data.todoke_kokyaku_adr1 = DBHelper.GetString(row("todoke_kokyaku_adr1")).Trim
        data.todoke_kokyaku_adr2 = DBHelper.GetString(row("todoke_kokyaku_adr2")).Trim
        data.todoke_kokyaku_adr3 = DBHelper.GetString(row("todoke_kokyaku_adr3")).Trim
        data.todoke_kokyaku1_nm = DBHelper.GetString(row("todoke_kokyaku1_nm")).Trim
        data.todoke_kokyaku2_nm = DBHelper.GetString(row("todoke_kokyaku2_nm")).Trim
        data.todoke_keisho_kbn = DBHelper.GetString(row("todoke_keisho_kbn")).Trim
        data.todoke_mail1_adr = DBHelper.GetString(row("todoke_mail1_adr")).Trim
        data.todoke_kyokudome_kbn = DBHelper.GetString(row("todoke_kyokudome_kbn")).Trim
        data.todoke_kyokudome_shiten_nm = DBHelper.GetString(row("todoke_kyokudome_shiten_nm")).Trim
        data.todoke_kyokudomemail_kbn = DBHelper.GetString(row("todoke_kyokudomemail_kbn")).Trim
        data.todoke_haitatsumail_kbn = DBHelper.GetString(row("todoke_haitatsumail_kbn")).Trim
        data.todoke_saihaitatsumail_kbn = DBHelper.GetString(row("todoke_saihaitatsumail_kbn")).Trim
        m_RirekiData = data
    End Sub

End Class
