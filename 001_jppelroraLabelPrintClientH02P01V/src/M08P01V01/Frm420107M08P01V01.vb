Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Global.jp.pelrora.LabelPrintClient.M08P01V01

    ''' <summary>
    ''' 商品登録画面。呼び出し元が渡した商品の内容を確認・修正して商品マスタ（T070PdtMst）に登録する。
    ''' 登録した商品は showSubDialog に渡された表に、商品マスタの1行として返す。
    ''' </summary>
    Public Class Frm420107M08P01V01
        Inherits Z01I01V01.Forms.BaseSubForm

        ''' <summary>登録した商品を返す表（showSubDialog の引数）</summary>
        Private m_Result As DataTable

        ''' <summary>呼び出し元が渡した消費税率区分（画面を開いたときに選ぶ）</summary>
        Private m_Tax_rate_kbn As String = String.Empty

        ''' <summary>
        ''' These controls are created and placed by InitializeComponent. The public properties
        ''' below read and write their Text directly, so values set by the caller appear on screen
        ''' unchanged, and btnRegist_Click trims them when it checks and saves them.
        ''' </summary>
        Friend WithEvents txtShohin_cd As TextBox
        Friend WithEvents txtShohin_nm As TextBox
        Friend WithEvents txtShohin_suryo As TextBox
        Friend WithEvents txtShohin_jyuryo As TextBox
        Friend WithEvents txtShohin_tanka As TextBox
        Friend WithEvents cmbTax_rate_kbn As ComboBox
        Friend WithEvents btnRegist As Button
        Friend WithEvents btnCancel As Button

        ''' <param name="argMode">処理モード（呼び出し元はいずれも 1:新規登録。この画面は新規登録だけを行う）</param>
        Public Sub New(ByVal argMode As Integer)
            ' InitializeComponent builds every control and binds the tax-rate list, so the caller
            ' can set the properties below as soon as the constructor returns.
            MyBase.New()
            InitializeComponent()
        End Sub

#Region "呼び出し元が設定する項目"

        ''' <summary>
        ''' セット商品として登録するか。呼び出し元はいずれも False（単品の商品として登録する）。
        ''' </summary>
        Public Property setShohin As Boolean = False

        ''' <summary>
        ''' Returns the untrimmed text. btnRegist_Click trims the code before it checks for a
        ''' duplicate and before it inserts.
        ''' </summary>
        Public Property shohin_cd As String
            Get
                Return txtShohin_cd.Text
            End Get
            Set(ByVal value As String)
                txtShohin_cd.Text = value
            End Set
        End Property

        Public Property shohin_nm As String
            Get
                Return txtShohin_nm.Text
            End Get
            Set(ByVal value As String)
                txtShohin_nm.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as text. btnRegist_Click accepts it if it is blank or parses with Decimal.TryParse,
        ''' and InsertShohin converts it with DBHelper.GetDecimal.
        ''' </summary>
        Public Property shohin_suryo As String
            Get
                Return txtShohin_suryo.Text
            End Get
            Set(ByVal value As String)
                txtShohin_suryo.Text = value
            End Set
        End Property

        Public Property shohin_jyuryo As String
            Get
                Return txtShohin_jyuryo.Text
            End Get
            Set(ByVal value As String)
                txtShohin_jyuryo.Text = value
            End Set
        End Property

        Public Property shohin_tanka As String
            Get
                Return txtShohin_tanka.Text
            End Get
            Set(ByVal value As String)
                txtShohin_tanka.Text = value
            End Set
        End Property

        ''' <summary>消費税率区分（コード）</summary>
        Public Property tax_rate_kbn As String
            Get
                ' SelectedValue is the code_no of the chosen row. DBHelper.GetString turns it into
                ' a string, and InsertShohin saves this value as tax_rate_kbn.
                Return DBHelper.GetString(cmbTax_rate_kbn.SelectedValue)
            End Get
            Set(ByVal value As String)
                ' The trimmed code is kept in m_Tax_rate_kbn so the Load handler can select it
                ' again when the dialog opens.
                m_Tax_rate_kbn = DBHelper.GetString(value).Trim
                cmbTax_rate_kbn.SelectedValue = m_Tax_rate_kbn
            End Set
        End Property

#End Region

        ''' <summary>
        ''' 画面を開く。登録したときは OK を返し、登録した商品（T070PdtMst の1行）を argData に入れる。
        ''' </summary>
        Public Function showSubDialog(ByVal argData As DataTable) As DialogResult
            ' The table is kept by reference, and btnRegist_Click fills the inserted row into this
            ' same object for the caller to read after OK. If the caller passes Nothing, the
            ' product is still inserted but no row is returned.
            m_Result = argData
            ' The call is modal. It returns OK only when btnRegist_Click sets DialogResult, and
            ' Cancel when btnCancel or Esc closes the form.
            Return Me.ShowDialog()
        End Function

        Private Sub InitializeComponent()
            Me.txtShohin_cd = New TextBox
            Me.txtShohin_nm = New TextBox
            Me.txtShohin_suryo = New TextBox
            Me.txtShohin_jyuryo = New TextBox
            Me.txtShohin_tanka = New TextBox
            Me.cmbTax_rate_kbn = New ComboBox
            Me.btnRegist = New Button
            Me.btnCancel = New Button
            Me.SuspendLayout()

            Dim top As Integer = 12
            top = AddField("商品コード", Me.txtShohin_cd, "txtShohin_cd", top, 160)
            top = AddField("品名", Me.txtShohin_nm, "txtShohin_nm", top, 320)
            top = AddField("数量", Me.txtShohin_suryo, "txtShohin_suryo", top, 80)
            top = AddField("重量", Me.txtShohin_jyuryo, "txtShohin_jyuryo", top, 80)
            top = AddField("単価", Me.txtShohin_tanka, "txtShohin_tanka", top, 100)
            Me.cmbTax_rate_kbn.DropDownStyle = ComboBoxStyle.DropDownList
            top = AddField("消費税率区分", Me.cmbTax_rate_kbn, "cmbTax_rate_kbn", top, 160)

            Me.btnRegist.Name = "btnRegist"
            Me.btnRegist.Text = "登録"
            Me.btnRegist.Location = New Point(258, top + 10)
            Me.btnRegist.Size = New Size(84, 28)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Text = "キャンセル"
            Me.btnCancel.DialogResult = DialogResult.Cancel
            Me.btnCancel.Location = New Point(350, top + 10)
            Me.btnCancel.Size = New Size(84, 28)
            Me.Controls.Add(Me.btnRegist)
            Me.Controls.Add(Me.btnCancel)

            Me.CancelButton = Me.btnCancel
            Me.ClientSize = New Size(450, top + 50)
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.Text = "商品登録"
            Me.ResumeLayout(False)
            Me.PerformLayout()

            ' 消費税率区分の選択肢（コードマスタ「消費税率区分」）
            Me.cmbTax_rate_kbn.DisplayMember = "code_nm"
            Me.cmbTax_rate_kbn.ValueMember = "code_no"
            Me.cmbTax_rate_kbn.DataSource = T070CodMst.GetCodeListSort("消費税率区分")
        End Sub

        ''' <summary>
        ''' Puts a label at x 12 and the control at x 110 on one row, adds both to the form, and
        ''' returns the next row's top. Each row is 28 pixels, so starting at 12 the six rows end
        ''' with top at 180, the buttons at 190 and the client height at 230.
        ''' </summary>
        Private Function AddField(ByVal text As String, ByVal ctl As Control, ByVal name As String, ByVal top As Integer, ByVal width As Integer) As Integer
            Dim lbl As New Label
            lbl.Text = text
            lbl.AutoSize = True
            ' The label sits 3 pixels below the row's top, which the control uses unchanged.
            lbl.Location = New Point(12, top + 3)
            Me.Controls.Add(lbl)
            ctl.Name = name
            ctl.Location = New Point(110, top)
            ctl.Width = width
            Me.Controls.Add(ctl)
            Return top + 28
        End Function

        ''' <summary>
        ''' 呼び出し元が渡した消費税率区分を選ぶ（空のときは先頭の区分のまま）。
        ''' </summary>
        Private Sub Frm420107M08P01V01_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            ' An empty code means the caller passed none, so the combo keeps the entry the data
            ' binding selected first.
            If m_Tax_rate_kbn <> String.Empty Then
                cmbTax_rate_kbn.SelectedValue = m_Tax_rate_kbn
            End If
        End Sub

        ''' <summary>
        ''' 入力を確かめて商品マスタに登録し、登録した行を返して閉じる。
        ''' </summary>
        Private Sub btnRegist_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegist.Click
            ' The checks run in order and stop at the first failure, focusing the box at fault.
            ' Nothing is written to the database until every check passes.
            If txtShohin_cd.Text.Trim = String.Empty Then
                MessageBox.Show(MessageManger.GetMessage("E0742019030", "商品コード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtShohin_cd.Focus()
                Return
            End If
            If txtShohin_nm.Text.Trim = String.Empty Then
                MessageBox.Show(MessageManger.GetMessage("E0742019030", "品名"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtShohin_nm.Focus()
                Return
            End If
            ' Quantity, weight and price may be left blank. If filled, each must parse as Decimal:
            ' "1.5" passes and "abc" shows message E0742019001 with the field name.
            For Each item As KeyValuePair(Of TextBox, String) In New Dictionary(Of TextBox, String) From { _
                    {txtShohin_suryo, "数量"}, {txtShohin_jyuryo, "重量"}, {txtShohin_tanka, "単価"}}
                Dim value As Decimal
                If item.Key.Text.Trim <> String.Empty AndAlso Not Decimal.TryParse(item.Key.Text.Trim, value) Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019001", item.Value), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    item.Key.Focus()
                    Return
                End If
            Next

            ' The trimmed code is looked up in the product master, and an existing row blocks the
            ' insert.
            If T070PdtMst.FindByPrimaryKey(txtShohin_cd.Text.Trim) IsNot Nothing Then
                MessageBox.Show(MessageManger.GetMessage("E0742019006"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtShohin_cd.Focus()
                Return
            End If

            ' The insert runs only after every check above has passed.
            InsertShohin()

            ' 登録した行を商品マスタの形のまま返す
            If m_Result IsNot Nothing Then
                ' The reload uses the same four owner keys as the insert, set by
                ' SetOwnerParameters, plus the product code, so it selects the row just written.
                Dim sql As New StringBuilder
                sql.AppendLine("SELECT * FROM T070PdtMst")
                sql.AppendLine(" WHERE com_member_id = :com_member_id")
                sql.AppendLine("   AND com_pc_id = :com_pc_id")
                sql.AppendLine("   AND login_group_id = :login_group_id")
                sql.AppendLine("   AND login_user_id = :login_user_id")
                sql.AppendLine("   AND shohin_cd = :shohin_cd")
                Dim query As PreparedQuery = Nothing
                Try
                    query = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString)
                    SetOwnerParameters(query)
                    query.SetString("shohin_cd", txtShohin_cd.Text.Trim)
                    query.Fill(m_Result)
                Finally
                    If query IsNot Nothing Then
                        query.Dispose()
                    End If
                End Try
            End If

            ' Setting DialogResult closes the modal dialog and makes showSubDialog return OK. This
            ' is reached only after the insert and the reload finish.
            Me.DialogResult = DialogResult.OK
        End Sub

        ''' <summary>
        ''' 商品の持ち主。商品共用区分 0 ならログインユーザー（ログイングループは空白1文字）、それ以外はログイングループ。
        ''' </summary>
        Private Shared Sub SetOwnerParameters(ByVal query As PreparedQuery)
            query.SetString("com_member_id", SystemContext.ComMemberID)
            query.SetString("com_pc_id", SystemContext.ComPcID)
            ' When CommonPdt is 0, the group is stored as a single space rather than an empty
            ' string. For any other value it is the login group. The insert and the reload both
            ' call this, so the row is written and read back under identical keys.
            query.SetString("login_group_id", If(SystemContext.CommonPdt = 0, " ", SystemContext.LoginGroupID))
            query.SetString("login_user_id", SystemContext.LoginUserID)
        End Sub

        ''' <summary>
        ''' 商品マスタに1行登録する。
        ''' </summary>
        Private Sub InsertShohin()
            ' Runs a single INSERT with no transaction of its own. The query is disposed in
            ' Finally even when execution throws.
            Dim sql As New StringBuilder
            sql.AppendLine("INSERT INTO T070PdtMst (")
            sql.AppendLine(" com_member_id, com_pc_id, login_group_id, login_user_id")
            sql.AppendLine(",shohin_cd, shohin_nm, shohin_suryo, shohin_jyuryo, shohin_tanka, tax_rate_kbn")
            sql.AppendLine(") VALUES (")
            sql.AppendLine(" :com_member_id, :com_pc_id, :login_group_id, :login_user_id")
            sql.AppendLine(",:shohin_cd, :shohin_nm, :shohin_suryo, :shohin_jyuryo, :shohin_tanka, :tax_rate_kbn")
            sql.AppendLine(")")
            Dim query As PreparedQuery = Nothing
            Try
                query = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString)
                SetOwnerParameters(query)
                query.SetString("shohin_cd", txtShohin_cd.Text.Trim)
                query.SetString("shohin_nm", txtShohin_nm.Text.Trim)
                ' When the text is not blank, btnRegist_Click has already checked it with
                ' Decimal.TryParse.
                query.SetDecimal("shohin_suryo", DBHelper.GetDecimal(txtShohin_suryo.Text.Trim))
                query.SetDecimal("shohin_jyuryo", DBHelper.GetDecimal(txtShohin_jyuryo.Text.Trim))
                query.SetDecimal("shohin_tanka", DBHelper.GetDecimal(txtShohin_tanka.Text.Trim))
                ' Reads the combo through the tax_rate_kbn property, so the saved code is the
                ' selection at the moment of the click, not the value the caller passed in.
                query.SetString("tax_rate_kbn", tax_rate_kbn)
                query.ExecuteNoQuery()
            Finally
                If query IsNot Nothing Then
                    query.Dispose()
                End If
            End Try
        End Sub

    End Class

End Namespace
