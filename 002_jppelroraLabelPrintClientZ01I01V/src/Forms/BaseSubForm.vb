Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Namespace Forms

    ''' <summary>
    ''' 画面の基底クラス
    ''' </summary>
    ''' <remarks>
    ''' フォームの Load で Initialize（コントロールの集約 m_Controls など）、入力チェックの準備、
    ''' InitializeForm（表示内容の初期化）の順に実行する。
    ''' 入力チェック: m_Controls のコントロールからフォーカスが出るとき CheckItem を実行し、
    ''' False ならフォーカスをそのコントロールへ戻す（CheckItem の中でフォーカスを別のコントロールへ
    ''' 移したときはその移動を残す）。マウスでボタンへ移るときは実行しない（ボタン側の処理に任せる）。
    ''' グリッドはセルの編集を終えたとき CheckGridItem を実行し、False ならそのセルへ戻す。
    ''' CheckGroup は m_IsCheckGroup を True にして m_Controls の全コントロールを順に CheckItem
    ''' （グリッドは CheckGridItem）で調べ、最初に False となったコントロールで False を返す。
    ''' Enter・↓キーは次のコントロールへ、↑キー・Shift+Enter は前のコントロールへフォーカスを移す（Control_KeyDown）。
    ''' </remarks>
    Public Class BaseSubForm
        Inherits Form

        ''' <summary>画面を閉じるときに呼び出し元へ返す値</summary>
        Public RetVal As New Hashtable

        ''' <summary>画面の処理結果</summary>
        Public retResult As String = String.Empty

        ''' <summary>入力チェックの対象のコントロール（Initialize で集める）</summary>
        Protected m_Controls As New List(Of IControlEx)

        ''' <summary>CheckGroup の実行中は True</summary>
        Protected m_IsCheckGroup As Boolean = False

        ' 入力チェックの実行中・初期化中・フォーカスを戻している間は、フォーカス移動によるチェックをしない
        Private m_Checking As Boolean = False
        ''' <summary>
        ''' True only while OnLoad runs Initialize, AttachControls and InitializeForm. Leave events
        ''' raised while those set values or move focus are not checked.
        ''' </summary>
        Private m_Initializing As Boolean = False
        ''' <summary>
        ''' True while a failed control or cell is being refocused. The Leave of the control focus
        ''' passes through on the way is then not checked again, which would otherwise raise a
        ''' second error.
        ''' </summary>
        Private m_Refocusing As Boolean = False
        ''' <summary>
        ''' Records the controls already wired, so a control listed twice in m_Controls gets its
        ''' handlers only once.
        ''' </summary>
        Private ReadOnly m_Attached As New List(Of Control)

#Region "初期化"

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If Not Me.DesignMode Then
                ' The flag is reset in Finally, so an exception from Initialize or InitializeForm
                ' does not leave Leave checks disabled.
                m_Initializing = True
                Try
                    Initialize()
                    ' AttachControls runs after Initialize because it wires only what Initialize
                    ' put into m_Controls. It is called only from OnLoad, so controls added to
                    ' m_Controls later are not wired.
                    AttachControls()
                    InitializeForm()
                Finally
                    m_Initializing = False
                End Try
            End If
            ' The base OnLoad, and with it the form's Load event, runs after initialization, so
            ' Load handlers see m_Controls filled and the display initialized.
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' コントロールの準備（m_Controls への集約、イベントの登録など）。InitializeForm より先に実行する
        ''' </summary>
        Protected Overridable Sub Initialize()
        End Sub

        ''' <summary>
        ''' 表示内容の初期化
        ''' </summary>
        Protected Overridable Sub InitializeForm()
        End Sub

        ''' <summary>m_Controls のコントロールに入力チェックとキー操作を結び付ける</summary>
        Private Sub AttachControls()
            For Each item As IControlEx In m_Controls
                Dim ctrl As Control = TryCast(item, Control)
                ' Items in m_Controls that are not Controls are skipped here but are still checked
                ' by CheckGroup.
                If ctrl Is Nothing OrElse m_Attached.Contains(ctrl) Then Continue For
                m_Attached.Add(ctrl)
                AddHandler ctrl.Leave, AddressOf Control_Leave
                ' Grids get only the CellEndEdit check and not Control_KeyDown, so Enter and the
                ' arrow keys are left to the grid.
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = TryCast(ctrl, C1.Win.C1FlexGrid.C1FlexGrid)
                If grid IsNot Nothing Then
                    AddHandler grid.CellEndEdit, AddressOf Grid_CellEndEdit
                Else
                    AddHandler ctrl.KeyDown, AddressOf Control_KeyDown
                End If
            Next
        End Sub

        ''' <summary>
        ''' m_Controls のコントロールの値を消す（ラジオボタンはそのまま）
        ''' </summary>
        Protected Sub ClearControlsValue()
            For Each item As IControlEx In m_Controls
                ' Radio buttons keep their state; every other item has Value set to an empty
                ' string.
                If TypeOf item Is RadioButtonEx Then Continue For
                item.Value = String.Empty
            Next
        End Sub

#End Region

#Region "入力チェック"

        ''' <summary>
        ''' コントロールの入力チェック（画面ごとに実装する）
        ''' </summary>
        ''' <returns>True:エラーなし False:エラーあり</returns>
        Protected Overridable Function CheckItem(ByVal argControl As IControlEx) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' グリッドのセルの入力チェック（画面ごとに実装する）
        ''' </summary>
        ''' <param name="argGrid">グリッド</param>
        ''' <param name="argRow">行（1 から。0 はグリッド全体のチェック）</param>
        ''' <param name="argCol">列</param>
        ''' <returns>True:エラーなし False:エラーあり</returns>
        Protected Overridable Function CheckGridItem(ByVal argGrid As Object, ByVal argRow As Integer, ByVal argCol As Integer) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' m_Controls の全コントロールを順にチェックする（m_IsCheckGroup は実行中 True）
        ''' </summary>
        ''' <returns>True:すべてエラーなし False:エラーあり（そのコントロールへフォーカスを移す）</returns>
        Protected Function CheckGroup() As Boolean
            ' The focused control is recorded before checking. Focus is moved to a failing control
            ' only if the check itself has not already moved it.
            Dim before As Control = ActiveLeaf()
            m_IsCheckGroup = True
            ' With m_Checking set, Leave events caused by focus moves inside the checks do not
            ' start nested checks.
            m_Checking = True
            Try
                For Each item As IControlEx In m_Controls
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = TryCast(item, C1.Win.C1FlexGrid.C1FlexGrid)
                    If Not CheckItem(item) Then
                        ' The failing control gets focus only when CheckItem left focus where it
                        ' was.
                        If ActiveLeaf() Is before Then item.SetFocus()
                        Return False
                    End If
                    ' A grid is first checked as a control by CheckItem, then as a whole (row 0)
                    ' and cell by cell by CheckGrid.
                    If grid IsNot Nothing AndAlso Not CheckGrid(grid, before) Then Return False
                Next
            Finally
                ' Both flags are cleared in Finally, so an early return or exception does not
                ' leave Leave checks disabled.
                m_IsCheckGroup = False
                m_Checking = False
            End Try
            Return True
        End Function

        ''' <summary>グリッド全体（行 0）と全セルをチェックする</summary>
        Private Function CheckGrid(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal before As Control) As Boolean
            ' Any edit in progress is ended first, so the checks see the cell's current value.
            grid.EndEdit()
            If Not CheckGridItem(grid, 0, 0) Then
                If ActiveLeaf() Is before AndAlso grid.CanSelect Then grid.Select()
                Return False
            End If
            ' 行の追加を許すときの末尾の入力用の空行は明細ではないのでチェックしない
            For row As Integer = 1 To grid.Rows.Count - 1 - If(grid.AllowAddNew, 1, 0)
                For col As Integer = 0 To grid.Columns.Count - 1
                    If Not CheckGridItem(grid, row, col) Then
                        If ActiveLeaf() Is before Then FocusCell(grid, row, col)
                        Return False
                    End If
                Next
            Next
            Return True
        End Function

        ''' <summary>フォーカスが出るコントロールをチェックし、エラーならフォーカスを戻す</summary>
        Private Sub Control_Leave(ByVal sender As Object, ByVal e As EventArgs)
            ' No check runs during another check, during load, during refocus, or while the form
            ' is hidden.
            If m_Checking OrElse m_Initializing OrElse m_Refocusing OrElse Not Me.Visible Then Return
            ' A modal form whose DialogResult is already set is closing, so nothing is checked.
            If Me.Modal AndAlso Me.DialogResult <> DialogResult.None Then Return
            ' The active control at the moment Leave fires is kept, to detect whether CheckItem
            ' moved focus itself.
            Dim target As Control = ActiveLeaf()
            ' Only a mouse move onto a button skips the check. Tabbing to a button still checks,
            ' because MouseButtons is None then.
            If TypeOf target Is ButtonBase AndAlso Control.MouseButtons <> MouseButtons.None Then Return

            Dim item As IControlEx = DirectCast(sender, IControlEx)
            Dim ok As Boolean
            ' m_Checking is cleared in Finally even when CheckItem throws, so later Leave checks
            ' still run.
            m_Checking = True
            Try
                ok = CheckItem(item)
            Finally
                m_Checking = False
            End Try
            If Not ok AndAlso ActiveLeaf() Is target Then
                ' フォーカスの移動が終わってから戻す
                Me.BeginInvoke(New MethodInvoker(Sub() Refocus(Sub() item.SetFocus())))
            End If
        End Sub

        ''' <summary>グリッドのセルの編集を終えたらチェックし、エラーならそのセルへ戻す</summary>
        Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_Checking OrElse m_Initializing OrElse m_Refocusing Then Return
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = DirectCast(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            ' e.RowIndex starts at 0 and CheckGridItem rows start at 1; for example, RowIndex 2
            ' becomes row 3. FocusCell converts back with row - 1.
            Dim row As Integer = e.RowIndex + 1
            Dim target As Control = ActiveLeaf()
            Dim ok As Boolean
            m_Checking = True
            Try
                ok = CheckGridItem(grid, row, e.ColumnIndex)
            Finally
                m_Checking = False
            End Try
            If Not ok AndAlso ActiveLeaf() Is target Then
                ' The refocus is deferred in the same way as in Control_Leave. The lambda captures
                ' grid, row and e for when it runs.
                Me.BeginInvoke(New MethodInvoker(Sub() Refocus(Sub() FocusCell(grid, row, e.ColumnIndex))))
            End If
        End Sub

        ''' <summary>フォーカスを戻す（途中で通るコントロールのチェックはしない）</summary>
        Private Sub Refocus(ByVal action As Action)
            ' The deferred call may run after the form has been closed, so a disposed form does
            ' nothing.
            If Me.IsDisposed Then Return
            m_Refocusing = True
            Try
                action()
            Finally
                m_Refocusing = False
            End Try
        End Sub

        ''' <summary>グリッドのセルへフォーカスを移して編集を始める</summary>
        Private Shared Sub FocusCell(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal col As Integer)
            Dim view As DataGridView = grid
            ' If the row no longer exists, focus is not moved; for example, row 4 when only 3 rows
            ' remain. The same holds when the grid cannot be selected.
            If row - 1 >= view.Rows.Count OrElse Not grid.CanSelect Then Return
            grid.Select()
            view.CurrentCell = view.Rows(row - 1).Cells(col)
            ' Editing starts with the cell's text selected, ready to be retyped.
            grid.BeginEdit(True)
        End Sub

        ''' <summary>フォーカスのあるコントロール（入れ子のコンテナの中まで）</summary>
        Private Function ActiveLeaf() As Control
            Dim ctrl As Control = Me.ActiveControl
            ' Walks down through nested ContainerControls, such as user controls, until one has no
            ' active child.
            While TypeOf ctrl Is ContainerControl AndAlso DirectCast(ctrl, ContainerControl).ActiveControl IsNot Nothing
                ctrl = DirectCast(ctrl, ContainerControl).ActiveControl
            End While
            Return ctrl
        End Function

#End Region

#Region "キー操作"

        ''' <summary>
        ''' m_Controls のコントロールのキー操作: Enter・↓で次へ、↑・Shift+Enter で前へフォーカスを移す
        ''' </summary>
        Protected Overridable Sub Control_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            ' Key combinations with Alt or Ctrl pass through untouched.
            If e.Alt OrElse e.Control Then Return
            Dim forward As Boolean
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enter moves forward; Shift+Enter moves back.
                    forward = Not e.Shift
                Case Keys.Down
                    forward = True
                Case Keys.Up
                    forward = False
                Case Else
                    Return
            End Select
            Dim combo As ComboBox = TryCast(sender, ComboBox)
            ' While a combo box list is open, Enter and the arrows are left to the list.
            If combo IsNot Nothing AndAlso combo.DroppedDown Then Return
            e.Handled = True
            ' The key is marked handled and its KeyPress suppressed, so the control does not also
            ' act on Enter or the arrow.
            e.SuppressKeyPress = True
            ' Moves only among tab stops, enters nested containers, and wraps from the last
            ' control to the first and back.
            Me.SelectNextControl(DirectCast(sender, Control), forward, True, True, True)
        End Sub

#End Region

    End Class

End Namespace
