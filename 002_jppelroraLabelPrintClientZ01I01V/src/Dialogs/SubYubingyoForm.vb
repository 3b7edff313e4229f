Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 局留め郵便局検索画面。郵便局名に検索文字列を含む郵便局（T021Office.GetOfficeList）を一覧し、
''' 選ばれた郵便局の名称・電話番号・郵便番号・住所を返す。
''' </summary>
Public Class SubYubingyoForm
    Inherits SubListBaseForm

    ''' <summary>
    ''' Set by SetSelectedRow; ShowSearchDialog reads it straight from the form after OK.
    ''' </summary>
    Private m_OfficeRow As T021Office.OfficeRow

    ''' <summary>
    ''' Private, so the only way to open this form is ShowSearchDialog.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        Me.Text = "局留め郵便局検索"
        AddListColumn("OfficeName", "郵便局名", 200)
        AddListColumn("OfficeZip", "郵便番号", 80)
        AddListColumn("OfficeJyusho", "住所", 240)
        AddListColumn("OfficeTel", "電話番号", 110)
    End Sub

    ''' <summary>
    ''' 郵便局を検索する。
    ''' search が True で、検索文字列があり当てはまる郵便局がちょうど1件のときは画面を開かずにそれを返す（OK）。
    ''' それ以外は検索文字列で一覧した画面を開く。
    ''' OK のときは argOfficeRow に選ばれた郵便局を入れ、キャンセルのときは argOfficeRow を変えない。
    ''' </summary>
    Public Shared Function ShowSearchDialog(ByVal argSearchText As String, ByVal search As Boolean, ByRef argOfficeRow As T021Office.OfficeRow) As DialogResult
        ' Shortcut: with search True and non-empty text, exactly one match returns OK without a
        ' dialog; zero or several matches open the list.
        If search AndAlso argSearchText <> String.Empty Then
            ' The same "0" argument as GetListData, so the shortcut and the list see the same
            ' offices.
            Dim dt As DataTable = T021Office.GetOfficeList("0", argSearchText)
            If dt.Rows.Count = 1 Then
                argOfficeRow = ToOfficeRow(dt.Rows(0))
                Return DialogResult.OK
            End If
        End If

        ' Using disposes the form after its result and selection are taken.
        Using frm As New SubYubingyoForm()
            frm.SearchText = argSearchText
            Dim result As DialogResult = frm.ShowDialog()
            If result = DialogResult.OK Then
                argOfficeRow = frm.m_OfficeRow
            End If
            Return result
        End Using
    End Function

    Protected Overrides Function GetListData(ByVal searchText As String) As DataTable
        Return T021Office.GetOfficeList("0", searchText)
    End Function

    Protected Overrides Sub SetSelectedRow(ByVal row As DataRow)
        m_OfficeRow = ToOfficeRow(row)
    End Sub

    ''' <summary>
    ''' Shared by the shortcut and SetSelectedRow, so both return the same four trimmed fields from
    ''' the list columns.
    ''' </summary>
    Private Shared Function ToOfficeRow(ByVal row As DataRow) As T021Office.OfficeRow
        Dim office As New T021Office.OfficeRow
        office.OBsNme = DBHelper.GetString(row("OfficeName")).Trim
        office.RpsTelNum = DBHelper.GetString(row("OfficeTel")).Trim
        office.OBsPslNum = DBHelper.GetString(row("OfficeZip")).Trim
        office.OBsAdr = DBHelper.GetString(row("OfficeJyusho")).Trim
        Return office
    End Function

End Class
