Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 顧客マスタ参照画面。顧客マスタ（T070CliMst）から顧客を選ぶ。
''' 顧客種別 "1":ご依頼主、"2":お届け先、"3":集荷先 の顧客を一覧する。
''' 差出先（saki_*）が渡されたときは、その差出先に結び付いた顧客だけを一覧する。
''' </summary>
Public Class SubCliMstForm
    Inherits SubListBaseForm

    ''' <summary>顧客種別（"1":ご依頼主、"2":お届け先、"3":集荷先）</summary>
    Private m_Sbt As String

    ''' <summary>選ばれた顧客</summary>
    Private m_ProductRow As T070CliMst.ProductRow

    ''' <summary>差出先 会員ID（空のときは絞り込まない）</summary>
    Public Property saki_com_member_id As String = String.Empty
    ''' <summary>差出先 PCID</summary>
    Public Property saki_com_pc_id As String = String.Empty
    ''' <summary>差出先 ユーザーID</summary>
    Public Property saki_login_user_id As String = String.Empty

    Public Sub New(ByVal argSbt As String)
        MyBase.New()
        m_Sbt = argSbt
        ' Only "1" and "3" get their own titles. Any other code, including Nothing, is shown as
        ' delivery destination, matching the Case Else in GetListData.
        Select Case argSbt
            Case "1"
                Me.Text = "顧客データ参照（ご依頼主）"
            Case "3"
                Me.Text = "顧客データ参照（集荷先）"
            Case Else
                Me.Text = "顧客データ参照（お届け先）"
        End Select
        ' Column names are bound by DataPropertyName to the same-named fields returned by SELECT
        ' *.
        AddListColumn("kokyaku_key_cd", "顧客コード", 90)
        AddListColumn("kokyaku1_nm", "名称1", 150)
        AddListColumn("kokyaku2_nm", "名称2", 90)
        AddListColumn("kokyaku_tel", "電話番号", 100)
        AddListColumn("kokyaku_zip", "郵便番号", 70)
        AddListColumn("kokyaku_adr1", "住所1", 150)
    End Sub

    ''' <summary>
    ''' 画面を開き、OK のときは選ばれた顧客を argRow に返す。
    ''' </summary>
    Public Function showSubDialog(ByRef argRow As T070CliMst.ProductRow) As DialogResult
        ' On Cancel, argRow keeps the value the caller passed in.
        Dim result As DialogResult = Me.ShowDialog()
        If result = DialogResult.OK Then
            argRow = m_ProductRow
        End If
        Return result
    End Function

    ''' <summary>
    ''' 顧客種別の顧客を、顧客コード・名称・カナ・電話番号に検索文字列を含むもので一覧する。
    ''' </summary>
    Protected Overrides Function GetListData(ByVal searchText As String) As DataTable
        Dim sql As New StringBuilder
        Dim prms As New Dictionary(Of String, String)
        sql.AppendLine("SELECT * FROM T070CliMst")
        sql.AppendLine(" WHERE 1 = 1")
        MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonCust)
        ' Each customer kind has its own flag column, which must equal '1'. For example, m_Sbt "3"
        ' keeps only rows with kokyaku_syuka_sbt = '1'.
        Select Case m_Sbt
            Case "1"
                sql.AppendLine(" AND kokyaku_goirai_sbt = '1'")
            Case "3"
                sql.AppendLine(" AND kokyaku_syuka_sbt = '1'")
            Case Else
                sql.AppendLine(" AND kokyaku_otodoke_sbt = '1'")
        End Select
        ' Only a non-blank member ID turns on the sender filter. Once it is on, all three IDs are
        ' compared exactly as passed, without trimming.
        If saki_com_member_id.Trim <> String.Empty Then
            sql.AppendLine(" AND saki_com_member_id = :saki_com_member_id")
            sql.AppendLine(" AND saki_com_pc_id = :saki_com_pc_id")
            sql.AppendLine(" AND saki_login_user_id = :saki_login_user_id")
            prms("saki_com_member_id") = saki_com_member_id
            prms("saki_com_pc_id") = saki_com_pc_id
            prms("saki_login_user_id") = saki_login_user_id
        End If
        If searchText <> String.Empty Then
            ' One :search parameter is reused across five columns. For example, "03" becomes
            ' "%03%" and matches a code, either name, the kana or the phone number containing it.
            sql.AppendLine(" AND (kokyaku_key_cd LIKE :search OR kokyaku1_nm LIKE :search OR kokyaku2_nm LIKE :search")
            sql.AppendLine("      OR kokyakukana1_kn LIKE :search OR kokyaku_tel LIKE :search)")
            prms("search") = "%" & searchText & "%"
        End If
        ' kokyaku_long_seq orders rows that share a customer code.
        sql.AppendLine(" ORDER BY kokyaku_key_cd, kokyaku_long_seq")
        Return MasterQuery.Fill(Nothing, sql.ToString, prms)
    End Function

    Protected Overrides Sub SetSelectedRow(ByVal row As DataRow)
        ' The whole row is converted, since SELECT * returned every column.
        m_ProductRow = T070CliMst.ConvertDrToStructure(row)
    End Sub

End Class
