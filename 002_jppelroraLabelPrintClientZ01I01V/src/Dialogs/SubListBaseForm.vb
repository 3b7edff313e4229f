''' <summary>
''' 一覧から1行を選ぶサブ画面の共通部分。
''' 検索欄（txtSearch / btnSearch）、一覧（grdList）、OK（btnOK）とキャンセル（btnCancel）を持つ。
''' 派生クラスは一覧の取得（GetListData）と選ばれた行の受け取り（SetSelectedRow）を書く。
''' </summary>
Public MustInherit Class SubListBaseForm
    Inherits Forms.BaseSubForm

    Friend WithEvents lblSearch As Label
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents btnSearch As Button
    Friend WithEvents grdList As DataGridView
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    Protected Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblSearch = New Label
        Me.txtSearch = New TextBox
        Me.btnSearch = New Button
        Me.grdList = New DataGridView
        Me.btnOK = New Button
        Me.btnCancel = New Button
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New Point(12, 15)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Text = "検索"
        '
        'txtSearch
        '
        Me.txtSearch.Location = New Point(80, 12)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New Size(360, 19)
        Me.txtSearch.TabIndex = 0
        '
        'btnSearch
        '
        Me.btnSearch.Location = New Point(450, 10)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New Size(80, 24)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "検索"
        '
        'grdList
        '
        Me.grdList.AllowUserToAddRows = False
        Me.grdList.AllowUserToDeleteRows = False
        Me.grdList.AutoGenerateColumns = False
        Me.grdList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.grdList.Location = New Point(12, 42)
        Me.grdList.MultiSelect = False
        Me.grdList.Name = "grdList"
        Me.grdList.ReadOnly = True
        Me.grdList.RowHeadersVisible = False
        Me.grdList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.grdList.Size = New Size(660, 330)
        Me.grdList.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnOK.Location = New Point(496, 382)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New Size(84, 28)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.btnCancel.Location = New Point(588, 382)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New Size(84, 28)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        '
        'SubListBaseForm
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(684, 420)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.grdList)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

#Region "派生クラスが書く処理"

    ''' <summary>
    ''' 検索文字列に合う一覧を返す（空文字列は全件）。
    ''' </summary>
    Protected MustOverride Function GetListData(ByVal searchText As String) As DataTable

    ''' <summary>
    ''' OK で選ばれた行を受け取り、呼び出し元に返す形で保持する。
    ''' </summary>
    Protected MustOverride Sub SetSelectedRow(ByVal row As DataRow)

#End Region

#Region "派生クラスから使う処理"

    ''' <summary>
    ''' 一覧に列を追加する。
    ''' </summary>
    Protected Sub AddListColumn(ByVal columnName As String, ByVal headerText As String, ByVal width As Integer)
        Dim col As New DataGridViewTextBoxColumn
        col.Name = columnName
        ' DataPropertyName ties the column to the same-named DataTable column. Since
        ' AutoGenerateColumns is False, only columns added here appear.
        col.DataPropertyName = columnName
        col.HeaderText = headerText
        col.Width = width
        Me.grdList.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' 検索欄の文字列（画面を開く前に設定すると、その値で最初の一覧を作る）。
    ''' </summary>
    Protected Property SearchText As String
        Get
            ' Reads the live text box, so a value set before ShowDialog is what Load passes to
            ' GetListData.
            Return Me.txtSearch.Text
        End Get
        Set(ByVal value As String)
            Me.txtSearch.Text = value
        End Set
    End Property

#End Region

#Region "画面の動き"

    Private Sub SubListBaseForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The first list is built on Load, after derived constructors have added their columns and
        ' set SearchText.
        ShowList()
    End Sub

    ''' <summary>
    ''' 検索欄の値で一覧を作り直す。
    ''' </summary>
    Private Sub ShowList()
        ' The search text is trimmed, so spaces alone count as an empty search, which derived
        ' queries treat as list everything.
        Me.grdList.DataSource = GetListData(Me.txtSearch.Text.Trim)
        ' OK is disabled on an empty result, so Enter and double-click cannot close the form
        ' without a row.
        Me.btnOK.Enabled = (Me.grdList.Rows.Count > 0)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        ShowList()
        ' Focus moves to the grid so that a following Enter confirms the current row.
        Me.grdList.Focus()
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress stops the Enter key from being processed further by the text box.
            e.SuppressKeyPress = True
            Me.btnSearch.PerformClick()
        End If
    End Sub

    Private Sub grdList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdList.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key keeps the grid from moving to the next row before OK reads
            ' CurrentRow.
            e.SuppressKeyPress = True
            ' Goes through btnOK_Click; PerformClick does nothing while OK is disabled.
            Me.btnOK.PerformClick()
        End If
    End Sub

    Private Sub grdList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdList.CellDoubleClick
        ' RowIndex is -1 for the header row, so double-clicking a header does not confirm.
        If e.RowIndex >= 0 Then
            Me.btnOK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' 選ばれている行を派生クラスに渡して OK で閉じる。行がなければ何もしない。
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Me.grdList.CurrentRow Is Nothing Then
            Return
        End If
        ' DataBoundItem is a DataRowView because DataSource is the DataTable from GetListData.
        ' SetSelectedRow runs before DialogResult is set, so the choice is stored before
        ' ShowDialog returns to the caller.
        SetSelectedRow(DirectCast(Me.grdList.CurrentRow.DataBoundItem, DataRowView).Row)
        Me.DialogResult = DialogResult.OK
    End Sub

#End Region

End Class
