' C1.Win.C1FlexGrid の代替（スタンドイン）: 画面に置くグリッド（列の定義 ColumnInfo・書式 StyleInfo、セルボタン、Enter キーの動き）。
Imports System.Text.RegularExpressions

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    '''     画面に置くグリッド
    ''' </summary>
    ''' <remarks>
    '''     ColumnInfo の書式（この代替で決めたもの）:
    '''       [Columns:]番号{キー:値;キー:値;...} をタブ（または改行）で区切って並べる。番号 0 は固定列。
    '''       キー: Name（列名。連結する DataTable の列名と同じ）、Caption（見出し）、Width（幅）、
    '''             DataType（System.Boolean ならチェックボックスの列）、AllowEditing（False で編集不可）、
    '''             Visible（False で隠す）、TextAlign（LeftCenter / CenterCenter / RightCenter）、Format（表示書式）。
    '''     StyleInfo の書式: 名前{キー:値;...} をタブ（または改行）で区切って並べる。
    '''       名前: Normal（セル）、Fixed（見出し行と固定列）、Highlight（選択中のセル）。
    '''       キー: Font（"MS UI Gothic, 9pt" など）、BackColor、ForeColor（色の名前または #RRGGBB）。
    ''' </remarks>
    Public Class C1FlexGrid
        Inherits C1FlexGridBase

        ''' <summary>セルボタンが押されたとき（e.Row、e.Col: そのセル）</summary>
        Public Event CellButtonClick As RowColEventHandler

        ''' <summary>選択セルが移るとき（e.NewRange.c1: 移動先の列）</summary>
        Public Event BeforeRowColChange As RangeEventHandler

        Private Const ButtonWidth As Integer = 18

        Private m_ColumnInfo As String = String.Empty
        Private m_StyleInfo As String = String.Empty
        Private m_FixedStyle As New DataGridViewCellStyle
        Private m_AllowDragging As AllowDraggingEnum = AllowDraggingEnum.None
        Private m_KeyActionEnter As KeyActionEnum = KeyActionEnum.MoveAcrossOut
        Private m_ScrollOptions As ScrollFlags = ScrollFlags.AlwaysVisible
        Private m_ShowButtons As ShowButtonsEnum = ShowButtonsEnum.Always

        Public Sub New()
            MyBase.New()
            Me.AllowUserToOrderColumns = False
            Me.EnableHeadersVisualStyles = False
            Me.ScrollBars = Windows.Forms.ScrollBars.Both
        End Sub

        Public Property AllowDragging() As AllowDraggingEnum
            Get
                Return m_AllowDragging
            End Get
            Set(ByVal value As AllowDraggingEnum)
                m_AllowDragging = value
                ' The value passed in is only stored, and column reordering is always switched
                ' off. In the C1FlexGrid library, AllowDragging lets the user drag columns or
                ' rows.
                Me.AllowUserToOrderColumns = False
            End Set
        End Property

        Public Property KeyActionEnter() As KeyActionEnum
            Get
                Return m_KeyActionEnter
            End Get
            Set(ByVal value As KeyActionEnum)
                ' The value is only stored. Enter always goes through MoveAcross whatever this is
                ' set to. In the library, KeyActionEnter decides what the Enter key does, for
                ' example moving down, moving across or doing nothing.
                m_KeyActionEnter = value
            End Set
        End Property

        Public Property ScrollOptions() As ScrollFlags
            Get
                Return m_ScrollOptions
            End Get
            Set(ByVal value As ScrollFlags)
                m_ScrollOptions = value
                ' The value is only stored, and both scroll bars are always shown. In the library,
                ' ScrollOptions changes how the grid scrolls and does not choose which scroll bars
                ' appear.
                Me.ScrollBars = Windows.Forms.ScrollBars.Both
            End Set
        End Property

        Public Property ShowButtons() As ShowButtonsEnum
            Get
                Return m_ShowButtons
            End Get
            Set(ByVal value As ShowButtonsEnum)
                m_ShowButtons = value
                ' Here this only repaints the grid. IsButtonCell never reads this value, so a
                ' button cell always draws its button. In the library, ShowButtons decides when
                ' cell buttons appear, for example only on the focused cell.
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        '''     列の定義（書式はクラスの説明を参照）。設定すると列を作り直す
        ''' </summary>
        Public Property ColumnInfo() As String
            Get
                Return m_ColumnInfo
            End Get
            Set(ByVal value As String)
                m_ColumnInfo = If(value, String.Empty)
                BuildColumns()
            End Set
        End Property

        ''' <summary>
        '''     セルの書式（書式はクラスの説明を参照）
        ''' </summary>
        Public Property StyleInfo() As String
            Get
                Return m_StyleInfo
            End Get
            Set(ByVal value As String)
                m_StyleInfo = If(value, String.Empty)
                ApplyStyles()
            End Set
        End Property

#Region "ColumnInfo / StyleInfo"

        ''' <summary>"番号{...}" / "名前{...}" の並びを読む</summary>
        Private Shared Function ParseEntries(ByVal text As String) As List(Of KeyValuePair(Of String, Dictionary(Of String, String)))
            Dim entries As New List(Of KeyValuePair(Of String, Dictionary(Of String, String)))
            Dim body As String = text.Trim()
            If body.StartsWith("Columns:", StringComparison.OrdinalIgnoreCase) Then body = body.Substring("Columns:".Length)
            For Each m As Match In Regex.Matches(body, "(\w+)\{([^}]*)\}")
                Dim props As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each part As String In m.Groups(2).Value.Split(";"c)
                    Dim pos As Integer = part.IndexOf(":"c)
                    If pos <= 0 Then Continue For
                    props(part.Substring(0, pos).Trim()) = part.Substring(pos + 1).Trim().Trim(""""c)
                Next
                entries.Add(New KeyValuePair(Of String, Dictionary(Of String, String))(m.Groups(1).Value, props))
            Next
            Return entries
        End Function

        Private Sub BuildColumns()
            Me.Columns.Clear()
            Dim defs = ParseEntries(m_ColumnInfo)
            defs.Sort(Function(a, b) CInt(a.Key).CompareTo(CInt(b.Key)))
            For Each def In defs
                Dim props As Dictionary(Of String, String) = def.Value
                Dim col As DataGridViewColumn
                If props.ContainsKey("DataType") AndAlso props("DataType") = "System.Boolean" Then
                    col = New DataGridViewCheckBoxColumn
                Else
                    col = New DataGridViewTextBoxColumn
                End If
                col.SortMode = DataGridViewColumnSortMode.NotSortable
                col.Name = If(props.ContainsKey("Name"), props("Name"), String.Empty)
                col.HeaderText = If(props.ContainsKey("Caption"), props("Caption"), String.Empty)
                If props.ContainsKey("Width") Then col.Width = CInt(props("Width"))
                If props.ContainsKey("Visible") Then col.Visible = CBool(props("Visible"))
                If props.ContainsKey("AllowEditing") Then col.ReadOnly = Not CBool(props("AllowEditing"))
                If props.ContainsKey("Format") Then col.DefaultCellStyle.Format = props("Format")
                If props.ContainsKey("TextAlign") Then
                    Select Case props("TextAlign")
                        Case "CenterCenter" : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Case "RightCenter" : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case Else : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    End Select
                End If
                If def.Key = "0" Then
                    ' 固定列（行見出しの代わり）
                    col.ReadOnly = True
                    col.Frozen = True
                    col.Resizable = DataGridViewTriState.False
                    col.DefaultCellStyle = m_FixedStyle
                End If
                Me.Columns.Add(col)
                Column.GetColumn(Me, col)
            Next
            ' 列を作り直したので行も表示し直す
            Me.DataSource = Me.DataSource
        End Sub

        Private Sub ApplyStyles()
            For Each def In ParseEntries(m_StyleInfo)
                Dim props As Dictionary(Of String, String) = def.Value
                Dim font As Font = Nothing
                Dim backColor As Color = Color.Empty
                Dim foreColor As Color = Color.Empty
                If props.ContainsKey("Font") Then font = CType(New FontConverter().ConvertFromInvariantString(props("Font")), Font)
                If props.ContainsKey("BackColor") Then backColor = ToColor(props("BackColor"))
                If props.ContainsKey("ForeColor") Then foreColor = ToColor(props("ForeColor"))
                Select Case def.Key
                    Case "Normal"
                        SetCellStyle(Me.DefaultCellStyle, font, backColor, foreColor)
                    Case "Fixed"
                        SetCellStyle(Me.ColumnHeadersDefaultCellStyle, font, backColor, foreColor)
                        SetCellStyle(m_FixedStyle, font, backColor, foreColor)
                        m_FixedStyle.SelectionBackColor = m_FixedStyle.BackColor
                        m_FixedStyle.SelectionForeColor = m_FixedStyle.ForeColor
                    Case "Highlight"
                        If Not backColor.IsEmpty Then Me.DefaultCellStyle.SelectionBackColor = backColor
                        If Not foreColor.IsEmpty Then Me.DefaultCellStyle.SelectionForeColor = foreColor
                End Select
            Next
            Me.Invalidate()
        End Sub

        Private Shared Sub SetCellStyle(ByVal style As DataGridViewCellStyle, ByVal font As Font, ByVal backColor As Color, ByVal foreColor As Color)
            If font IsNot Nothing Then style.Font = font
            If Not backColor.IsEmpty Then style.BackColor = backColor
            If Not foreColor.IsEmpty Then style.ForeColor = foreColor
        End Sub

        Private Shared Function ToColor(ByVal text As String) As Color
            If text.StartsWith("#") Then Return ColorTranslator.FromHtml(text)
            Return Color.FromName(text)
        End Function

#End Region

#Region "行の追加・セルの移動・セルボタン・Enter キー"

        Protected Overrides Sub OnCellEnter(ByVal e As DataGridViewCellEventArgs)
            ' This is raised from CellEnter, after the current cell has already moved, and the
            ' range carries only the new column. In the library, BeforeRowColChange is raised
            ' before the selection moves and gives both the old range and the new range.
            RaiseEvent BeforeRowColChange(Me, New RangeEventArgs(New CellRange(e.ColumnIndex)))
            MyBase.OnCellEnter(e)
        End Sub

        ''' <summary>チェックボックスは押したときに値を確定する</summary>
        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If Me.IsCurrentCellDirty AndAlso TypeOf Me.CurrentCell Is DataGridViewCheckBoxCell Then
                Me.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        ''' <summary>型の合わない入力は受け付けず、編集を続けさせる（既定のエラーダイアログは出さない）</summary>
        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
            MyBase.OnDataError(False, e)
        End Sub

        Private Function IsButtonCell(ByVal rowIndex As Integer, ByVal colIndex As Integer) As Boolean
            If rowIndex < 0 OrElse colIndex < 0 Then Return False
            If IsNewRow(Me.GridRows(rowIndex)) Then Return False
            Return Column.GetColumn(Me, Me.Columns(colIndex)).HasCellButton
        End Function

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse Not IsButtonCell(e.RowIndex, e.ColumnIndex) Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim rect As New Rectangle(e.CellBounds.Right - ButtonWidth - 1, e.CellBounds.Top + 1, ButtonWidth, e.CellBounds.Height - 3)
            ControlPaint.DrawButton(e.Graphics, rect, ButtonState.Normal)
            TextRenderer.DrawText(e.Graphics, "...", Me.Font, rect, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End Sub

        Protected Overrides Sub OnCellMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            If e.Button <> MouseButtons.Left OrElse Not IsButtonCell(e.RowIndex, e.ColumnIndex) Then Return
            If e.X < Me.Columns(e.ColumnIndex).Width - ButtonWidth - 1 Then Return
            Me.EndEdit()
            RaiseEvent CellButtonClick(Me, New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex))
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            ' Enter is handled here in both key paths regardless of KeyActionEnter. With the
            ' library's default setting, Enter moves to the next row instead.
            If keyData = Keys.Enter AndAlso MoveAcross() Then Return True
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If e.KeyData = Keys.Enter AndAlso MoveAcross() Then Return True
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        ''' <summary>Enter キー: 右の列へ、行末なら次の行の先頭へ、最後のセルならグリッドの次のコントロールへ</summary>
        Private Function MoveAcross() As Boolean
            If Me.CurrentCell Is Nothing Then Return False
            Dim rowIndex As Integer = Me.CurrentCell.RowIndex
            Dim colIndex As Integer = Me.CurrentCell.ColumnIndex
            If Me.IsCurrentCellInEditMode AndAlso Not Me.EndEdit() Then Return True
            Dim nextCol As Integer = NextDataColumn(colIndex)
            If nextCol < 0 Then
                rowIndex += 1
                nextCol = NextDataColumn(0)
            End If
            If rowIndex >= Me.GridRows.Count OrElse nextCol < 0 Then
                If Me.Parent IsNot Nothing Then Me.Parent.SelectNextControl(Me, True, True, True, True)
                Return True
            End If
            Me.CurrentCell = Me.GridRows(rowIndex).Cells(nextCol)
            Return True
        End Function

        ''' <summary>指定の列より右の、表示されているデータ列（なければ -1）</summary>
        Private Function NextDataColumn(ByVal colIndex As Integer) As Integer
            For i As Integer = colIndex + 1 To Me.Columns.Count - 1
                If Me.Columns(i).Visible Then Return i
            Next
            Return -1
        End Function

#End Region

    End Class

End Namespace
