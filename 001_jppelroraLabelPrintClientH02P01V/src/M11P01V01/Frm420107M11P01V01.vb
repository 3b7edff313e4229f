Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Global.jp.pelrora.LabelPrintClient.M11P01V01

    ''' <summary>
    ''' 顧客登録画面。呼び出し元が渡した顧客の内容を確認・修正して顧客マスタ（T070CliMst）に登録する。
    ''' 登録した顧客は showSubDialog に渡された表に、顧客マスタの1行として返す。
    ''' </summary>
    Public Class Frm420107M11P01V01
        Inherits Z01I01V01.Forms.BaseSubForm

        ''' <summary>検索モード（CenterInterface.enumSearchMode。AutoPostal は住所から郵便番号を自動で引く）</summary>
        Private m_SearchMode As Integer

        ''' <summary>登録した顧客を返す表（showSubDialog の引数）</summary>
        Private m_Result As DataTable

        ''' <summary>
        ''' The three type boxes become the "1"/"0" flags kokyaku_otodoke_sbt, kokyaku_goirai_sbt
        ''' and kokyaku_syuka_sbt in InsertKokyaku. At least one must be checked to register.
        ''' </summary>
        Friend WithEvents chkKokyaku_otodoke_sbt As CheckBox
        Friend WithEvents chkKokyaku_goirai_sbt As CheckBox
        Friend WithEvents chkKokyaku_syuka_sbt As CheckBox
        Friend WithEvents txtKokyaku_key_cd As TextBox
        Friend WithEvents txtKokyaku1_nm As TextBox
        Friend WithEvents txtKokyaku2_nm As TextBox
        Friend WithEvents cmbKeisho_kbn As ComboBox
        Friend WithEvents txtKokyaku_zip As TextBox
        Friend WithEvents txtKokyaku_adr1 As TextBox
        Friend WithEvents txtKokyaku_adr2 As TextBox
        Friend WithEvents txtKokyaku_adr3 As TextBox
        Friend WithEvents txtKokyaku_tel As TextBox
        Friend WithEvents txtMail1_adr As TextBox
        Friend WithEvents btnRegist As Button
        Friend WithEvents btnCancel As Button

        ''' <param name="argSearchMode">検索モード（1:通常、CenterInterface.enumSearchMode.AutoPostal:郵便番号自動検索）</param>
        Public Sub New(ByVal argSearchMode As Integer)
            MyBase.New()
            ' Stored before InitializeComponent runs. Only the Load handler reads it, to decide
            ' whether to look up a postal code.
            m_SearchMode = argSearchMode
            InitializeComponent()
        End Sub

#Region "呼び出し元が設定する項目"

        ''' <summary>顧客種別 お届け先</summary>
        Public Property Kokyaku_otodoke_sbt As Boolean
            Get
                Return chkKokyaku_otodoke_sbt.Checked
            End Get
            Set(ByVal value As Boolean)
                chkKokyaku_otodoke_sbt.Checked = value
            End Set
        End Property

        ''' <summary>顧客種別 ご依頼主</summary>
        Public Property Kokyaku_goirai_sbt As Boolean
            Get
                Return chkKokyaku_goirai_sbt.Checked
            End Get
            Set(ByVal value As Boolean)
                chkKokyaku_goirai_sbt.Checked = value
            End Set
        End Property

        ''' <summary>顧客種別 集荷先</summary>
        Public Property Kokyaku_syuka_sbt As Boolean
            Get
                Return chkKokyaku_syuka_sbt.Checked
            End Get
            Set(ByVal value As Boolean)
                chkKokyaku_syuka_sbt.Checked = value
            End Set
        End Property

        ''' <summary>顧客種別を変更できるか（False で固定）</summary>
        Public Property Kokyaku_sbt_Enabled As Boolean
            Get
                ' The getter reads only the first box. The setter always sets all three boxes
                ' alike, so that box stands for the whole group.
                Return chkKokyaku_otodoke_sbt.Enabled
            End Get
            Set(ByVal value As Boolean)
                chkKokyaku_otodoke_sbt.Enabled = value
                chkKokyaku_goirai_sbt.Enabled = value
                chkKokyaku_syuka_sbt.Enabled = value
            End Set
        End Property

        Public Property Kokyaku_key_cd As String
            Get
                Return txtKokyaku_key_cd.Text
            End Get
            Set(ByVal value As String)
                txtKokyaku_key_cd.Text = value
            End Set
        End Property

        Public Property Kokyaku1_nm As String
            Get
                Return txtKokyaku1_nm.Text
            End Get
            Set(ByVal value As String)
                txtKokyaku1_nm.Text = value
            End Set
        End Property

        Public Property Kokyaku2_nm As String
            Get
                Return txtKokyaku2_nm.Text
            End Get
            Set(ByVal value As String)
                txtKokyaku2_nm.Text = value
            End Set
        End Property

        ''' <summary>敬称区分（コード）。画面を開いたときに敬称の選択肢から選ぶ。</summary>
        Public Property Keisho_kbn As String
            Get
                Return DBHelper.GetString(cmbKeisho_kbn.SelectedValue)
            End Get
            Set(ByVal value As String)
                ' Kept in m_Keisho_kbn because Load sets the combo from it again. An empty code
                ' matches the blank first row that InitializeComponent puts ahead of the
                ' code-master rows.
                m_Keisho_kbn = DBHelper.GetString(value).Trim
                cmbKeisho_kbn.SelectedValue = m_Keisho_kbn
            End Set
        End Property
        ''' <summary>
        ''' Starts empty, so if the caller sets nothing, Load selects the blank honorific row.
        ''' </summary>
        Private m_Keisho_kbn As String = String.Empty

        ''' <summary>郵便番号（画面の入力欄のハイフンと空き桁の "_" は除いて受け取る）</summary>
        Public Property Kokyaku_zip As String
            Get
                Return txtKokyaku_zip.Text
            End Get
            Set(ByVal value As String)
                ' For example, "123-4567" becomes "1234567" and "123-____" becomes "123". No other
                ' format check is made.
                txtKokyaku_zip.Text = DBHelper.GetString(value).Replace("-", "").Replace("_", "").Trim
            End Set
        End Property

        Public Property Kokyaku_adr1 As String
            Get
                Return txtKokyaku_adr1.Text
            End Get
            Set(ByVal value As String)
                txtKokyaku_adr1.Text = value
            End Set
        End Property

        Public Property Kokyaku_adr2 As String
            Get
                Return txtKokyaku_adr2.Text
            End Get
            Set(ByVal value As String)
                txtKokyaku_adr2.Text = value
            End Set
        End Property

        Public Property Kokyaku_adr3 As String
            Get
                Return txtKokyaku_adr3.Text
            End Get
            Set(ByVal value As String)
                txtKokyaku_adr3.Text = value
            End Set
        End Property

        Public Property Kokyaku_tel As String
            Get
                Return txtKokyaku_tel.Text
            End Get
            Set(ByVal value As String)
                txtKokyaku_tel.Text = value
            End Set
        End Property

        Public Property Mail1_adr As String
            Get
                Return txtMail1_adr.Text
            End Get
            Set(ByVal value As String)
                txtMail1_adr.Text = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' 画面を開く。登録したときは OK を返し、登録した顧客（T070CliMst の1行）を argData に入れる。
        ''' </summary>
        Public Function showSubDialog(ByVal argData As DataTable) As DialogResult
            ' The table is kept by reference, and btnRegist_Click fills the inserted row into it.
            ' If the caller passes Nothing, the customer is still inserted but nothing is
            ' returned.
            m_Result = argData
            Return Me.ShowDialog()
        End Function

        Private Sub InitializeComponent()
            Me.chkKokyaku_otodoke_sbt = New CheckBox
            Me.chkKokyaku_goirai_sbt = New CheckBox
            Me.chkKokyaku_syuka_sbt = New CheckBox
            Me.txtKokyaku_key_cd = New TextBox
            Me.txtKokyaku1_nm = New TextBox
            Me.txtKokyaku2_nm = New TextBox
            Me.cmbKeisho_kbn = New ComboBox
            Me.txtKokyaku_zip = New TextBox
            Me.txtKokyaku_adr1 = New TextBox
            Me.txtKokyaku_adr2 = New TextBox
            Me.txtKokyaku_adr3 = New TextBox
            Me.txtKokyaku_tel = New TextBox
            Me.txtMail1_adr = New TextBox
            Me.btnRegist = New Button
            Me.btnCancel = New Button
            Me.SuspendLayout()

            Dim top As Integer = 12
            AddLabel("顧客種別", top)
            Me.chkKokyaku_otodoke_sbt.Text = "お届け先"
            Me.chkKokyaku_otodoke_sbt.Name = "chkKokyaku_otodoke_sbt"
            Me.chkKokyaku_otodoke_sbt.Location = New Point(110, top)
            Me.chkKokyaku_otodoke_sbt.AutoSize = True
            Me.chkKokyaku_goirai_sbt.Text = "ご依頼主"
            Me.chkKokyaku_goirai_sbt.Name = "chkKokyaku_goirai_sbt"
            Me.chkKokyaku_goirai_sbt.Location = New Point(210, top)
            Me.chkKokyaku_goirai_sbt.AutoSize = True
            Me.chkKokyaku_syuka_sbt.Text = "集荷先"
            Me.chkKokyaku_syuka_sbt.Name = "chkKokyaku_syuka_sbt"
            Me.chkKokyaku_syuka_sbt.Location = New Point(310, top)
            Me.chkKokyaku_syuka_sbt.AutoSize = True
            Me.Controls.Add(Me.chkKokyaku_otodoke_sbt)
            Me.Controls.Add(Me.chkKokyaku_goirai_sbt)
            Me.Controls.Add(Me.chkKokyaku_syuka_sbt)

            top = AddField("顧客コード", Me.txtKokyaku_key_cd, "txtKokyaku_key_cd", top + 30, 160)
            top = AddField("名称1", Me.txtKokyaku1_nm, "txtKokyaku1_nm", top, 320)
            top = AddField("名称2", Me.txtKokyaku2_nm, "txtKokyaku2_nm", top, 320)
            Me.cmbKeisho_kbn.DropDownStyle = ComboBoxStyle.DropDownList
            top = AddField("敬称", Me.cmbKeisho_kbn, "cmbKeisho_kbn", top, 100)
            top = AddField("郵便番号", Me.txtKokyaku_zip, "txtKokyaku_zip", top, 100)
            top = AddField("住所1", Me.txtKokyaku_adr1, "txtKokyaku_adr1", top, 320)
            top = AddField("住所2", Me.txtKokyaku_adr2, "txtKokyaku_adr2", top, 320)
            top = AddField("住所3", Me.txtKokyaku_adr3, "txtKokyaku_adr3", top, 320)
            top = AddField("電話番号", Me.txtKokyaku_tel, "txtKokyaku_tel", top, 160)
            top = AddField("メールアドレス", Me.txtMail1_adr, "txtMail1_adr", top, 320)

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
            Me.Text = "顧客登録"
            Me.ResumeLayout(False)
            Me.PerformLayout()

            ' 敬称の選択肢（コードマスタ「敬称区分」、空白を先頭に置く）
            Dim keisho As New DataTable
            keisho.Columns.Add("code_no", GetType(String))
            keisho.Columns.Add("code_nm", GetType(String))
            keisho.Rows.Add(String.Empty, String.Empty)
            For Each dr As DataRow In T070CodMst.GetCodeListSort("敬称区分").Rows
                keisho.Rows.Add(DBHelper.GetString(dr("code_no")).Trim, DBHelper.GetString(dr("code_nm")).Trim)
            Next
            Me.cmbKeisho_kbn.DisplayMember = "code_nm"
            Me.cmbKeisho_kbn.ValueMember = "code_no"
            Me.cmbKeisho_kbn.DataSource = keisho
        End Sub

        ''' <summary>
        ''' Puts a label at x 12, 3 pixels below the row's top. The customer-type row uses it alone,
        ''' because its three checkboxes are placed by hand at x 110, 210 and 310. Every other row
        ''' gets its label through AddField.
        ''' </summary>
        Private Sub AddLabel(ByVal text As String, ByVal top As Integer)
            Dim lbl As New Label
            lbl.Text = text
            lbl.AutoSize = True
            lbl.Location = New Point(12, top + 3)
            Me.Controls.Add(lbl)
        End Sub

        ''' <summary>
        ''' Rows are 28 pixels apart. The type row sits at 12 and the first field at 42 (12 + 30).
        ''' After ten fields top is 322, so the buttons go at 332 and the client height is 372.
        ''' </summary>
        Private Function AddField(ByVal text As String, ByVal ctl As Control, ByVal name As String, ByVal top As Integer, ByVal width As Integer) As Integer
            AddLabel(text, top)
            ctl.Name = name
            ctl.Location = New Point(110, top)
            ctl.Width = width
            Me.Controls.Add(ctl)
            Return top + 28
        End Function

        ''' <summary>
        ''' 呼び出し元が渡した敬称を選ぶ。
        ''' 郵便番号自動検索モードで郵便番号が空のときは、住所から郵便番号を引いて入れる。
        ''' （呼び出し元は住所検索エンジンを止めてから開くので、ここで起動・終了する）
        ''' </summary>
        Private Sub Frm420107M11P01V01_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            ' Applied every time. If the caller set no honorific, m_Keisho_kbn is empty and
            ' selects the blank first row.
            cmbKeisho_kbn.SelectedValue = m_Keisho_kbn
            ' Only AutoPostal mode looks up a postal code. In every other mode, Load stops after
            ' choosing the honorific.
            If m_SearchMode <> CenterInterface.enumSearchMode.AutoPostal Then
                Return
            End If
            If txtKokyaku_zip.Text.Replace("-", "").Trim <> String.Empty OrElse txtKokyaku_adr1.Text.Trim = String.Empty Then
                Return
            End If
            ' A return value of -1 stops here before the Try, so the form opens with no zip and
            ' neither shutdown call is made.
            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                Return
            End If
            Try
                Dim zip As String = String.Empty
                ' Passes the phone number and the three address lines, then reads the result from
                ' zip. A blank result leaves the zip box as it was.
                SearchJisBridge.ShrJIS_GetZip(txtKokyaku_tel.Text, txtKokyaku_adr1.Text, txtKokyaku_adr2.Text, txtKokyaku_adr3.Text, zip)
                If DBHelper.GetString(zip).Trim <> String.Empty Then
                    txtKokyaku_zip.Text = zip.Trim
                End If
            Finally
                ' Both shutdown calls are in Finally, so the engine started above is closed even
                ' when the lookup throws.
                SearchJisBridge.ShrJIS_FinZip()
                SearchJisBridge.ShrJIS_EndZip()
            End Try
        End Sub

        ''' <summary>
        ''' 入力を確かめて顧客マスタに登録し、登録した行を返して閉じる。
        ''' </summary>
        Private Sub btnRegist_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegist.Click
            ' Only the customer type and name 1 are required, and they are checked in that order.
            ' Every other field may be blank.
            If Not (chkKokyaku_otodoke_sbt.Checked OrElse chkKokyaku_goirai_sbt.Checked OrElse chkKokyaku_syuka_sbt.Checked) Then
                MessageBox.Show(MessageManger.GetMessage("E0742019009", "顧客種別"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                chkKokyaku_otodoke_sbt.Focus()
                Return
            End If
            If txtKokyaku1_nm.Text.Trim = String.Empty Then
                MessageBox.Show(MessageManger.GetMessage("E0742019030", "名称1"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtKokyaku1_nm.Focus()
                Return
            End If

            ' The returned seq is the only key used to read the new row back below.
            Dim seq As Decimal = InsertKokyaku()

            ' 登録した行を顧客マスタの形のまま返す
            Dim query As PreparedQuery = Nothing
            Try
                ' Reads the row by kokyaku_long_seq alone, without the owner keys. The query is
                ' prepared either way, but Fill is skipped when the caller gave no table.
                query = DataAccess.GetInstance().CreatePreparedQuery("SELECT * FROM T070CliMst WHERE kokyaku_long_seq = :kokyaku_long_seq")
                query.SetDecimal("kokyaku_long_seq", seq)
                If m_Result IsNot Nothing Then
                    query.Fill(m_Result)
                End If
            Finally
                If query IsNot Nothing Then
                    query.Dispose()
                End If
            End Try

            ' Reached only if InsertKokyaku returned normally, since a failed insert rethrows out
            ' of this handler before DialogResult is set.
            Me.DialogResult = DialogResult.OK
        End Sub

        ''' <summary>
        ''' 顧客マスタに1行登録し、振った顧客連番（kokyaku_long_seq）を返す。
        ''' 顧客の持ち主は、顧客共用区分 0 ならログインユーザー（ログイングループは空白1文字）、それ以外はログイングループ。
        ''' </summary>
        Private Function InsertKokyaku() As Decimal
            ' Reads MAX(kokyaku_long_seq) and inserts with that value plus one, both inside one
            ' transaction on the DataAccess instance; for example, a maximum of 41 gives 42. Any
            ' failure rolls back and rethrows.
            Dim dAccess As DataAccess = DataAccess.GetInstance()
            Dim query As PreparedQuery = Nothing
            Dim seq As Decimal
            dAccess.BeginTransaction()
            Try
                Dim dt As New DataTable
                query = dAccess.CreatePreparedQuery("SELECT MAX(kokyaku_long_seq) AS max_seq FROM T070CliMst")
                query.Fill(dt)
                ' The SELECT query is disposed and cleared before the variable is reused, so
                ' Finally disposes only the INSERT query and never disposes one object twice.
                query.Dispose()
                query = Nothing
                seq = DBHelper.GetDecimal(dt.Rows(0)("max_seq")) + 1

                Dim sql As New StringBuilder
                sql.AppendLine("INSERT INTO T070CliMst (")
                sql.AppendLine(" com_member_id, com_pc_id, login_group_id, login_user_id, kokyaku_long_seq")
                sql.AppendLine(",kokyaku_otodoke_sbt, kokyaku_goirai_sbt, kokyaku_syuka_sbt")
                sql.AppendLine(",kokyaku_key_cd, kokyaku1_nm, kokyaku2_nm, keisho_kbn, kokyaku_zip")
                sql.AppendLine(",kokyaku_adr1, kokyaku_adr2, kokyaku_adr3, kokyaku_tel, mail1_adr")
                sql.AppendLine(") VALUES (")
                sql.AppendLine(" :com_member_id, :com_pc_id, :login_group_id, :login_user_id, :kokyaku_long_seq")
                sql.AppendLine(",:kokyaku_otodoke_sbt, :kokyaku_goirai_sbt, :kokyaku_syuka_sbt")
                sql.AppendLine(",:kokyaku_key_cd, :kokyaku1_nm, :kokyaku2_nm, :keisho_kbn, :kokyaku_zip")
                sql.AppendLine(",:kokyaku_adr1, :kokyaku_adr2, :kokyaku_adr3, :kokyaku_tel, :mail1_adr")
                sql.AppendLine(")")
                query = dAccess.CreatePreparedQuery(sql.ToString)
                query.SetString("com_member_id", SystemContext.ComMemberID)
                query.SetString("com_pc_id", SystemContext.ComPcID)
                ' Customers use CommonCust, not CommonPdt. When it is 0, the group is stored as a
                ' single space; otherwise it is the login group.
                query.SetString("login_group_id", If(SystemContext.CommonCust = 0, " ", SystemContext.LoginGroupID))
                query.SetString("login_user_id", SystemContext.LoginUserID)
                query.SetDecimal("kokyaku_long_seq", seq)
                ' Each checkbox state is stored as the string "1" or "0".
                query.SetString("kokyaku_otodoke_sbt", If(chkKokyaku_otodoke_sbt.Checked, "1", "0"))
                query.SetString("kokyaku_goirai_sbt", If(chkKokyaku_goirai_sbt.Checked, "1", "0"))
                query.SetString("kokyaku_syuka_sbt", If(chkKokyaku_syuka_sbt.Checked, "1", "0"))
                query.SetString("kokyaku_key_cd", txtKokyaku_key_cd.Text.Trim)
                query.SetString("kokyaku1_nm", txtKokyaku1_nm.Text.Trim)
                query.SetString("kokyaku2_nm", txtKokyaku2_nm.Text.Trim)
                ' Reads the combo through the Keisho_kbn property, so choosing the blank row saves
                ' an empty code.
                query.SetString("keisho_kbn", Keisho_kbn)
                ' Only hyphens are removed here. Underscores are removed only when the value comes
                ' in through the Kokyaku_zip setter.
                query.SetString("kokyaku_zip", txtKokyaku_zip.Text.Replace("-", "").Trim)
                query.SetString("kokyaku_adr1", txtKokyaku_adr1.Text.Trim)
                query.SetString("kokyaku_adr2", txtKokyaku_adr2.Text.Trim)
                query.SetString("kokyaku_adr3", txtKokyaku_adr3.Text.Trim)
                query.SetString("kokyaku_tel", txtKokyaku_tel.Text.Trim)
                query.SetString("mail1_adr", txtMail1_adr.Text.Trim)
                query.ExecuteNoQuery()
                ' Commits only after the INSERT succeeds. The reload in btnRegist_Click runs after
                ' this commit, outside the transaction.
                dAccess.Commit()
            Catch
                dAccess.Rollback()
                Throw
            Finally
                If query IsNot Nothing Then
                    query.Dispose()
                End If
            End Try
            ' The value is returned only after the commit, because the Catch block rethrows on any
            ' failure.
            Return seq
        End Function

    End Class

End Namespace
