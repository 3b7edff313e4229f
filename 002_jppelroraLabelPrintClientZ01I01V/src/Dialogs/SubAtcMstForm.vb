Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 記事マスタ参照画面。記事マスタ（T070AtcMst）から記事を選ぶ。
''' </summary>
Public Class SubAtcMstForm
    Inherits SubListBaseForm

    ''' <summary>選ばれた記事</summary>
    Private m_ProductRow As T070AtcMst.ProductRow

    Public Sub New()
        MyBase.New()
        Me.Text = "記事マスタ参照"
        ' Each name must match a column in the GetListData SELECT, because AddListColumn binds
        ' through DataPropertyName.
        AddListColumn("kiji_cd", "記事コード", 110)
        AddListColumn("kiji_nm", "記事", 440)
    End Sub

    ''' <summary>
    ''' 画面を開き、OK のときは選ばれた記事を argRow に返す。
    ''' </summary>
    Public Function showSubDialog(ByRef argRow As T070AtcMst.ProductRow) As DialogResult
        ' On Cancel, argRow is left as the caller passed it.
        Dim result As DialogResult = Me.ShowDialog()
        If result = DialogResult.OK Then
            argRow = m_ProductRow
        End If
        Return result
    End Function

    ''' <summary>
    ''' 記事コードか記事に検索文字列を含む記事を一覧する。
    ''' </summary>
    Protected Overrides Function GetListData(ByVal searchText As String) As DataTable
        Dim sql As New StringBuilder
        Dim prms As New Dictionary(Of String, String)
        sql.AppendLine("SELECT kiji_cd, kiji_nm FROM T070AtcMst")
        ' An always-true condition, so every later filter can simply start with AND.
        sql.AppendLine(" WHERE 1 = 1")
        ' sql and prms are passed together, so the owner condition and its parameter values are
        ' added in one step.
        MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonKiji)
        ' An empty search lists every row that passes the owner filter. Searching "12" binds
        ' :search to "%12%" and matches either column containing it.
        If searchText <> String.Empty Then
            sql.AppendLine(" AND (kiji_cd LIKE :search OR kiji_nm LIKE :search)")
            prms("search") = "%" & searchText & "%"
        End If
        sql.AppendLine(" ORDER BY kiji_cd")
        Return MasterQuery.Fill(Nothing, sql.ToString, prms)
    End Function

    Protected Overrides Sub SetSelectedRow(ByVal row As DataRow)
        Dim kiji As New T070AtcMst.ProductRow
        ' Values are trimmed before being handed back, so trailing spaces in stored values do not
        ' reach the caller.
        kiji.kiji_cd = DBHelper.GetString(row("kiji_cd")).Trim
        kiji.kiji_nm = DBHelper.GetString(row("kiji_nm")).Trim
        m_ProductRow = kiji
    End Sub

End Class
