Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 住所選択画面。電話番号と住所から住所検索エンジンで郵便番号を引き、その郵便番号の住所
''' （郵便番号辞書 T021PostalCodeList、事業所の個別番号を含む）を一覧する。選ばれた住所は JISData で返す。
''' 検索欄に郵便番号（数字）を入れたときはその郵便番号、住所を入れたときはその住所で引き直す。
''' </summary>
Public Class SubJyusyoForm
    Inherits SubListBaseForm

    ''' <summary>
    ''' 検索の種類。呼び出し元は同じ住所選択を画面ごとに別の名前で呼ぶため、同じ値に複数の名前がある。
    ''' </summary>
    Public Enum SEARCH_TYPE
        SHR_JIS = 0
        JIS = 0
        one = 0
        Jusyo = 0
        ADDRESS = 0
        _NOCHANGE = 0
        UpdateFormSearch = 0
    End Enum

    Private m_Tel As String
    Private m_Adr1 As String
    Private m_Adr2 As String
    Private m_Adr3 As String
    Private m_JISData As New T021PostalCodeList.PostalRow

    ''' <summary>一覧の列（郵便番号辞書の項目名）</summary>
    Private Shared ReadOnly PostalColumns As String() = { _
        "PslNum", "AllPfcNme", "D20CtyDivWadTwnVlgNme", "LclAdrNme", "D62AzaChoumeNme", "LrgLotCliNme"}

    ''' <summary>OK で選ばれた住所</summary>
    Public ReadOnly Property JISData As T021PostalCodeList.PostalRow
        Get
            Return m_JISData
        End Get
    End Property

    Public Sub New(ByVal argType As SEARCH_TYPE, ByVal argTel As String, ByVal argAdr1 As String, ByVal argAdr2 As String, ByVal argAdr3 As String)
        MyBase.New()
        ' Each argument goes through DBHelper.GetString and is trimmed. The trimmed parts are kept
        ' so GetListData can tell whether the search box still holds the caller's address.
        m_Tel = DBHelper.GetString(argTel).Trim
        m_Adr1 = DBHelper.GetString(argAdr1).Trim
        m_Adr2 = DBHelper.GetString(argAdr2).Trim
        m_Adr3 = DBHelper.GetString(argAdr3).Trim
        Me.Text = "住所選択"
        ' Set before Load, so the first list is built from the caller's address. GetListData
        ' recognises this exact concatenation and then includes the phone number.
        Me.SearchText = m_Adr1 & m_Adr2 & m_Adr3
        AddListColumn("PslNum", "郵便番号", 70)
        AddListColumn("AllPfcNme", "都道府県", 80)
        AddListColumn("D20CtyDivWadTwnVlgNme", "市区町村", 120)
        AddListColumn("LclAdrNme", "町域", 140)
        AddListColumn("D62AzaChoumeNme", "字丁目", 90)
        AddListColumn("LrgLotCliNme", "事業所名", 160)
    End Sub

    ''' <summary>
    ''' 検索文字列が郵便番号ならその郵便番号、住所なら住所検索エンジンで引いた郵便番号の住所を一覧する。
    ''' 最初の一覧（検索欄が呼び出し元の住所のまま）は呼び出し元の電話番号・住所1～3で引く。
    ''' </summary>
    Protected Overrides Function GetListData(ByVal searchText As String) As DataTable
        ' The six columns are always created, so even with no match the grid receives a table it
        ' can bind and shows no rows.
        Dim list As New DataTable
        For Each col As String In PostalColumns
            list.Columns.Add(col, GetType(String))
        Next

        ' Hyphens are removed first: "123-4567" becomes "1234567" and is used directly as the
        ' postal code.
        Dim zip As String = searchText.Replace("-", "")
        ' Input that is empty or contains any non-digit is treated as an address and resolved
        ' through the search engine.
        If zip = String.Empty OrElse Not zip.All(Function(c) Char.IsDigit(c)) Then
            zip = String.Empty
            ' The phone number and three separate parts are passed only while the box still equals
            ' the caller's combined address. Edited text goes in as one address line with no phone
            ' number.
            If searchText = m_Adr1 & m_Adr2 & m_Adr3 Then
                SearchJisBridge.ShrJIS_GetZip(m_Tel, m_Adr1, m_Adr2, m_Adr3, zip)
            Else
                SearchJisBridge.ShrJIS_GetZip(String.Empty, searchText, String.Empty, String.Empty, zip)
            End If
            ' The engine's result is normalised; a blank result returns the empty table below.
            zip = DBHelper.GetString(zip).Trim
        End If
        If zip = String.Empty Then
            Return list
        End If

        ' Each dictionary row is copied into the string-only table with its six list columns
        ' trimmed.
        For Each dr As DataRow In T021PostalCodeList.SelectDataFromPostalCode(zip).Rows
            Dim row As DataRow = list.NewRow()
            For Each col As String In PostalColumns
                row(col) = DBHelper.GetString(dr(col)).Trim
            Next
            list.Rows.Add(row)
        Next
        Return list
    End Function

    Protected Overrides Sub SetSelectedRow(ByVal row As DataRow)
        Dim postal As New T021PostalCodeList.PostalRow
        ' These values come from the list table, which GetListData has already trimmed.
        postal.PslNum = DBHelper.GetString(row("PslNum"))
        postal.AllPfcNme = DBHelper.GetString(row("AllPfcNme"))
        postal.D20CtyDivWadTwnVlgNme = DBHelper.GetString(row("D20CtyDivWadTwnVlgNme"))
        postal.LclAdrNme = DBHelper.GetString(row("LclAdrNme"))
        postal.D62AzaChoumeNme = DBHelper.GetString(row("D62AzaChoumeNme"))
        postal.LrgLotCliNme = DBHelper.GetString(row("LrgLotCliNme"))
        m_JISData = postal
    End Sub

End Class
