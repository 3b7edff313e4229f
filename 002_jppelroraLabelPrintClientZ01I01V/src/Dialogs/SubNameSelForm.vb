Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 名称選択画面。セット商品（T070GrpPdtMst）かお届け先グループ（T070GrpDlivryPlcMst）を
''' コードと名称の一覧から選ぶ。選ばれたものは RecodeData で返す。
''' </summary>
Public Class SubNameSelForm
    Inherits SubListBaseForm

    ''' <summary>
    ''' 一覧の種類。呼び出し元は同じ種類を画面ごとに別の名前で呼ぶため、同じ値に複数の名前がある。
    ''' </summary>
    Public Enum DIALOG_TYPE
        ''' <summary>セット商品</summary>
        SHOHIN = 1
        ''' <summary>
        ''' Every member set to 1 is the same value, so a comparison with SHOHIN also matches
        ''' SETSHOHIN, TYPE_SHOHIN and TypeB.
        ''' </summary>
        SETSHOHIN = 1
        TYPE_SHOHIN = 1
        TypeB = 1
        ''' <summary>お届け先グループ</summary>
        GROUP = 2
        ''' <summary>
        ''' Members set to 2 only matter as "not 1": the constructor and GetListData test for SHOHIN
        ''' alone, so any other value, including 0 or 3, gets the delivery group list.
        ''' </summary>
        TODOKEGROUP = 2
        TODOKESAKI_GROUP = 2
        TYPE_KIJI = 2
        TypeA = 2
    End Enum

    ''' <summary>
    ''' 選ばれたコードと名称。
    ''' </summary>
    Public Structure RecodeRow
        ''' <summary>
        ''' Both fields come from SetSelectedRow with surrounding blanks trimmed.
        ''' </summary>
        Public code As String
        Public name As String
    End Structure

    ''' <summary>
    ''' Set once in the constructor; GetListData reads it to pick the table, columns and owner flag.
    ''' </summary>
    Private m_Type As DIALOG_TYPE
    ''' <summary>
    ''' Holds the last row passed to SetSelectedRow; until then both fields are Nothing.
    ''' </summary>
    Private m_RecodeData As RecodeRow

    ''' <summary>OK で選ばれたコードと名称</summary>
    Public ReadOnly Property RecodeData As RecodeRow
        Get
            Return m_RecodeData
        End Get
    End Property

    Public Sub New(ByVal argType As DIALOG_TYPE)
        MyBase.New()
        m_Type = argType
        ' Only 1 chooses set products; every other value takes the Else branch.
        If argType = DIALOG_TYPE.SHOHIN Then
            Me.Text = "セット商品選択"
            AddListColumn("code", "セット商品コード", 150)
            AddListColumn("name", "セット商品名称", 400)
        Else
            Me.Text = "お届け先グループ選択"
            AddListColumn("code", "グループコード", 150)
            AddListColumn("name", "グループ名称", 400)
        End If
    End Sub

    ''' <summary>
    ''' コードか名称に検索文字列を含むものを、コードごとに1件、コード順に一覧する。
    ''' </summary>
    Protected Overrides Function GetListData(ByVal searchText As String) As DataTable
        Dim sql As New StringBuilder
        Dim prms As New Dictionary(Of String, String)
        Dim codeCol As String
        Dim nameCol As String
        If m_Type = DIALOG_TYPE.SHOHIN Then
            codeCol = "setshohin_cd"
            nameCol = "setshohin_nm"
            ' Grouping by code collapses rows that share a code, so MAX picks one name: codes
            ' A/"x" and A/"y" become one row A/"y".
            sql.AppendLine("SELECT setshohin_cd AS code, MAX(setshohin_nm) AS name FROM T070GrpPdtMst")
            ' 1 = 1 lets AppendOwnerCondition and the search clause each start with AND; unlike
            ' the group table, set products are not filtered by del_kbn.
            sql.AppendLine(" WHERE 1 = 1")
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
        Else
            codeCol = "todoke_group_cd"
            nameCol = "todoke_group_nm"
            sql.AppendLine("SELECT todoke_group_cd AS code, MAX(todoke_group_nm) AS name FROM T070GrpDlivryPlcMst")
            sql.AppendLine(" WHERE del_kbn = '0'")
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonCust)
        End If
        If searchText <> String.Empty Then
            ' The column names come only from the two fixed branches above, and the user's text
            ' goes in through the :search parameter, which both LIKE tests share.
            sql.AppendLine(" AND (" & codeCol & " LIKE :search OR " & nameCol & " LIKE :search)")
            prms("search") = "%" & searchText & "%"
        End If
        ' GROUP BY must follow every WHERE condition, so it is appended only after the optional
        ' search clause.
        sql.AppendLine(" GROUP BY " & codeCol)
        sql.AppendLine(" ORDER BY code")
        ' Nothing makes Fill use the shared DataAccess instance.
        Return MasterQuery.Fill(Nothing, sql.ToString, prms)
    End Function

    Protected Overrides Sub SetSelectedRow(ByVal row As DataRow)
        m_RecodeData.code = Byd.Connection.DBHelper.GetString(row("code")).Trim
        m_RecodeData.name = Byd.Connection.DBHelper.GetString(row("name")).Trim
    End Sub

End Class
