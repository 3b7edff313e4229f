<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_05_01
    Inherits LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは、Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblGoirai_riyo_doitsu_kbn = New LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.chkGoirai_riyo_doitsu_kbn = New LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.cmbGoirai_keisho_kbn = New LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.PnlGoirai_todokemail_kbn = New System.Windows.Forms.Panel
        Me.rdoGoirai_todokemail_kbn1 = New LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoGoirai_todokemail_kbn0 = New LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.txtGoirai_mail1_adr = New LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_key_cd = New LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_tel = New LabelPrintClient.Z01I01V01.Controls.EditText
        Me.lblGoirai_kokyaku_key_cd = New LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblgoirai_mail1_adr = New LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoirai_kokyaku_tel = New LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoirai_kokyaku_nm = New LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.btnGoirai_kokyaku = New System.Windows.Forms.Button
        Me.lblGoirai_kokyaku_adr = New LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoirai_todokemail_kbn = New LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoirai_kokyaku_zip = New LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.btnAdrToZip = New LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnGoirai_kokyaku_adr = New LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnZipToAdr = New LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtGoirai_kokyaku_adr2 = New LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_adr3 = New LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_adr1 = New LabelPrintClient.Z01I01V01.Controls.EditText
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.txtGoirai_kokyaku2_nm = New LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku1_nm = New LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_zip = New LabelPrintClient.Z01I01V01.Controls.MaskedEditText
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblSashidashiten_nm = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        CType(Me.lblGoirai_riyo_doitsu_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlGoirai_todokemail_kbn.SuspendLayout()
        CType(Me.txtGoirai_mail1_adr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_tel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblgoirai_mail1_adr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_tel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_adr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_todokemail_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_zip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdrToZip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGoirai_kokyaku_adr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnZipToAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtGoirai_kokyaku_adr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_adr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_adr1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.txtGoirai_kokyaku2_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku1_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblGoirai_riyo_doitsu_kbn
        '
        Me.lblGoirai_riyo_doitsu_kbn.AutoSize = True
        Me.lblGoirai_riyo_doitsu_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_riyo_doitsu_kbn.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblGoirai_riyo_doitsu_kbn.GuideText = Nothing
        Me.lblGoirai_riyo_doitsu_kbn.Location = New System.Drawing.Point(344, 29)
        Me.lblGoirai_riyo_doitsu_kbn.Name = "lblGoirai_riyo_doitsu_kbn"
        Me.lblGoirai_riyo_doitsu_kbn.Size = New System.Drawing.Size(73, 12)
        Me.lblGoirai_riyo_doitsu_kbn.TabIndex = 82
        Me.lblGoirai_riyo_doitsu_kbn.Tag = "goirai_riyo_doitsu_kbn"
        Me.lblGoirai_riyo_doitsu_kbn.Text = "利用者と同一"
        Me.lblGoirai_riyo_doitsu_kbn.Value = "利用者と同一"
        Me.lblGoirai_riyo_doitsu_kbn.Visible = False
        '
        'chkGoirai_riyo_doitsu_kbn
        '
        Me.chkGoirai_riyo_doitsu_kbn.AutoSize = True
        Me.chkGoirai_riyo_doitsu_kbn.CanCustomilze = True
        Me.chkGoirai_riyo_doitsu_kbn.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.chkGoirai_riyo_doitsu_kbn.GuideText = Nothing
        Me.chkGoirai_riyo_doitsu_kbn.Location = New System.Drawing.Point(421, 28)
        Me.chkGoirai_riyo_doitsu_kbn.Name = "chkGoirai_riyo_doitsu_kbn"
        Me.chkGoirai_riyo_doitsu_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkGoirai_riyo_doitsu_kbn.TabIndex = 3
        Me.chkGoirai_riyo_doitsu_kbn.UseVisualStyleBackColor = True
        Me.chkGoirai_riyo_doitsu_kbn.Value = False
        Me.chkGoirai_riyo_doitsu_kbn.Visible = False
        '
        'cmbGoirai_keisho_kbn
        '
        Me.cmbGoirai_keisho_kbn.BackColor = System.Drawing.Color.White
        Me.cmbGoirai_keisho_kbn.BgColor = System.Drawing.Color.White
        Me.cmbGoirai_keisho_kbn.CanCustomilze = True
        Me.cmbGoirai_keisho_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGoirai_keisho_kbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbGoirai_keisho_kbn.FormattingEnabled = True
        Me.cmbGoirai_keisho_kbn.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.cmbGoirai_keisho_kbn.GuideText = Nothing
        Me.cmbGoirai_keisho_kbn.IsRequired = False
        Me.cmbGoirai_keisho_kbn.KBN_NAME = "敬称区分"
        Me.cmbGoirai_keisho_kbn.Location = New System.Drawing.Point(363, 179)
        Me.cmbGoirai_keisho_kbn.Name = "cmbGoirai_keisho_kbn"
        Me.cmbGoirai_keisho_kbn.Size = New System.Drawing.Size(89, 20)
        Me.cmbGoirai_keisho_kbn.TabIndex = 12
        Me.cmbGoirai_keisho_kbn.Value = ""
        '
        'PnlGoirai_todokemail_kbn
        '
        Me.PnlGoirai_todokemail_kbn.BackColor = System.Drawing.Color.Transparent
        Me.PnlGoirai_todokemail_kbn.Controls.Add(Me.rdoGoirai_todokemail_kbn1)
        Me.PnlGoirai_todokemail_kbn.Controls.Add(Me.rdoGoirai_todokemail_kbn0)
        Me.PnlGoirai_todokemail_kbn.Location = New System.Drawing.Point(106, 229)
        Me.PnlGoirai_todokemail_kbn.Name = "PnlGoirai_todokemail_kbn"
        Me.PnlGoirai_todokemail_kbn.Size = New System.Drawing.Size(140, 20)
        Me.PnlGoirai_todokemail_kbn.TabIndex = 17
        '
        'rdoGoirai_todokemail_kbn1
        '
        Me.rdoGoirai_todokemail_kbn1.AutoSize = True
        Me.rdoGoirai_todokemail_kbn1.CanCustomilze = True
        Me.rdoGoirai_todokemail_kbn1.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.rdoGoirai_todokemail_kbn1.GuideText = Nothing
        Me.rdoGoirai_todokemail_kbn1.Location = New System.Drawing.Point(78, 2)
        Me.rdoGoirai_todokemail_kbn1.Name = "rdoGoirai_todokemail_kbn1"
        Me.rdoGoirai_todokemail_kbn1.Size = New System.Drawing.Size(47, 16)
        Me.rdoGoirai_todokemail_kbn1.TabIndex = 2
        Me.rdoGoirai_todokemail_kbn1.Text = "必要"
        Me.rdoGoirai_todokemail_kbn1.UseVisualStyleBackColor = True
        Me.rdoGoirai_todokemail_kbn1.Value = False
        '
        'rdoGoirai_todokemail_kbn0
        '
        Me.rdoGoirai_todokemail_kbn0.AutoSize = True
        Me.rdoGoirai_todokemail_kbn0.CanCustomilze = True
        Me.rdoGoirai_todokemail_kbn0.Checked = True
        Me.rdoGoirai_todokemail_kbn0.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.rdoGoirai_todokemail_kbn0.GuideText = Nothing
        Me.rdoGoirai_todokemail_kbn0.Location = New System.Drawing.Point(11, 2)
        Me.rdoGoirai_todokemail_kbn0.Name = "rdoGoirai_todokemail_kbn0"
        Me.rdoGoirai_todokemail_kbn0.Size = New System.Drawing.Size(47, 16)
        Me.rdoGoirai_todokemail_kbn0.TabIndex = 1
        Me.rdoGoirai_todokemail_kbn0.TabStop = True
        Me.rdoGoirai_todokemail_kbn0.Text = "不要"
        Me.rdoGoirai_todokemail_kbn0.UseVisualStyleBackColor = True
        Me.rdoGoirai_todokemail_kbn0.Value = True
        '
        'txtGoirai_mail1_adr
        '
        Me.txtGoirai_mail1_adr.AllowSpace = False
        Me.txtGoirai_mail1_adr.BackColor = System.Drawing.Color.White
        Me.txtGoirai_mail1_adr.BgColor = System.Drawing.Color.White
        Me.txtGoirai_mail1_adr.CanCustomilze = True
        Me.txtGoirai_mail1_adr.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_mail1_adr.Format = Nothing
        Me.txtGoirai_mail1_adr.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_mail1_adr.GuideText = Nothing
        Me.txtGoirai_mail1_adr.HighLightText = True
        Me.txtGoirai_mail1_adr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGoirai_mail1_adr.IsRequired = False
        Me.txtGoirai_mail1_adr.LinkLabelControl = Nothing
        Me.txtGoirai_mail1_adr.Location = New System.Drawing.Point(92, 204)
        Me.txtGoirai_mail1_adr.MaxLength = 100
        Me.txtGoirai_mail1_adr.Name = "txtGoirai_mail1_adr"
        Me.txtGoirai_mail1_adr.Size = New System.Drawing.Size(261, 19)
        Me.txtGoirai_mail1_adr.TabIndex = 13
        Me.txtGoirai_mail1_adr.Tag = "Aa9S"
        Me.txtGoirai_mail1_adr.Value = ""
        '
        'txtGoirai_kokyaku_key_cd
        '
        Me.txtGoirai_kokyaku_key_cd.AllowSpace = False
        Me.txtGoirai_kokyaku_key_cd.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_key_cd.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_key_cd.CanCustomilze = True
        Me.txtGoirai_kokyaku_key_cd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_key_cd.Format = Nothing
        Me.txtGoirai_kokyaku_key_cd.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_kokyaku_key_cd.GuideText = Nothing
        Me.txtGoirai_kokyaku_key_cd.HighLightText = True
        Me.txtGoirai_kokyaku_key_cd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtGoirai_kokyaku_key_cd.IsRequired = False
        Me.txtGoirai_kokyaku_key_cd.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_key_cd.Location = New System.Drawing.Point(92, 26)
        Me.txtGoirai_kokyaku_key_cd.MaxLength = 15
        Me.txtGoirai_kokyaku_key_cd.Name = "txtGoirai_kokyaku_key_cd"
        Me.txtGoirai_kokyaku_key_cd.Size = New System.Drawing.Size(136, 19)
        Me.txtGoirai_kokyaku_key_cd.TabIndex = 1
        Me.txtGoirai_kokyaku_key_cd.Value = ""
        '
        'txtGoirai_kokyaku_tel
        '
        Me.txtGoirai_kokyaku_tel.AllowSpace = False
        Me.txtGoirai_kokyaku_tel.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_tel.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_tel.CanCustomilze = True
        Me.txtGoirai_kokyaku_tel.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_tel.Format = Nothing
        Me.txtGoirai_kokyaku_tel.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_kokyaku_tel.GuideText = Nothing
        Me.txtGoirai_kokyaku_tel.HighLightText = True
        Me.txtGoirai_kokyaku_tel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGoirai_kokyaku_tel.IsRequired = False
        Me.txtGoirai_kokyaku_tel.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_tel.Location = New System.Drawing.Point(92, 50)
        Me.txtGoirai_kokyaku_tel.MaxLength = 20
        Me.txtGoirai_kokyaku_tel.Name = "txtGoirai_kokyaku_tel"
        Me.txtGoirai_kokyaku_tel.Size = New System.Drawing.Size(136, 19)
        Me.txtGoirai_kokyaku_tel.TabIndex = 4
        Me.txtGoirai_kokyaku_tel.Tag = "Tel"
        Me.txtGoirai_kokyaku_tel.Value = ""
        '
        'lblGoirai_kokyaku_key_cd
        '
        Me.lblGoirai_kokyaku_key_cd.AutoSize = True
        Me.lblGoirai_kokyaku_key_cd.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_key_cd.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblGoirai_kokyaku_key_cd.GuideText = Nothing
        Me.lblGoirai_kokyaku_key_cd.Location = New System.Drawing.Point(11, 29)
        Me.lblGoirai_kokyaku_key_cd.Name = "lblGoirai_kokyaku_key_cd"
        Me.lblGoirai_kokyaku_key_cd.Size = New System.Drawing.Size(77, 12)
        Me.lblGoirai_kokyaku_key_cd.TabIndex = 80
        Me.lblGoirai_kokyaku_key_cd.Tag = "goirai_kokyaku_key_cd"
        Me.lblGoirai_kokyaku_key_cd.Text = "ご依頼主コード"
        Me.lblGoirai_kokyaku_key_cd.Value = "ご依頼主コード"
        '
        'lblgoirai_mail1_adr
        '
        Me.lblgoirai_mail1_adr.AutoSize = True
        Me.lblgoirai_mail1_adr.BackColor = System.Drawing.SystemColors.Control
        Me.lblgoirai_mail1_adr.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblgoirai_mail1_adr.GuideText = Nothing
        Me.lblgoirai_mail1_adr.Location = New System.Drawing.Point(11, 207)
        Me.lblgoirai_mail1_adr.Name = "lblgoirai_mail1_adr"
        Me.lblgoirai_mail1_adr.Size = New System.Drawing.Size(69, 12)
        Me.lblgoirai_mail1_adr.TabIndex = 107
        Me.lblgoirai_mail1_adr.Tag = "goirai_mail1_adr"
        Me.lblgoirai_mail1_adr.Text = "メールアドレス"
        Me.lblgoirai_mail1_adr.Value = "メールアドレス"
        '
        'lblGoirai_kokyaku_tel
        '
        Me.lblGoirai_kokyaku_tel.AutoSize = True
        Me.lblGoirai_kokyaku_tel.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_tel.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblGoirai_kokyaku_tel.GuideText = Nothing
        Me.lblGoirai_kokyaku_tel.Location = New System.Drawing.Point(11, 53)
        Me.lblGoirai_kokyaku_tel.Name = "lblGoirai_kokyaku_tel"
        Me.lblGoirai_kokyaku_tel.Size = New System.Drawing.Size(53, 12)
        Me.lblGoirai_kokyaku_tel.TabIndex = 84
        Me.lblGoirai_kokyaku_tel.Tag = "goirai_kokyaku_tel"
        Me.lblGoirai_kokyaku_tel.Text = "電話番号"
        Me.lblGoirai_kokyaku_tel.Value = "電話番号"
        '
        'lblGoirai_kokyaku_nm
        '
        Me.lblGoirai_kokyaku_nm.AutoSize = True
        Me.lblGoirai_kokyaku_nm.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_nm.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblGoirai_kokyaku_nm.GuideText = Nothing
        Me.lblGoirai_kokyaku_nm.Location = New System.Drawing.Point(11, 164)
        Me.lblGoirai_kokyaku_nm.Name = "lblGoirai_kokyaku_nm"
        Me.lblGoirai_kokyaku_nm.Size = New System.Drawing.Size(62, 12)
        Me.lblGoirai_kokyaku_nm.TabIndex = 103
        Me.lblGoirai_kokyaku_nm.Tag = "goirai_kokyaku1_nm"
        Me.lblGoirai_kokyaku_nm.Text = "ご依頼主名"
        Me.lblGoirai_kokyaku_nm.Value = "ご依頼主名"
        '
        'btnGoirai_kokyaku
        '
        Me.btnGoirai_kokyaku.Location = New System.Drawing.Point(232, 24)
        Me.btnGoirai_kokyaku.Name = "btnGoirai_kokyaku"
        Me.btnGoirai_kokyaku.Size = New System.Drawing.Size(102, 23)
        Me.btnGoirai_kokyaku.TabIndex = 2
        Me.btnGoirai_kokyaku.Text = "顧客データ参照"
        Me.btnGoirai_kokyaku.UseVisualStyleBackColor = True
        '
        'lblGoirai_kokyaku_adr
        '
        Me.lblGoirai_kokyaku_adr.AutoSize = True
        Me.lblGoirai_kokyaku_adr.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_adr.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblGoirai_kokyaku_adr.GuideText = Nothing
        Me.lblGoirai_kokyaku_adr.Location = New System.Drawing.Point(11, 95)
        Me.lblGoirai_kokyaku_adr.Name = "lblGoirai_kokyaku_adr"
        Me.lblGoirai_kokyaku_adr.Size = New System.Drawing.Size(29, 12)
        Me.lblGoirai_kokyaku_adr.TabIndex = 99
        Me.lblGoirai_kokyaku_adr.Tag = "goirai_kokyaku_adr1"
        Me.lblGoirai_kokyaku_adr.Text = "住所"
        Me.lblGoirai_kokyaku_adr.Value = "住所"
        '
        'lblGoirai_todokemail_kbn
        '
        Me.lblGoirai_todokemail_kbn.AutoSize = True
        Me.lblGoirai_todokemail_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_todokemail_kbn.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblGoirai_todokemail_kbn.GuideText = Nothing
        Me.lblGoirai_todokemail_kbn.Location = New System.Drawing.Point(11, 233)
        Me.lblGoirai_todokemail_kbn.Name = "lblGoirai_todokemail_kbn"
        Me.lblGoirai_todokemail_kbn.Size = New System.Drawing.Size(89, 12)
        Me.lblGoirai_todokemail_kbn.TabIndex = 102
        Me.lblGoirai_todokemail_kbn.Tag = "goirai_todokemail_kbn"
        Me.lblGoirai_todokemail_kbn.Text = "お届け完了メール"
        Me.lblGoirai_todokemail_kbn.Value = "お届け完了メール"
        '
        'lblGoirai_kokyaku_zip
        '
        Me.lblGoirai_kokyaku_zip.AutoSize = True
        Me.lblGoirai_kokyaku_zip.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_zip.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblGoirai_kokyaku_zip.GuideText = Nothing
        Me.lblGoirai_kokyaku_zip.Location = New System.Drawing.Point(11, 76)
        Me.lblGoirai_kokyaku_zip.Name = "lblGoirai_kokyaku_zip"
        Me.lblGoirai_kokyaku_zip.Size = New System.Drawing.Size(53, 12)
        Me.lblGoirai_kokyaku_zip.TabIndex = 100
        Me.lblGoirai_kokyaku_zip.Tag = "goirai_kokyaku_zip"
        Me.lblGoirai_kokyaku_zip.Text = "郵便番号"
        Me.lblGoirai_kokyaku_zip.Value = "郵便番号"
        '
        'btnAdrToZip
        '
        Me.btnAdrToZip.Assembly = ""
        Me.btnAdrToZip.CanCustomilze = True
        Me.btnAdrToZip.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnAdrToZip.GuideText = Nothing
        Me.btnAdrToZip.Location = New System.Drawing.Point(231, 71)
        Me.btnAdrToZip.Method = ""
        Me.btnAdrToZip.Name = "btnAdrToZip"
        Me.btnAdrToZip.Parameter = ""
        Me.btnAdrToZip.Size = New System.Drawing.Size(66, 23)
        Me.btnAdrToZip.TabIndex = 8
        Me.btnAdrToZip.Text = "住所→〒"
        Me.btnAdrToZip.UseVisualStyleBackColor = True
        Me.btnAdrToZip.Value = Nothing
        '
        'btnGoirai_kokyaku_adr
        '
        Me.btnGoirai_kokyaku_adr.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnGoirai_kokyaku_adr.Assembly = ""
        Me.btnGoirai_kokyaku_adr.CanCustomilze = True
        Me.btnGoirai_kokyaku_adr.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnGoirai_kokyaku_adr.GuideText = Nothing
        Me.btnGoirai_kokyaku_adr.Location = New System.Drawing.Point(299, 71)
        Me.btnGoirai_kokyaku_adr.Method = ""
        Me.btnGoirai_kokyaku_adr.Name = "btnGoirai_kokyaku_adr"
        Me.btnGoirai_kokyaku_adr.Parameter = ""
        Me.btnGoirai_kokyaku_adr.Size = New System.Drawing.Size(66, 23)
        Me.btnGoirai_kokyaku_adr.TabIndex = 9
        Me.btnGoirai_kokyaku_adr.Text = "住所選択"
        Me.btnGoirai_kokyaku_adr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGoirai_kokyaku_adr.UseVisualStyleBackColor = True
        Me.btnGoirai_kokyaku_adr.Value = Nothing
        '
        'btnZipToAdr
        '
        Me.btnZipToAdr.Assembly = ""
        Me.btnZipToAdr.CanCustomilze = True
        Me.btnZipToAdr.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnZipToAdr.GuideText = Nothing
        Me.btnZipToAdr.Location = New System.Drawing.Point(163, 71)
        Me.btnZipToAdr.Method = ""
        Me.btnZipToAdr.Name = "btnZipToAdr"
        Me.btnZipToAdr.Parameter = ""
        Me.btnZipToAdr.Size = New System.Drawing.Size(66, 23)
        Me.btnZipToAdr.TabIndex = 7
        Me.btnZipToAdr.Text = "〒→住所"
        Me.btnZipToAdr.UseVisualStyleBackColor = True
        Me.btnZipToAdr.Value = Nothing
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.txtGoirai_kokyaku_adr2)
        Me.Panel2.Controls.Add(Me.txtGoirai_kokyaku_adr3)
        Me.Panel2.Controls.Add(Me.txtGoirai_kokyaku_adr1)
        Me.Panel2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Panel2.Location = New System.Drawing.Point(92, 95)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(261, 57)
        Me.Panel2.TabIndex = 10
        '
        'txtGoirai_kokyaku_adr2
        '
        Me.txtGoirai_kokyaku_adr2.AllowSpace = False
        Me.txtGoirai_kokyaku_adr2.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr2.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr2.CanCustomilze = True
        Me.txtGoirai_kokyaku_adr2.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_adr2.Format = Nothing
        Me.txtGoirai_kokyaku_adr2.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_kokyaku_adr2.GuideText = Nothing
        Me.txtGoirai_kokyaku_adr2.HighLightText = True
        Me.txtGoirai_kokyaku_adr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku_adr2.IsRequired = False
        Me.txtGoirai_kokyaku_adr2.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_adr2.Location = New System.Drawing.Point(-1, 17)
        Me.txtGoirai_kokyaku_adr2.MaxLength = 50
        Me.txtGoirai_kokyaku_adr2.Name = "txtGoirai_kokyaku_adr2"
        Me.txtGoirai_kokyaku_adr2.Size = New System.Drawing.Size(259, 19)
        Me.txtGoirai_kokyaku_adr2.TabIndex = 2
        Me.txtGoirai_kokyaku_adr2.Value = ""
        '
        'txtGoirai_kokyaku_adr3
        '
        Me.txtGoirai_kokyaku_adr3.AllowSpace = False
        Me.txtGoirai_kokyaku_adr3.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr3.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr3.CanCustomilze = True
        Me.txtGoirai_kokyaku_adr3.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_adr3.Format = Nothing
        Me.txtGoirai_kokyaku_adr3.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_kokyaku_adr3.GuideText = Nothing
        Me.txtGoirai_kokyaku_adr3.HighLightText = True
        Me.txtGoirai_kokyaku_adr3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku_adr3.IsRequired = False
        Me.txtGoirai_kokyaku_adr3.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_adr3.Location = New System.Drawing.Point(-1, 35)
        Me.txtGoirai_kokyaku_adr3.MaxLength = 50
        Me.txtGoirai_kokyaku_adr3.Name = "txtGoirai_kokyaku_adr3"
        Me.txtGoirai_kokyaku_adr3.Size = New System.Drawing.Size(259, 19)
        Me.txtGoirai_kokyaku_adr3.TabIndex = 3
        Me.txtGoirai_kokyaku_adr3.Value = ""
        '
        'txtGoirai_kokyaku_adr1
        '
        Me.txtGoirai_kokyaku_adr1.AllowSpace = False
        Me.txtGoirai_kokyaku_adr1.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr1.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr1.CanCustomilze = True
        Me.txtGoirai_kokyaku_adr1.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_adr1.Format = Nothing
        Me.txtGoirai_kokyaku_adr1.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_kokyaku_adr1.GuideText = Nothing
        Me.txtGoirai_kokyaku_adr1.HighLightText = True
        Me.txtGoirai_kokyaku_adr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku_adr1.IsRequired = False
        Me.txtGoirai_kokyaku_adr1.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_adr1.Location = New System.Drawing.Point(-1, -1)
        Me.txtGoirai_kokyaku_adr1.MaxLength = 50
        Me.txtGoirai_kokyaku_adr1.Name = "txtGoirai_kokyaku_adr1"
        Me.txtGoirai_kokyaku_adr1.Size = New System.Drawing.Size(259, 19)
        Me.txtGoirai_kokyaku_adr1.TabIndex = 1
        Me.txtGoirai_kokyaku_adr1.Value = ""
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.txtGoirai_kokyaku2_nm)
        Me.Panel4.Controls.Add(Me.txtGoirai_kokyaku1_nm)
        Me.Panel4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Panel4.Location = New System.Drawing.Point(92, 159)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(261, 39)
        Me.Panel4.TabIndex = 11
        '
        'txtGoirai_kokyaku2_nm
        '
        Me.txtGoirai_kokyaku2_nm.AllowSpace = False
        Me.txtGoirai_kokyaku2_nm.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku2_nm.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku2_nm.CanCustomilze = True
        Me.txtGoirai_kokyaku2_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku2_nm.Format = Nothing
        Me.txtGoirai_kokyaku2_nm.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_kokyaku2_nm.GuideText = Nothing
        Me.txtGoirai_kokyaku2_nm.HighLightText = True
        Me.txtGoirai_kokyaku2_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku2_nm.IsRequired = False
        Me.txtGoirai_kokyaku2_nm.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku2_nm.Location = New System.Drawing.Point(-1, 17)
        Me.txtGoirai_kokyaku2_nm.MaxLength = 50
        Me.txtGoirai_kokyaku2_nm.Name = "txtGoirai_kokyaku2_nm"
        Me.txtGoirai_kokyaku2_nm.Size = New System.Drawing.Size(259, 19)
        Me.txtGoirai_kokyaku2_nm.TabIndex = 2
        Me.txtGoirai_kokyaku2_nm.Value = ""
        '
        'txtGoirai_kokyaku1_nm
        '
        Me.txtGoirai_kokyaku1_nm.AllowSpace = False
        Me.txtGoirai_kokyaku1_nm.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku1_nm.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku1_nm.CanCustomilze = True
        Me.txtGoirai_kokyaku1_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku1_nm.Format = Nothing
        Me.txtGoirai_kokyaku1_nm.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_kokyaku1_nm.GuideText = Nothing
        Me.txtGoirai_kokyaku1_nm.HighLightText = True
        Me.txtGoirai_kokyaku1_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku1_nm.IsRequired = False
        Me.txtGoirai_kokyaku1_nm.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku1_nm.Location = New System.Drawing.Point(-1, -1)
        Me.txtGoirai_kokyaku1_nm.MaxLength = 50
        Me.txtGoirai_kokyaku1_nm.Name = "txtGoirai_kokyaku1_nm"
        Me.txtGoirai_kokyaku1_nm.Size = New System.Drawing.Size(259, 19)
        Me.txtGoirai_kokyaku1_nm.TabIndex = 1
        Me.txtGoirai_kokyaku1_nm.Value = ""
        '
        'txtGoirai_kokyaku_zip
        '
        Me.txtGoirai_kokyaku_zip.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_zip.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_zip.CanCustomilze = True
        Me.txtGoirai_kokyaku_zip.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_zip.Group = LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtGoirai_kokyaku_zip.GuideText = Nothing
        Me.txtGoirai_kokyaku_zip.HighLightText = True
        Me.txtGoirai_kokyaku_zip.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGoirai_kokyaku_zip.IsRequired = False
        Me.txtGoirai_kokyaku_zip.Location = New System.Drawing.Point(92, 73)
        Me.txtGoirai_kokyaku_zip.Mask = "000-0000"
        Me.txtGoirai_kokyaku_zip.Name = "txtGoirai_kokyaku_zip"
        Me.txtGoirai_kokyaku_zip.Size = New System.Drawing.Size(68, 19)
        Me.txtGoirai_kokyaku_zip.TabIndex = 6
        Me.txtGoirai_kokyaku_zip.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.txtGoirai_kokyaku_zip.Value = "___-____"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblSashidashiten_nm)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Location = New System.Drawing.Point(358, 96)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(115, 77)
        Me.GroupBox1.TabIndex = 146
        Me.GroupBox1.TabStop = False
        '
        'lblSashidashiten_nm
        '
        Me.lblSashidashiten_nm.Location = New System.Drawing.Point(10, 36)
        Me.lblSashidashiten_nm.Name = "lblSashidashiten_nm"
        Me.lblSashidashiten_nm.Size = New System.Drawing.Size(99, 33)
        Me.lblSashidashiten_nm.TabIndex = 144
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 145
        Me.Label8.Text = "差出予定局"
        '
        'ucl420107H02P01V01_Value_05_01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "ご依頼主"
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtGoirai_kokyaku_zip)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btnAdrToZip)
        Me.Controls.Add(Me.btnGoirai_kokyaku_adr)
        Me.Controls.Add(Me.btnZipToAdr)
        Me.Controls.Add(Me.lblGoirai_riyo_doitsu_kbn)
        Me.Controls.Add(Me.chkGoirai_riyo_doitsu_kbn)
        Me.Controls.Add(Me.cmbGoirai_keisho_kbn)
        Me.Controls.Add(Me.PnlGoirai_todokemail_kbn)
        Me.Controls.Add(Me.txtGoirai_mail1_adr)
        Me.Controls.Add(Me.txtGoirai_kokyaku_key_cd)
        Me.Controls.Add(Me.txtGoirai_kokyaku_tel)
        Me.Controls.Add(Me.lblGoirai_kokyaku_key_cd)
        Me.Controls.Add(Me.lblgoirai_mail1_adr)
        Me.Controls.Add(Me.lblGoirai_kokyaku_tel)
        Me.Controls.Add(Me.lblGoirai_kokyaku_nm)
        Me.Controls.Add(Me.btnGoirai_kokyaku)
        Me.Controls.Add(Me.lblGoirai_kokyaku_adr)
        Me.Controls.Add(Me.lblGoirai_todokemail_kbn)
        Me.Controls.Add(Me.lblGoirai_kokyaku_zip)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_05_01"
        Me.Parallel_ID = 1
        Me.Size = New System.Drawing.Size(483, 277)
        Me.Tag = "grp_goirai"
        Me.Controls.SetChildIndex(Me.lblGoirai_kokyaku_zip, 0)
        Me.Controls.SetChildIndex(Me.lblGoirai_todokemail_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblGoirai_kokyaku_adr, 0)
        Me.Controls.SetChildIndex(Me.btnGoirai_kokyaku, 0)
        Me.Controls.SetChildIndex(Me.lblGoirai_kokyaku_nm, 0)
        Me.Controls.SetChildIndex(Me.lblGoirai_kokyaku_tel, 0)
        Me.Controls.SetChildIndex(Me.lblgoirai_mail1_adr, 0)
        Me.Controls.SetChildIndex(Me.lblGoirai_kokyaku_key_cd, 0)
        Me.Controls.SetChildIndex(Me.txtGoirai_kokyaku_tel, 0)
        Me.Controls.SetChildIndex(Me.txtGoirai_kokyaku_key_cd, 0)
        Me.Controls.SetChildIndex(Me.txtGoirai_mail1_adr, 0)
        Me.Controls.SetChildIndex(Me.PnlGoirai_todokemail_kbn, 0)
        Me.Controls.SetChildIndex(Me.cmbGoirai_keisho_kbn, 0)
        Me.Controls.SetChildIndex(Me.chkGoirai_riyo_doitsu_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblGoirai_riyo_doitsu_kbn, 0)
        Me.Controls.SetChildIndex(Me.btnZipToAdr, 0)
        Me.Controls.SetChildIndex(Me.btnGoirai_kokyaku_adr, 0)
        Me.Controls.SetChildIndex(Me.btnAdrToZip, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.Controls.SetChildIndex(Me.txtGoirai_kokyaku_zip, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        CType(Me.lblGoirai_riyo_doitsu_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlGoirai_todokemail_kbn.ResumeLayout(False)
        Me.PnlGoirai_todokemail_kbn.PerformLayout()
        CType(Me.txtGoirai_mail1_adr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_tel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblgoirai_mail1_adr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_tel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_adr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_todokemail_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_zip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdrToZip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGoirai_kokyaku_adr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnZipToAdr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtGoirai_kokyaku_adr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_adr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_adr1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.txtGoirai_kokyaku2_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku1_nm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblGoirai_riyo_doitsu_kbn As LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents chkGoirai_riyo_doitsu_kbn As LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents cmbGoirai_keisho_kbn As LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents PnlGoirai_todokemail_kbn As System.Windows.Forms.Panel
    Friend WithEvents rdoGoirai_todokemail_kbn1 As LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoGoirai_todokemail_kbn0 As LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents txtGoirai_mail1_adr As LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_key_cd As LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_tel As LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents lblGoirai_kokyaku_key_cd As LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblgoirai_mail1_adr As LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblGoirai_kokyaku_tel As LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblGoirai_kokyaku_nm As LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnGoirai_kokyaku As System.Windows.Forms.Button
    Friend WithEvents lblGoirai_kokyaku_adr As LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblGoirai_todokemail_kbn As LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblGoirai_kokyaku_zip As LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnAdrToZip As LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnGoirai_kokyaku_adr As LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnZipToAdr As LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtGoirai_kokyaku_adr2 As LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_adr3 As LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_adr1 As LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtGoirai_kokyaku2_nm As LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku1_nm As LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_zip As LabelPrintClient.Z01I01V01.Controls.MaskedEditText
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSashidashiten_nm As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
