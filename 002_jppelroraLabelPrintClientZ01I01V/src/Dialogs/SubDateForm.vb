''' <summary>
''' 日付選択画面。月ごとのカレンダーから日を押して選ぶ（押した日で OK として閉じる）。
''' OK ボタンは選択中の日（開いたときは今日）で閉じる。選ばれた日付は SelectDate で返す。
''' </summary>
Public Class SubDateForm
    Inherits Forms.BaseSubForm

    Friend WithEvents btnPrev As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents lblMonth As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    ''' <summary>日のボタン（6週×7日。表示月の1日の曜日から並べる）</summary>
    Private m_DayButtons(41) As Button

    ''' <summary>表示している月の1日</summary>
    Private m_Month As Date

    ''' <summary>OK で選ばれた日付（開いたときは今日）</summary>
    Public Property SelectDate As Date = Date.Today

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.btnPrev = New Button
        Me.btnNext = New Button
        Me.lblMonth = New Label
        Me.btnOK = New Button
        Me.btnCancel = New Button
        Me.SuspendLayout()
        '
        'btnPrev / lblMonth / btnNext
        '
        Me.btnPrev.Location = New Point(12, 10)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New Size(36, 24)
        Me.btnPrev.Text = "<"
        Me.lblMonth.Location = New Point(54, 10)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New Size(172, 24)
        Me.lblMonth.TextAlign = ContentAlignment.MiddleCenter
        Me.btnNext.Location = New Point(232, 10)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New Size(36, 24)
        Me.btnNext.Text = ">"
        Me.Controls.Add(Me.btnPrev)
        Me.Controls.Add(Me.lblMonth)
        Me.Controls.Add(Me.btnNext)
        '
        '曜日と日のボタン
        '
        Dim weekNames As String() = {"日", "月", "火", "水", "木", "金", "土"}
        For i As Integer = 0 To 6
            Dim lbl As New Label
            lbl.Location = New Point(12 + i * 36, 40)
            lbl.Size = New Size(36, 18)
            lbl.Text = weekNames(i)
            lbl.TextAlign = ContentAlignment.MiddleCenter
            Me.Controls.Add(lbl)
        Next
        For i As Integer = 0 To 41
            Dim btn As New Button
            btn.Location = New Point(12 + (i Mod 7) * 36, 60 + (i \ 7) * 26)
            btn.Size = New Size(36, 26)
            btn.Name = "btnDay" & i.ToString
            AddHandler btn.Click, AddressOf btnDay_Click
            m_DayButtons(i) = btn
            Me.Controls.Add(btn)
        Next
        '
        'btnOK
        '
        Me.btnOK.Location = New Point(92, 222)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New Size(84, 28)
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.btnCancel.Location = New Point(184, 222)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New Size(84, 28)
        Me.btnCancel.Text = "キャンセル"
        '
        'SubDateForm
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(280, 262)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "日付選択"
        Me.ResumeLayout(False)
    End Sub

    Private Sub SubDateForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Opens on the month of SelectDate, so a caller that sets SelectDate before ShowDialog
        ' sees that month with the day highlighted.
        ShowMonth(New Date(Me.SelectDate.Year, Me.SelectDate.Month, 1))
    End Sub

    ''' <summary>
    ''' argMonth の月を表示する。選択中の日のボタンは色を変える。
    ''' </summary>
    Private Sub ShowMonth(ByVal argMonth As Date)
        m_Month = argMonth
        Me.lblMonth.Text = argMonth.ToString("yyyy年MM月")
        ' DayOfWeek counts Sunday as 0, matching the Sunday-first header. A month starting on
        ' Wednesday gives first = 3, so button 3 shows day 1 and buttons 0–2 are hidden.
        Dim first As Integer = CInt(argMonth.DayOfWeek)
        Dim days As Integer = Date.DaysInMonth(argMonth.Year, argMonth.Month)
        For i As Integer = 0 To 41
            Dim day As Integer = i - first + 1
            Dim btn As Button = m_DayButtons(i)
            ' Buttons whose day falls below 1 or past the month's length are hidden. A 31-day
            ' month starting on Saturday (first = 6) uses buttons 6–36, which is why six weeks of
            ' buttons exist.
            btn.Visible = (day >= 1 AndAlso day <= days)
            btn.Text = day.ToString
            btn.Tag = day
            ' The full date is compared, so the selected day is highlighted only in its own month
            ' and year.
            If btn.Visible AndAlso argMonth.AddDays(day - 1) = Me.SelectDate Then
                btn.BackColor = Color.LightBlue
            Else
                btn.BackColor = SystemColors.Control
            End If
        Next
    End Sub

    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrev.Click
        ShowMonth(m_Month.AddMonths(-1))
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        ShowMonth(m_Month.AddMonths(1))
    End Sub

    ''' <summary>
    ''' 押した日を選んで OK で閉じる。
    ''' </summary>
    Private Sub btnDay_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Tag holds the day number set by ShowMonth. Tag 15 with m_Month on 1 March gives 15
        ' March.
        Me.SelectDate = m_Month.AddDays(CInt(DirectCast(sender, Button).Tag) - 1)
        ' Setting DialogResult closes the modal form.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Returns the SelectDate the form opened with, since pressing a day closes the form
        ' immediately.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
