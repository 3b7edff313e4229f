Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 商品マスタ参照画面。商品マスタ（T070PdtMst）から商品を選ぶ。
''' 品名を渡されたときは、その品名を含む商品を一覧して開く。
''' </summary>
Public Class SubPdtMstForm
    Inherits SubListBaseForm

    ''' <summary>選ばれた商品</summary>
    Private m_ProductRow As T070PdtMst.ProductRow

    ''' <summary>
    ''' Each column key must match a column name returned by SELECT * in GetListData.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Text = "商品マスタ参照"
        AddListColumn("shohin_cd", "商品コード", 110)
        AddListColumn("shohin_nm", "品名", 220)
        AddListColumn("shohin_suryo", "数量", 60)
        AddListColumn("shohin_jyuryo", "重量", 60)
        AddListColumn("shohin_tanka", "単価", 80)
        AddListColumn("tax_rate_kbn", "消費税率区分", 90)
    End Sub

    ''' <summary>
    ''' 画面を開き、OK のときは選ばれた商品を argRow に返す。
    ''' </summary>
    Public Function showSubDialog(ByRef argRow As T070PdtMst.ProductRow) As DialogResult
        ' An empty search text adds no LIKE condition, so the full product list is shown.
        Return showSubDialog(argRow, String.Empty)
    End Function

    ''' <summary>
    ''' 品名 argShohinNm で検索した一覧で画面を開き、OK のときは選ばれた商品を argRow に返す。
    ''' </summary>
    Public Function showSubDialog(ByRef argRow As T070PdtMst.ProductRow, ByVal argShohinNm As String) As DialogResult
        ' SearchText is assigned before ShowDialog so it is in place when the dialog opens.
        Me.SearchText = argShohinNm
        Dim result As DialogResult = Me.ShowDialog()
        ' argRow changes only on OK; after a cancel the caller's value stays as it was.
        If result = DialogResult.OK Then
            argRow = m_ProductRow
        End If
        Return result
    End Function

    ''' <summary>
    ''' 商品コードか品名に検索文字列を含む商品（セット商品のコードは除く）を一覧する。
    ''' </summary>
    Protected Overrides Function GetListData(ByVal searchText As String) As DataTable
        Dim sql As New StringBuilder
        Dim prms As New Dictionary(Of String, String)
        sql.AppendLine("SELECT * FROM T070PdtMst AS P")
        ' Drops any product whose code is also registered as a set product code under the same
        ' member, PC, group and user.
        sql.AppendLine(" WHERE NOT EXISTS (SELECT 1 FROM T070GrpPdtMst AS G")
        sql.AppendLine("                    WHERE G.com_member_id = P.com_member_id AND G.com_pc_id = P.com_pc_id")
        sql.AppendLine("                      AND G.login_group_id = P.login_group_id AND G.login_user_id = P.login_user_id")
        sql.AppendLine("                      AND G.setshohin_cd = P.shohin_cd)")
        ' The owner columns are unqualified, but the outer WHERE only sees P, so they filter
        ' products, not set products.
        MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
        If searchText <> String.Empty Then
            sql.AppendLine(" AND (shohin_cd LIKE :search OR shohin_nm LIKE :search)")
            prms("search") = "%" & searchText & "%"
        End If
        sql.AppendLine(" ORDER BY shohin_cd")
        Return MasterQuery.Fill(Nothing, sql.ToString, prms)
    End Function

    Protected Overrides Sub SetSelectedRow(ByVal row As DataRow)
        ' T070PdtMst.GetPostRow turns the chosen DataRow into the ProductRow that showSubDialog
        ' hands back.
        m_ProductRow = T070PdtMst.GetPostRow(row)
    End Sub

End Class
