Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Global.jp.pelrora.LabelPrintClient.P01P01V02

    ''' <summary>
    ''' 送り状印刷画面。印刷データ（1行が送り状1枚）を一覧に出し、「印刷」で1行1枚のラベルを印刷する。
    ''' 印刷を終えると retResult を "IF"（続けてセンター連携を行う）にして閉じる。
    ''' </summary>
    Public Class Frm420107P01P01V02
        Inherits Form

        ''' <summary>追跡番号の採番コード（T070Numbering.kanri_cd）</summary>
        Private Const TSUISEKI_NO_KANRI_CD As String = "060"

        ''' <summary>
        ''' These are declared WithEvents so the Handles clauses on the load and click handlers
        ''' below can attach to them.
        ''' </summary>
        Friend WithEvents lblReport As Label
        Friend WithEvents lblIfError As Label
        Friend WithEvents grdPrintData As DataGridView
        Friend WithEvents btnPrint As Button
        Friend WithEvents btnCancel As Button

        ''' <summary>印刷帳票№</summary>
        Public Property ComPrintNo As String = String.Empty
        ''' <summary>印刷帳票名</summary>
        Public Property ReportName As String = String.Empty
        ''' <summary>印刷データ（EntT070DpcPlnTrxHer.SelectTransactionData の結果と seq_no 列）</summary>
        Public Property PrintData As DataTable
        ''' <summary>前回のセンター連携でエラーがあった（印刷の後、センターに再送信する）</summary>
        Public Property IfError As Boolean
        ''' <summary>処理結果（"IF":印刷した。続けてセンター連携を行う／空:印刷しなかった）</summary>
        Public Property retResult As String = String.Empty

        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

        Private Sub InitializeComponent()
            Me.lblReport = New Label
            Me.lblIfError = New Label
            Me.grdPrintData = New DataGridView
            Me.btnPrint = New Button
            Me.btnCancel = New Button
            Me.SuspendLayout()

            Me.lblReport.Name = "lblReport"
            Me.lblReport.Location = New Point(12, 12)
            Me.lblReport.Size = New Size(760, 20)

            Me.lblIfError.Name = "lblIfError"
            Me.lblIfError.Location = New Point(12, 36)
            Me.lblIfError.Size = New Size(760, 20)
            Me.lblIfError.ForeColor = Color.Red
            Me.lblIfError.Text = "前回のセンター連携でエラーが発生しています。印刷の後、センターに再送信します。"

            Me.grdPrintData.Name = "grdPrintData"
            Me.grdPrintData.Location = New Point(12, 60)
            Me.grdPrintData.Size = New Size(760, 300)
            Me.grdPrintData.AutoGenerateColumns = False
            Me.grdPrintData.ReadOnly = True
            Me.grdPrintData.AllowUserToAddRows = False
            Me.grdPrintData.AllowUserToDeleteRows = False
            Me.grdPrintData.RowHeadersVisible = False
            Me.grdPrintData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            AddColumn("seq_no", "No", 40)
            AddColumn("kanri_no", "管理番号", 170)
            AddColumn("tsuiseki_no", "お問い合わせ番号", 120)
            AddColumn("todoke_kokyaku1_nm", "お届け先", 140)
            AddColumn("todoke_kokyaku_adr1", "お届け先住所", 170)
            AddColumn("goirai_kokyaku1_nm", "ご依頼主", 110)

            Me.btnPrint.Name = "btnPrint"
            Me.btnPrint.Text = "印刷"
            Me.btnPrint.Location = New Point(560, 372)
            Me.btnPrint.Size = New Size(100, 30)

            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Text = "戻る"
            Me.btnCancel.Location = New Point(672, 372)
            Me.btnCancel.Size = New Size(100, 30)

            Me.Controls.Add(Me.lblReport)
            Me.Controls.Add(Me.lblIfError)
            Me.Controls.Add(Me.grdPrintData)
            Me.Controls.Add(Me.btnPrint)
            Me.Controls.Add(Me.btnCancel)
            Me.Name = "Frm420107P01P01V02"
            Me.Text = "送り状印刷"
            Me.ClientSize = New Size(784, 414)
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.AcceptButton = Me.btnPrint
            Me.CancelButton = Me.btnCancel
            Me.ResumeLayout(False)
        End Sub

        ''' <summary>
        ''' DataPropertyName binds the column to the PrintData column of the same name; because
        ''' AutoGenerateColumns is off, only the six columns added here appear in the grid.
        ''' </summary>
        Private Sub AddColumn(ByVal dataPropertyName As String, ByVal headerText As String, ByVal width As Integer)
            Dim column As New DataGridViewTextBoxColumn
            column.Name = dataPropertyName
            column.DataPropertyName = dataPropertyName
            column.HeaderText = headerText
            column.Width = width
            Me.grdPrintData.Columns.Add(column)
        End Sub

        Private Sub Frm420107P01P01V02_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            ' PrintData must be set before the form is shown, and its row count is the number of
            ' labels, one per row.
            Me.lblReport.Text = String.Format("送り状: {0} {1}　　印刷枚数: {2}枚", ComPrintNo, ReportName, PrintData.Rows.Count)
            Me.lblIfError.Visible = IfError
            Me.grdPrintData.DataSource = PrintData
        End Sub

        ''' <summary>
        ''' 「印刷」: 追跡番号を付けてから、1行1枚のラベルを印刷して閉じる
        ''' </summary>
        Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
            ' Tracking numbers are saved before any drawing so every label carries one; if saving
            ' fails nothing is printed and the form stays open.
            If UpdateTsuisekiNo() = False Then
                Return
            End If

            Try
                ' The file prefix combines the print number with a millisecond timestamp, so
                ' successive runs write distinct file names into the same folder.
                Dim document As New LabelPrintDocument(PrintData, ComPrintNo, ReportName)
                document.PrintController = New PngPrintController(SystemContext.SysInfo.PrintOutputFolder,
                                                                  "LBL_" & ComPrintNo & "_" & DateTime.Now.ToString("yyyyMMddHHmmssfff"))
                document.PrintLabels()
                document.Dispose()
            Catch ex As Exception
                ' A printing failure leaves the tracking numbers already committed; the next
                ' UpdateTsuisekiNo skips those rows because they now hold a number.
                WriteErrLog.Write(ex, False)
                MessageBox.Show(MessageManger.GetMessage("E0742019033", "送り状の印刷"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try

            ' This is reached only after printing succeeds; setting DialogResult closes the modal
            ' form, and the caller then reads retResult.
            Me.retResult = "IF"
            Me.DialogResult = DialogResult.OK
        End Sub

        ''' <summary>
        ''' 「戻る」: 印刷せずに閉じる
        ''' </summary>
        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
            ' Clearing retResult tells the caller that nothing was printed in this session.
            Me.retResult = String.Empty
            Me.DialogResult = DialogResult.Cancel
        End Sub

        ''' <summary>
        ''' [機能]  追跡番号を更新します
        ''' </summary>
        ''' <remarks>追跡番号の無い送り状に、採番した番号（11桁と、11桁を7で割った余りのチェック数字）を付けて保存する。</remarks>
        ''' <returns>True:更新した（付ける送り状が無いときも）／False:失敗（何も変えない）</returns>
        Public Function UpdateTsuisekiNo() As Boolean
            Dim dAccess As DataAccess = DataAccess.GetInstance()
            Try
                dAccess.BeginTransaction()
                For Each row As DataRow In PrintData.Rows
                    ' Rows that already have a number keep it, so a reprint numbers only the new
                    ' rows, and a table whose rows are all numbered commits with no updates.
                    If DBHelper.GetString(row("tsuiseki_no")).Trim <> String.Empty Then
                        Continue For
                    End If
                    Dim no As Integer = T070Numbering.GetNo(dAccess, TSUISEKI_NO_KANRI_CD)
                    If no < 0 Then
                        Throw New ApplicationException("追跡番号の採番コード " & TSUISEKI_NO_KANRI_CD & " がありません。")
                    End If
                    ' Worked example: no = 12345 pads to 00000012345, and 12345 Mod 7 = 4, giving
                    ' 000000123454. An Integer has at most ten digits, so the body is always
                    ' eleven digits and the result always twelve, the length that
                    ' LabelPrintDocument splits 4-4-4.
                    Dim body As String = no.ToString.PadLeft(11, "0"c)
                    Dim tsuiseki_no As String = body & (CLng(body) Mod 7).ToString
                    EntT070DpcPlnTrxHer.UpdateTsuisekiNo(dAccess, row, tsuiseki_no)
                    ' The in-memory row is updated as well, so the grid and the printed label show
                    ' the new number without reloading.
                    row("tsuiseki_no") = tsuiseki_no
                Next
                dAccess.Commit()
                ' Accepting the changes after the commit makes them the baseline, so a later
                ' RejectChanges cannot undo numbers that are already saved.
                PrintData.AcceptChanges()
                Return True
            Catch ex As Exception
                dAccess.Rollback()
                ' Rolling back the database and rejecting the table changes together undoes the
                ' numbers assigned in memory during this pass, keeping the grid and the database
                ' in step.
                PrintData.RejectChanges()
                WriteErrLog.Write(ex, False)
                MessageBox.Show(MessageManger.GetMessage("E0742019013", "追跡番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Function

    End Class

End Namespace
