Imports System.Drawing.Printing
Imports Byd.Connection

Namespace Global.jp.pelrora.LabelPrintClient.P01P01V02

    ''' <summary>
    ''' 送り状（ラベル）の印刷文書。印刷データの1行を1ページ（1枚）に描く。
    ''' 座標と文字の大きさは 1/100 インチ単位。
    ''' </summary>
    Friend Class LabelPrintDocument
        Inherits PrintDocument

        ''' <summary>ラベルの用紙（幅4インチ×高さ6インチ）</summary>
        Private Shared ReadOnly LABEL_BOUNDS As New Rectangle(0, 0, 400, 600)
        ''' <summary>余白</summary>
        Private Const LABEL_MARGIN As Integer = 15
        Private Const FONT_NAME As String = "MS Gothic"

        ''' <summary>
        ''' The rows of m_Data are the pages in order; m_Index is the zero-based row being drawn and
        ''' is shared by OnPrintPage and DrawLabel.
        ''' </summary>
        Private ReadOnly m_Data As DataTable
        Private ReadOnly m_PrintNo As String
        Private ReadOnly m_ReportName As String
        Private m_Index As Integer

        ''' <param name="data">印刷データ（1行が1枚）</param>
        ''' <param name="printNo">印刷帳票№</param>
        ''' <param name="reportName">印刷帳票名</param>
        Public Sub New(ByVal data As DataTable, ByVal printNo As String, ByVal reportName As String)
            ' The caller's table itself is stored, so tracking numbers written into its rows
            ' before printing appear on the labels.
            m_Data = data
            m_PrintNo = printNo
            m_ReportName = reportName
            DocumentName = printNo & " " & reportName
        End Sub

        ''' <summary>
        ''' 全ページを PrintController に印刷させる
        ''' </summary>
        ''' <remarks>PrintDocument.Print と同じ順に呼ぶ（Mono の PrintDocument.Print は、導入済みのプリンタが無いと InvalidPrinterException で止まる）。</remarks>
        Public Sub PrintLabels()
            Dim printArgs As New PrintEventArgs
            ' Worked example: marginBounds is (15, 15, 370, 570), which is the 400 by 600 label
            ' less the 15 margin on every side; DrawLabel frames and fills this area.
            Dim marginBounds As New Rectangle(LABEL_MARGIN, LABEL_MARGIN, LABEL_BOUNDS.Width - LABEL_MARGIN * 2, LABEL_BOUNDS.Height - LABEL_MARGIN * 2)

            ' OnBeginPrint resets m_Index to 0, so it must run before the first page; a handler
            ' that sets Cancel stops the run before the controller starts.
            OnBeginPrint(printArgs)
            If printArgs.Cancel Then
                Return
            End If
            PrintController.OnStartPrint(Me, printArgs)
            Try
                Dim hasMorePages As Boolean = True
                Do While hasMorePages
                    ' PrintPageEventArgs takes its Graphics only in its constructor, so a first
                    ' set with no Graphics is passed to OnStartPage to obtain the page surface,
                    ' and a second set is then built around that surface for drawing.
                    Dim pageArgs As New PrintPageEventArgs(Nothing, marginBounds, LABEL_BOUNDS, DefaultPageSettings)
                    Dim g As Graphics = PrintController.OnStartPage(Me, pageArgs)
                    pageArgs = New PrintPageEventArgs(g, marginBounds, LABEL_BOUNDS, DefaultPageSettings)
                    OnPrintPage(pageArgs)
                    PrintController.OnEndPage(Me, pageArgs)
                    ' The loop ends when OnPrintPage reports no more rows or a handler cancels the
                    ' page.
                    hasMorePages = pageArgs.HasMorePages AndAlso Not pageArgs.Cancel
                Loop
            Finally
                ' Placed in Finally so the controller and the EndPrint handlers run even when
                ' drawing a page throws; the exception still reaches the caller.
                PrintController.OnEndPrint(Me, printArgs)
                OnEndPrint(printArgs)
            End Try
        End Sub

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            ' Resetting the index here lets the same document be printed again from the first row.
            m_Index = 0
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            ' The label is drawn before m_Index advances. With three rows, HasMorePages is True
            ' after pages 1 and 2; after page 3 m_Index is 3 and it becomes False.
            DrawLabel(e.Graphics, e.MarginBounds, m_Data.Rows(m_Index))
            m_Index += 1
            e.HasMorePages = m_Index < m_Data.Rows.Count
        End Sub

        ''' <summary>
        ''' ラベル1枚を描く（帳票名・帳票№、お問い合わせ番号、管理番号、お届け先、ご依頼主、品名、金額）
        ''' </summary>
        Private Sub DrawLabel(ByVal g As Graphics, ByVal area As Rectangle, ByVal row As DataRow)
            ' With the margin bounds from PrintLabels, x starts at 15 and becomes 20 after the
            ' indent below, while w goes from 370 to 360.
            Dim x As Single = area.Left
            Dim y As Single = area.Top
            Dim w As Single = area.Width

            ' The fonts use GraphicsUnit.World, so their sizes are in the page's 1/100 inch units
            ' and follow the controller's scale; 26 is about a quarter inch.
            Using fSmall As New Font(FONT_NAME, 10, FontStyle.Regular, GraphicsUnit.World),
                  fNormal As New Font(FONT_NAME, 14, FontStyle.Regular, GraphicsUnit.World),
                  fName As New Font(FONT_NAME, 22, FontStyle.Bold, GraphicsUnit.World),
                  fNumber As New Font(FONT_NAME, 26, FontStyle.Bold, GraphicsUnit.World),
                  pen As New Pen(Color.Black, 1.5F)

                g.DrawRectangle(pen, area)
                x += 5
                w -= 10
                y += 4

                ' 帳票名・帳票№・枚数
                g.DrawString(m_ReportName, fSmall, Brushes.Black, x, y)
                Using right As New StringFormat With {.Alignment = StringAlignment.Far}
                    ' Because DrawLabel runs before m_Index advances, m_Index + 1 is the one-based
                    ' sheet number, for example 2/5 for the second of five rows.
                    g.DrawString(String.Format("№{0}  {1}/{2}", m_PrintNo, m_Index + 1, m_Data.Rows.Count), fSmall, Brushes.Black, New RectangleF(x, y, w, 14), right)
                End Using
                y += 16
                g.DrawLine(pen, area.Left, y, area.Right, y)

                ' お問い合わせ番号（追跡番号）・管理番号
                y += 3
                g.DrawString("お問い合わせ番号", fSmall, Brushes.Black, x, y)
                y += 13
                g.DrawString(FormatTsuisekiNo(Value(row, "tsuiseki_no")), fNumber, Brushes.Black, x, y)
                y += 32
                g.DrawString("管理番号 " & Value(row, "kanri_no"), fSmall, Brushes.Black, x, y)
                y += 15
                g.DrawLine(pen, area.Left, y, area.Right, y)

                ' お届け先
                y += 3
                g.DrawString("お届け先", fSmall, Brushes.Black, x, y)
                y += 14
                g.DrawString("〒" & Value(row, "todoke_kokyaku_zip"), fNormal, Brushes.Black, x, y)
                y += 19
                ' The text is drawn into a full-width box 38 units high so a long address wraps
                ' onto a second line; y then advances 40 to clear both lines.
                g.DrawString(Value(row, "todoke_kokyaku_adr1") & Value(row, "todoke_kokyaku_adr2") & " " & Value(row, "todoke_kokyaku_adr3"), fNormal, Brushes.Black, New RectangleF(x, y, w, 38))
                y += 40
                g.DrawString(Value(row, "todoke_kokyaku1_nm"), fName, Brushes.Black, x, y)
                y += 27
                ' The second recipient name line is optional; when it is empty, every line below
                ' moves up by 19.
                If Value(row, "todoke_kokyaku2_nm") <> String.Empty Then
                    g.DrawString(Value(row, "todoke_kokyaku2_nm"), fNormal, Brushes.Black, x, y)
                    y += 19
                End If
                g.DrawString("TEL " & Value(row, "todoke_kokyaku_tel"), fNormal, Brushes.Black, x, y)
                y += 21
                g.DrawLine(pen, area.Left, y, area.Right, y)

                ' ご依頼主
                y += 3
                g.DrawString("ご依頼主", fSmall, Brushes.Black, x, y)
                y += 14
                g.DrawString("〒" & Value(row, "goirai_kokyaku_zip") & " " & Value(row, "goirai_kokyaku_adr1") & Value(row, "goirai_kokyaku_adr2") & " " & Value(row, "goirai_kokyaku_adr3"), fNormal, Brushes.Black, New RectangleF(x, y, w, 38))
                y += 40
                ' Trim removes the joining space when the second name is empty.
                g.DrawString((Value(row, "goirai_kokyaku1_nm") & " " & Value(row, "goirai_kokyaku2_nm")).Trim, fNormal, Brushes.Black, x, y)
                y += 19
                g.DrawString("TEL " & Value(row, "goirai_kokyaku_tel"), fNormal, Brushes.Black, x, y)
                y += 21
                g.DrawLine(pen, area.Left, y, area.Right, y)

                ' 品名
                y += 3
                g.DrawString("品名", fSmall, Brushes.Black, x, y)
                y += 14
                g.DrawString(Value(row, "kiji1_nm"), fNormal, Brushes.Black, x, y)
                y += 19
                g.DrawString(Value(row, "kiji2_nm"), fNormal, Brushes.Black, x, y)
                y += 21
                g.DrawLine(pen, area.Left, y, area.Right, y)

                ' 金額
                y += 3
                g.DrawString("運賃", fSmall, Brushes.Black, x, y)
                ' The columns at x, x + w/3 and x + 2w/3 split the width into thirds; with w = 360
                ' they are 120 units apart.
                g.DrawString("代金引換金額", fSmall, Brushes.Black, x + w / 3, y)
                g.DrawString("合計", fSmall, Brushes.Black, x + w * 2 / 3, y)
                y += 14
                g.DrawString(FormatAmount(row, "unchin_amn"), fNormal, Brushes.Black, x, y)
                g.DrawString(FormatAmount(row, "daibiki_shinadai_kingaku"), fNormal, Brushes.Black, x + w / 3, y)
                g.DrawString(FormatAmount(row, "ryosyu_amn"), fNormal, Brushes.Black, x + w * 2 / 3, y)
            End Using
        End Sub

        ''' <summary>
        ''' Every field read goes through this function, so values are trimmed before they are drawn
        ''' or tested for empty.
        ''' </summary>
        Private Shared Function Value(ByVal row As DataRow, ByVal column As String) As String
            Return DBHelper.GetString(row(column)).Trim
        End Function

        ''' <summary>金額（未設定は空）</summary>
        Private Shared Function FormatAmount(ByVal row As DataRow, ByVal column As String) As String
            ' An empty value prints blank rather than 0円; otherwise "#,0" adds thousands
            ' separators and shows no decimals, so 1500 becomes 1,500円.
            If Value(row, column) = String.Empty Then
                Return String.Empty
            End If
            Return DBHelper.GetDecimal(row(column)).ToString("#,0") & "円"
        End Function

        ''' <summary>追跡番号（12桁は 4-4-4 に区切る）</summary>
        Private Shared Function FormatTsuisekiNo(ByVal tsuiseki_no As String) As String
            ' Any other length prints as stored; for example, 000000123454 becomes 0000-0012-3454.
            If tsuiseki_no.Length <> 12 Then
                Return tsuiseki_no
            End If
            Return tsuiseki_no.Substring(0, 4) & "-" & tsuiseki_no.Substring(4, 4) & "-" & tsuiseki_no.Substring(8, 4)
        End Function

    End Class

End Namespace
