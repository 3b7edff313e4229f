<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_12
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    'UserControl はコンポーネント リストをクリーンアップするために dispose をオーバーライドします。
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

    'Windows コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows コンポーネント デザイナーで必要です。
    'Windows コンポーネント デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSyuka_iraisaki_tensho_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnAdrToZip = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnZipToAdr = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnkokyaku = New System.Windows.Forms.Button()
        Me.lblSyuka_kokyaku_key_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSyuka_kokyaku_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSyuka_kokyaku_adr = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSyuka_kokyaku_zip = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtSyuka_kokyaku_adr1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtSyuka_kokyaku_adr2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtSyuka_kokyaku_adr3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtSyuka_kokyaku2_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtSyuka_kokyaku1_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.cmbSyuka_keisho_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblSyuka_kokyaku_tel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtSyuka_kokyaku_tel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.cmbLin_shop_cop_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.txtSyuka_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.lblSyuka_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnSyuka_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.txtSyuka_iraisaki_tensho_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtSyuka_kokyaku_zip = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.MaskedEditText()
        Me.txtSyuka_kokyaku_key_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.cmbSyuka_zon_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblBiz32 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblOfficeName = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        CType(Me.lblSyuka_iraisaki_tensho_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdrToZip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnZipToAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuka_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuka_kokyaku_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuka_kokyaku_adr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuka_kokyaku_zip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_kokyaku_adr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_kokyaku_adr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_kokyaku_adr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_kokyaku2_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_kokyaku1_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuka_kokyaku_tel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_kokyaku_tel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuka_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSyuka_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_iraisaki_tensho_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBiz32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOfficeName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSyuka_iraisaki_tensho_cd
        '
        Me.lblSyuka_iraisaki_tensho_cd.AutoSize = True
        Me.lblSyuka_iraisaki_tensho_cd.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_iraisaki_tensho_cd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_iraisaki_tensho_cd.GuideText = Nothing
        Me.lblSyuka_iraisaki_tensho_cd.Location = New System.Drawing.Point(10, 50)
        Me.lblSyuka_iraisaki_tensho_cd.Name = "lblSyuka_iraisaki_tensho_cd"
        Me.lblSyuka_iraisaki_tensho_cd.Size = New System.Drawing.Size(65, 12)
        Me.lblSyuka_iraisaki_tensho_cd.TabIndex = 2
        Me.lblSyuka_iraisaki_tensho_cd.Tag = "syuka_iraisaki_tensho_cd"
        Me.lblSyuka_iraisaki_tensho_cd.Text = "依頼先名称"
        Me.lblSyuka_iraisaki_tensho_cd.Value = "依頼先名称"
        '
        'btnAdrToZip
        '
        Me.btnAdrToZip.Assembly = ""
        Me.btnAdrToZip.CanCustomilze = True
        Me.btnAdrToZip.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnAdrToZip.GuideText = Nothing
        Me.btnAdrToZip.Location = New System.Drawing.Point(286, 117)
        Me.btnAdrToZip.Method = ""
        Me.btnAdrToZip.Name = "btnAdrToZip"
        Me.btnAdrToZip.Parameter = ""
        Me.btnAdrToZip.Size = New System.Drawing.Size(66, 23)
        Me.btnAdrToZip.TabIndex = 11
        Me.btnAdrToZip.Text = "住所→〒"
        Me.btnAdrToZip.UseVisualStyleBackColor = True
        Me.btnAdrToZip.Value = Nothing
        '
        'btnZipToAdr
        '
        Me.btnZipToAdr.Assembly = ""
        Me.btnZipToAdr.CanCustomilze = True
        Me.btnZipToAdr.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnZipToAdr.GuideText = Nothing
        Me.btnZipToAdr.Location = New System.Drawing.Point(217, 117)
        Me.btnZipToAdr.Method = ""
        Me.btnZipToAdr.Name = "btnZipToAdr"
        Me.btnZipToAdr.Parameter = ""
        Me.btnZipToAdr.Size = New System.Drawing.Size(66, 23)
        Me.btnZipToAdr.TabIndex = 10
        Me.btnZipToAdr.Text = "〒→住所"
        Me.btnZipToAdr.UseVisualStyleBackColor = True
        Me.btnZipToAdr.Value = Nothing
        '
        'btnkokyaku
        '
        Me.btnkokyaku.Location = New System.Drawing.Point(258, 69)
        Me.btnkokyaku.Name = "btnkokyaku"
        Me.btnkokyaku.Size = New System.Drawing.Size(102, 23)
        Me.btnkokyaku.TabIndex = 6
        Me.btnkokyaku.Text = "顧客データ参照"
        Me.btnkokyaku.UseVisualStyleBackColor = True
        '
        'lblSyuka_kokyaku_key_cd
        '
        Me.lblSyuka_kokyaku_key_cd.AutoSize = True
        Me.lblSyuka_kokyaku_key_cd.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_kokyaku_key_cd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_kokyaku_key_cd.GuideText = Nothing
        Me.lblSyuka_kokyaku_key_cd.Location = New System.Drawing.Point(10, 74)
        Me.lblSyuka_kokyaku_key_cd.Name = "lblSyuka_kokyaku_key_cd"
        Me.lblSyuka_kokyaku_key_cd.Size = New System.Drawing.Size(68, 12)
        Me.lblSyuka_kokyaku_key_cd.TabIndex = 92
        Me.lblSyuka_kokyaku_key_cd.Tag = "syuka_kokyaku_key_cd"
        Me.lblSyuka_kokyaku_key_cd.Text = "集荷先コード"
        Me.lblSyuka_kokyaku_key_cd.Value = "集荷先コード"
        '
        'lblSyuka_kokyaku_nm
        '
        Me.lblSyuka_kokyaku_nm.AutoSize = True
        Me.lblSyuka_kokyaku_nm.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_kokyaku_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_kokyaku_nm.GuideText = Nothing
        Me.lblSyuka_kokyaku_nm.Location = New System.Drawing.Point(10, 170)
        Me.lblSyuka_kokyaku_nm.Name = "lblSyuka_kokyaku_nm"
        Me.lblSyuka_kokyaku_nm.Size = New System.Drawing.Size(53, 12)
        Me.lblSyuka_kokyaku_nm.TabIndex = 91
        Me.lblSyuka_kokyaku_nm.Tag = "syuka_kokyaku1_nm"
        Me.lblSyuka_kokyaku_nm.Text = "集荷先名"
        Me.lblSyuka_kokyaku_nm.Value = "集荷先名"
        '
        'lblSyuka_kokyaku_adr
        '
        Me.lblSyuka_kokyaku_adr.AutoSize = True
        Me.lblSyuka_kokyaku_adr.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_kokyaku_adr.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_kokyaku_adr.GuideText = Nothing
        Me.lblSyuka_kokyaku_adr.Location = New System.Drawing.Point(10, 146)
        Me.lblSyuka_kokyaku_adr.Name = "lblSyuka_kokyaku_adr"
        Me.lblSyuka_kokyaku_adr.Size = New System.Drawing.Size(29, 12)
        Me.lblSyuka_kokyaku_adr.TabIndex = 90
        Me.lblSyuka_kokyaku_adr.Tag = "syuka_kokyaku_adr1"
        Me.lblSyuka_kokyaku_adr.Text = "住所"
        Me.lblSyuka_kokyaku_adr.Value = "住所"
        '
        'lblSyuka_kokyaku_zip
        '
        Me.lblSyuka_kokyaku_zip.AutoSize = True
        Me.lblSyuka_kokyaku_zip.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_kokyaku_zip.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_kokyaku_zip.GuideText = Nothing
        Me.lblSyuka_kokyaku_zip.Location = New System.Drawing.Point(10, 122)
        Me.lblSyuka_kokyaku_zip.Name = "lblSyuka_kokyaku_zip"
        Me.lblSyuka_kokyaku_zip.Size = New System.Drawing.Size(53, 12)
        Me.lblSyuka_kokyaku_zip.TabIndex = 89
        Me.lblSyuka_kokyaku_zip.Tag = "syuka_kokyaku_zip"
        Me.lblSyuka_kokyaku_zip.Text = "郵便番号"
        Me.lblSyuka_kokyaku_zip.Value = "郵便番号"
        '
        'txtSyuka_kokyaku_adr1
        '
        Me.txtSyuka_kokyaku_adr1.AllowSpace = False
        Me.txtSyuka_kokyaku_adr1.BackColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_adr1.BgColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_adr1.CanCustomilze = True
        Me.txtSyuka_kokyaku_adr1.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_kokyaku_adr1.Format = Nothing
        Me.txtSyuka_kokyaku_adr1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_kokyaku_adr1.GuideText = Nothing
        Me.txtSyuka_kokyaku_adr1.HighLightText = True
        Me.txtSyuka_kokyaku_adr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSyuka_kokyaku_adr1.IsRequired = True
        Me.txtSyuka_kokyaku_adr1.LinkLabelControl = Nothing
        Me.txtSyuka_kokyaku_adr1.Location = New System.Drawing.Point(112, 143)
        Me.txtSyuka_kokyaku_adr1.MaxLength = 50
        Me.txtSyuka_kokyaku_adr1.Name = "txtSyuka_kokyaku_adr1"
        Me.txtSyuka_kokyaku_adr1.Size = New System.Drawing.Size(267, 19)
        Me.txtSyuka_kokyaku_adr1.TabIndex = 12
        Me.txtSyuka_kokyaku_adr1.Value = ""
        '
        'txtSyuka_kokyaku_adr2
        '
        Me.txtSyuka_kokyaku_adr2.AllowSpace = False
        Me.txtSyuka_kokyaku_adr2.BackColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_adr2.BgColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_adr2.CanCustomilze = True
        Me.txtSyuka_kokyaku_adr2.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_kokyaku_adr2.Format = Nothing
        Me.txtSyuka_kokyaku_adr2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_kokyaku_adr2.GuideText = Nothing
        Me.txtSyuka_kokyaku_adr2.HighLightText = True
        Me.txtSyuka_kokyaku_adr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSyuka_kokyaku_adr2.IsRequired = True
        Me.txtSyuka_kokyaku_adr2.LinkLabelControl = Nothing
        Me.txtSyuka_kokyaku_adr2.Location = New System.Drawing.Point(385, 143)
        Me.txtSyuka_kokyaku_adr2.MaxLength = 50
        Me.txtSyuka_kokyaku_adr2.Name = "txtSyuka_kokyaku_adr2"
        Me.txtSyuka_kokyaku_adr2.Size = New System.Drawing.Size(267, 19)
        Me.txtSyuka_kokyaku_adr2.TabIndex = 13
        Me.txtSyuka_kokyaku_adr2.Value = ""
        '
        'txtSyuka_kokyaku_adr3
        '
        Me.txtSyuka_kokyaku_adr3.AllowSpace = False
        Me.txtSyuka_kokyaku_adr3.BackColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_adr3.BgColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_adr3.CanCustomilze = True
        Me.txtSyuka_kokyaku_adr3.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_kokyaku_adr3.Format = Nothing
        Me.txtSyuka_kokyaku_adr3.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_kokyaku_adr3.GuideText = Nothing
        Me.txtSyuka_kokyaku_adr3.HighLightText = True
        Me.txtSyuka_kokyaku_adr3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSyuka_kokyaku_adr3.IsRequired = True
        Me.txtSyuka_kokyaku_adr3.LinkLabelControl = Nothing
        Me.txtSyuka_kokyaku_adr3.Location = New System.Drawing.Point(658, 143)
        Me.txtSyuka_kokyaku_adr3.MaxLength = 50
        Me.txtSyuka_kokyaku_adr3.Name = "txtSyuka_kokyaku_adr3"
        Me.txtSyuka_kokyaku_adr3.Size = New System.Drawing.Size(267, 19)
        Me.txtSyuka_kokyaku_adr3.TabIndex = 14
        Me.txtSyuka_kokyaku_adr3.Value = ""
        '
        'txtSyuka_kokyaku2_nm
        '
        Me.txtSyuka_kokyaku2_nm.AllowSpace = False
        Me.txtSyuka_kokyaku2_nm.BackColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku2_nm.BgColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku2_nm.CanCustomilze = True
        Me.txtSyuka_kokyaku2_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_kokyaku2_nm.Format = Nothing
        Me.txtSyuka_kokyaku2_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_kokyaku2_nm.GuideText = Nothing
        Me.txtSyuka_kokyaku2_nm.HighLightText = True
        Me.txtSyuka_kokyaku2_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSyuka_kokyaku2_nm.IsRequired = True
        Me.txtSyuka_kokyaku2_nm.LinkLabelControl = Nothing
        Me.txtSyuka_kokyaku2_nm.Location = New System.Drawing.Point(385, 167)
        Me.txtSyuka_kokyaku2_nm.MaxLength = 50
        Me.txtSyuka_kokyaku2_nm.Name = "txtSyuka_kokyaku2_nm"
        Me.txtSyuka_kokyaku2_nm.Size = New System.Drawing.Size(266, 19)
        Me.txtSyuka_kokyaku2_nm.TabIndex = 16
        Me.txtSyuka_kokyaku2_nm.Value = ""
        '
        'txtSyuka_kokyaku1_nm
        '
        Me.txtSyuka_kokyaku1_nm.AllowSpace = False
        Me.txtSyuka_kokyaku1_nm.BackColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku1_nm.BgColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku1_nm.CanCustomilze = True
        Me.txtSyuka_kokyaku1_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_kokyaku1_nm.Format = Nothing
        Me.txtSyuka_kokyaku1_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_kokyaku1_nm.GuideText = Nothing
        Me.txtSyuka_kokyaku1_nm.HighLightText = True
        Me.txtSyuka_kokyaku1_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSyuka_kokyaku1_nm.IsRequired = True
        Me.txtSyuka_kokyaku1_nm.LinkLabelControl = Nothing
        Me.txtSyuka_kokyaku1_nm.Location = New System.Drawing.Point(112, 167)
        Me.txtSyuka_kokyaku1_nm.MaxLength = 50
        Me.txtSyuka_kokyaku1_nm.Name = "txtSyuka_kokyaku1_nm"
        Me.txtSyuka_kokyaku1_nm.Size = New System.Drawing.Size(267, 19)
        Me.txtSyuka_kokyaku1_nm.TabIndex = 15
        Me.txtSyuka_kokyaku1_nm.Value = ""
        '
        'cmbSyuka_keisho_kbn
        '
        Me.cmbSyuka_keisho_kbn.BackColor = System.Drawing.Color.White
        Me.cmbSyuka_keisho_kbn.BgColor = System.Drawing.Color.White
        Me.cmbSyuka_keisho_kbn.CanCustomilze = True
        Me.cmbSyuka_keisho_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSyuka_keisho_kbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSyuka_keisho_kbn.FormattingEnabled = True
        Me.cmbSyuka_keisho_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbSyuka_keisho_kbn.GuideText = Nothing
        Me.cmbSyuka_keisho_kbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbSyuka_keisho_kbn.IsRequired = False
        Me.cmbSyuka_keisho_kbn.KBN_NAME = "敬称区分"
        Me.cmbSyuka_keisho_kbn.Location = New System.Drawing.Point(658, 166)
        Me.cmbSyuka_keisho_kbn.Name = "cmbSyuka_keisho_kbn"
        Me.cmbSyuka_keisho_kbn.Size = New System.Drawing.Size(76, 20)
        Me.cmbSyuka_keisho_kbn.TabIndex = 17
        Me.cmbSyuka_keisho_kbn.Value = ""
        '
        'lblSyuka_kokyaku_tel
        '
        Me.lblSyuka_kokyaku_tel.AutoSize = True
        Me.lblSyuka_kokyaku_tel.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_kokyaku_tel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_kokyaku_tel.GuideText = Nothing
        Me.lblSyuka_kokyaku_tel.Location = New System.Drawing.Point(10, 98)
        Me.lblSyuka_kokyaku_tel.Name = "lblSyuka_kokyaku_tel"
        Me.lblSyuka_kokyaku_tel.Size = New System.Drawing.Size(53, 12)
        Me.lblSyuka_kokyaku_tel.TabIndex = 109
        Me.lblSyuka_kokyaku_tel.Tag = "syuka_kokyaku_tel"
        Me.lblSyuka_kokyaku_tel.Text = "電話番号"
        Me.lblSyuka_kokyaku_tel.Value = "電話番号"
        '
        'txtSyuka_kokyaku_tel
        '
        Me.txtSyuka_kokyaku_tel.AllowSpace = False
        Me.txtSyuka_kokyaku_tel.BackColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_tel.BgColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_tel.CanCustomilze = True
        Me.txtSyuka_kokyaku_tel.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_kokyaku_tel.Format = Nothing
        Me.txtSyuka_kokyaku_tel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_kokyaku_tel.GuideText = Nothing
        Me.txtSyuka_kokyaku_tel.HighLightText = True
        Me.txtSyuka_kokyaku_tel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyuka_kokyaku_tel.IsRequired = True
        Me.txtSyuka_kokyaku_tel.LinkLabelControl = Nothing
        Me.txtSyuka_kokyaku_tel.Location = New System.Drawing.Point(112, 95)
        Me.txtSyuka_kokyaku_tel.MaxLength = 20
        Me.txtSyuka_kokyaku_tel.Name = "txtSyuka_kokyaku_tel"
        Me.txtSyuka_kokyaku_tel.Size = New System.Drawing.Size(140, 19)
        Me.txtSyuka_kokyaku_tel.TabIndex = 7
        Me.txtSyuka_kokyaku_tel.Tag = "Tel"
        Me.txtSyuka_kokyaku_tel.Value = ""
        '
        'cmbLin_shop_cop_cd
        '
        Me.cmbLin_shop_cop_cd.BackColor = System.Drawing.Color.Yellow
        Me.cmbLin_shop_cop_cd.BgColor = System.Drawing.Color.Yellow
        Me.cmbLin_shop_cop_cd.CanCustomilze = True
        Me.cmbLin_shop_cop_cd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLin_shop_cop_cd.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbLin_shop_cop_cd.FormattingEnabled = True
        Me.cmbLin_shop_cop_cd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbLin_shop_cop_cd.GuideText = Nothing
        Me.cmbLin_shop_cop_cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbLin_shop_cop_cd.IsRequired = True
        Me.cmbLin_shop_cop_cd.KBN_NAME = ""
        Me.cmbLin_shop_cop_cd.Location = New System.Drawing.Point(112, 47)
        Me.cmbLin_shop_cop_cd.Name = "cmbLin_shop_cop_cd"
        Me.cmbLin_shop_cop_cd.Size = New System.Drawing.Size(139, 20)
        Me.cmbLin_shop_cop_cd.TabIndex = 4
        Me.cmbLin_shop_cop_cd.Value = ""
        '
        'txtSyuka_ymd
        '
        Me.txtSyuka_ymd.BackColor = System.Drawing.Color.Yellow
        Me.txtSyuka_ymd.BgColor = System.Drawing.Color.Yellow
        Me.txtSyuka_ymd.CanCustomilze = True
        Me.txtSyuka_ymd.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.yymd
        Me.txtSyuka_ymd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_ymd.Format = Nothing
        Me.txtSyuka_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_ymd.GuideText = Nothing
        Me.txtSyuka_ymd.HighLightText = True
        Me.txtSyuka_ymd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyuka_ymd.IsRequired = True
        Me.txtSyuka_ymd.LinkLabelControl = Nothing
        Me.txtSyuka_ymd.Location = New System.Drawing.Point(112, 23)
        Me.txtSyuka_ymd.MaxLength = 8
        Me.txtSyuka_ymd.Name = "txtSyuka_ymd"
        Me.txtSyuka_ymd.Size = New System.Drawing.Size(71, 19)
        Me.txtSyuka_ymd.TabIndex = 1
        Me.txtSyuka_ymd.Value = ""
        '
        'lblSyuka_ymd
        '
        Me.lblSyuka_ymd.AutoSize = True
        Me.lblSyuka_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_ymd.GuideText = Nothing
        Me.lblSyuka_ymd.Location = New System.Drawing.Point(10, 26)
        Me.lblSyuka_ymd.Name = "lblSyuka_ymd"
        Me.lblSyuka_ymd.Size = New System.Drawing.Size(65, 12)
        Me.lblSyuka_ymd.TabIndex = 113
        Me.lblSyuka_ymd.Tag = "syuka_ymd"
        Me.lblSyuka_ymd.Text = "集荷希望日"
        Me.lblSyuka_ymd.Value = "集荷希望日"
        '
        'btnSyuka_ymd
        '
        Me.btnSyuka_ymd.Assembly = ""
        Me.btnSyuka_ymd.CanCustomilze = True
        Me.btnSyuka_ymd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSyuka_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnSyuka_ymd.GuideText = Nothing
        Me.btnSyuka_ymd.Location = New System.Drawing.Point(187, 22)
        Me.btnSyuka_ymd.Method = ""
        Me.btnSyuka_ymd.Name = "btnSyuka_ymd"
        Me.btnSyuka_ymd.Parameter = ""
        Me.btnSyuka_ymd.Size = New System.Drawing.Size(23, 23)
        Me.btnSyuka_ymd.TabIndex = 2
        Me.btnSyuka_ymd.TabStop = False
        Me.btnSyuka_ymd.Text = "▼"
        Me.btnSyuka_ymd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSyuka_ymd.UseVisualStyleBackColor = True
        Me.btnSyuka_ymd.Value = Nothing
        '
        'txtSyuka_iraisaki_tensho_cd
        '
        Me.txtSyuka_iraisaki_tensho_cd.AutoSize = True
        Me.txtSyuka_iraisaki_tensho_cd.BackColor = System.Drawing.SystemColors.Control
        Me.txtSyuka_iraisaki_tensho_cd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_iraisaki_tensho_cd.GuideText = Nothing
        Me.txtSyuka_iraisaki_tensho_cd.Location = New System.Drawing.Point(115, 51)
        Me.txtSyuka_iraisaki_tensho_cd.Name = "txtSyuka_iraisaki_tensho_cd"
        Me.txtSyuka_iraisaki_tensho_cd.Size = New System.Drawing.Size(77, 12)
        Me.txtSyuka_iraisaki_tensho_cd.TabIndex = 2
        Me.txtSyuka_iraisaki_tensho_cd.Tag = "lin_shop_nm"
        Me.txtSyuka_iraisaki_tensho_cd.Text = "依頼先店所名"
        Me.txtSyuka_iraisaki_tensho_cd.Value = "依頼先店所名"
        '
        'txtSyuka_kokyaku_zip
        '
        Me.txtSyuka_kokyaku_zip.BackColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_zip.BgColor = System.Drawing.Color.Yellow
        Me.txtSyuka_kokyaku_zip.CanCustomilze = True
        Me.txtSyuka_kokyaku_zip.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_kokyaku_zip.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_kokyaku_zip.GuideText = Nothing
        Me.txtSyuka_kokyaku_zip.HighLightText = True
        Me.txtSyuka_kokyaku_zip.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyuka_kokyaku_zip.IsRequired = True
        Me.txtSyuka_kokyaku_zip.Location = New System.Drawing.Point(112, 119)
        Me.txtSyuka_kokyaku_zip.Mask = "000-0000"
        Me.txtSyuka_kokyaku_zip.Name = "txtSyuka_kokyaku_zip"
        Me.txtSyuka_kokyaku_zip.Size = New System.Drawing.Size(99, 19)
        Me.txtSyuka_kokyaku_zip.TabIndex = 9
        Me.txtSyuka_kokyaku_zip.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.txtSyuka_kokyaku_zip.Value = "___-____"
        '
        'txtSyuka_kokyaku_key_cd
        '
        Me.txtSyuka_kokyaku_key_cd.AllowSpace = False
        Me.txtSyuka_kokyaku_key_cd.BackColor = System.Drawing.Color.White
        Me.txtSyuka_kokyaku_key_cd.BgColor = System.Drawing.Color.White
        Me.txtSyuka_kokyaku_key_cd.CanCustomilze = True
        Me.txtSyuka_kokyaku_key_cd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_kokyaku_key_cd.Format = Nothing
        Me.txtSyuka_kokyaku_key_cd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_kokyaku_key_cd.GuideText = Nothing
        Me.txtSyuka_kokyaku_key_cd.HighLightText = True
        Me.txtSyuka_kokyaku_key_cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyuka_kokyaku_key_cd.IsRequired = False
        Me.txtSyuka_kokyaku_key_cd.LinkLabelControl = Nothing
        Me.txtSyuka_kokyaku_key_cd.Location = New System.Drawing.Point(112, 71)
        Me.txtSyuka_kokyaku_key_cd.MaxLength = 15
        Me.txtSyuka_kokyaku_key_cd.Name = "txtSyuka_kokyaku_key_cd"
        Me.txtSyuka_kokyaku_key_cd.Size = New System.Drawing.Size(109, 19)
        Me.txtSyuka_kokyaku_key_cd.TabIndex = 5
        Me.txtSyuka_kokyaku_key_cd.Tag = ""
        Me.txtSyuka_kokyaku_key_cd.Value = ""
        '
        'cmbSyuka_zon_kbn
        '
        Me.cmbSyuka_zon_kbn.BackColor = System.Drawing.Color.White
        Me.cmbSyuka_zon_kbn.BgColor = System.Drawing.Color.White
        Me.cmbSyuka_zon_kbn.CanCustomilze = True
        Me.cmbSyuka_zon_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSyuka_zon_kbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSyuka_zon_kbn.FormattingEnabled = True
        Me.cmbSyuka_zon_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbSyuka_zon_kbn.GuideText = Nothing
        Me.cmbSyuka_zon_kbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbSyuka_zon_kbn.IsRequired = False
        Me.cmbSyuka_zon_kbn.KBN_NAME = "集荷時間帯区分"
        Me.cmbSyuka_zon_kbn.Location = New System.Drawing.Point(216, 23)
        Me.cmbSyuka_zon_kbn.Name = "cmbSyuka_zon_kbn"
        Me.cmbSyuka_zon_kbn.Size = New System.Drawing.Size(87, 20)
        Me.cmbSyuka_zon_kbn.TabIndex = 3
        Me.cmbSyuka_zon_kbn.Value = ""
        '
        'lblBiz32
        '
        Me.lblBiz32.AutoSize = True
        Me.lblBiz32.BackColor = System.Drawing.SystemColors.Control
        Me.lblBiz32.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblBiz32.GuideText = Nothing
        Me.lblBiz32.Location = New System.Drawing.Point(733, 170)
        Me.lblBiz32.Name = "lblBiz32"
        Me.lblBiz32.Size = New System.Drawing.Size(0, 12)
        Me.lblBiz32.TabIndex = 91
        Me.lblBiz32.Tag = ""
        Me.lblBiz32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBiz32.Value = ""
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(661, 170)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(63, 12)
        Me.LabelEx1.TabIndex = 89
        Me.LabelEx1.Tag = ""
        Me.LabelEx1.Text = "お客様番号"
        Me.LabelEx1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelEx1.Value = "お客様番号"
        '
        'lblOfficeName
        '
        Me.lblOfficeName.BackColor = System.Drawing.SystemColors.Control
        Me.lblOfficeName.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblOfficeName.GuideText = Nothing
        Me.lblOfficeName.Location = New System.Drawing.Point(260, 51)
        Me.lblOfficeName.Name = "lblOfficeName"
        Me.lblOfficeName.Size = New System.Drawing.Size(391, 14)
        Me.lblOfficeName.TabIndex = 91
        Me.lblOfficeName.Tag = ""
        Me.lblOfficeName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOfficeName.Value = ""
        '
        'ucl420107H02P01V01_Value_12
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "集荷先（R-PS連携）"
        Me.Controls.Add(Me.txtSyuka_ymd)
        Me.Controls.Add(Me.lblSyuka_ymd)
        Me.Controls.Add(Me.txtSyuka_kokyaku_zip)
        Me.Controls.Add(Me.btnSyuka_ymd)
        Me.Controls.Add(Me.lblSyuka_kokyaku_tel)
        Me.Controls.Add(Me.txtSyuka_kokyaku_tel)
        Me.Controls.Add(Me.txtSyuka_kokyaku_key_cd)
        Me.Controls.Add(Me.cmbLin_shop_cop_cd)
        Me.Controls.Add(Me.cmbSyuka_keisho_kbn)
        Me.Controls.Add(Me.txtSyuka_kokyaku2_nm)
        Me.Controls.Add(Me.txtSyuka_kokyaku1_nm)
        Me.Controls.Add(Me.cmbSyuka_zon_kbn)
        Me.Controls.Add(Me.txtSyuka_kokyaku_adr3)
        Me.Controls.Add(Me.txtSyuka_kokyaku_adr2)
        Me.Controls.Add(Me.txtSyuka_kokyaku_adr1)
        Me.Controls.Add(Me.lblSyuka_kokyaku_key_cd)
        Me.Controls.Add(Me.lblSyuka_kokyaku_nm)
        Me.Controls.Add(Me.lblSyuka_kokyaku_adr)
        Me.Controls.Add(Me.lblBiz32)
        Me.Controls.Add(Me.lblSyuka_kokyaku_zip)
        Me.Controls.Add(Me.lblOfficeName)
        Me.Controls.Add(Me.LabelEx1)
        Me.Controls.Add(Me.btnkokyaku)
        Me.Controls.Add(Me.btnAdrToZip)
        Me.Controls.Add(Me.btnZipToAdr)
        Me.Controls.Add(Me.txtSyuka_iraisaki_tensho_cd)
        Me.Controls.Add(Me.lblSyuka_iraisaki_tensho_cd)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_12"
        Me.Size = New System.Drawing.Size(992, 195)
        Me.Tag = "grp_syuka"
        Me.Controls.SetChildIndex(Me.lblSyuka_iraisaki_tensho_cd, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_iraisaki_tensho_cd, 0)
        Me.Controls.SetChildIndex(Me.btnZipToAdr, 0)
        Me.Controls.SetChildIndex(Me.btnAdrToZip, 0)
        Me.Controls.SetChildIndex(Me.btnkokyaku, 0)
        Me.Controls.SetChildIndex(Me.LabelEx1, 0)
        Me.Controls.SetChildIndex(Me.lblOfficeName, 0)
        Me.Controls.SetChildIndex(Me.lblSyuka_kokyaku_zip, 0)
        Me.Controls.SetChildIndex(Me.lblBiz32, 0)
        Me.Controls.SetChildIndex(Me.lblSyuka_kokyaku_adr, 0)
        Me.Controls.SetChildIndex(Me.lblSyuka_kokyaku_nm, 0)
        Me.Controls.SetChildIndex(Me.lblSyuka_kokyaku_key_cd, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_kokyaku_adr1, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_kokyaku_adr2, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_kokyaku_adr3, 0)
        Me.Controls.SetChildIndex(Me.cmbSyuka_zon_kbn, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_kokyaku1_nm, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_kokyaku2_nm, 0)
        Me.Controls.SetChildIndex(Me.cmbSyuka_keisho_kbn, 0)
        Me.Controls.SetChildIndex(Me.cmbLin_shop_cop_cd, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_kokyaku_key_cd, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_kokyaku_tel, 0)
        Me.Controls.SetChildIndex(Me.lblSyuka_kokyaku_tel, 0)
        Me.Controls.SetChildIndex(Me.btnSyuka_ymd, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_kokyaku_zip, 0)
        Me.Controls.SetChildIndex(Me.lblSyuka_ymd, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_ymd, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        CType(Me.lblSyuka_iraisaki_tensho_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdrToZip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnZipToAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuka_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuka_kokyaku_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuka_kokyaku_adr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuka_kokyaku_zip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_kokyaku_adr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_kokyaku_adr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_kokyaku_adr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_kokyaku2_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_kokyaku1_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuka_kokyaku_tel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_kokyaku_tel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuka_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSyuka_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_iraisaki_tensho_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBiz32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOfficeName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSyuka_iraisaki_tensho_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnAdrToZip As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnZipToAdr As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnkokyaku As System.Windows.Forms.Button
    Friend WithEvents lblSyuka_kokyaku_key_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSyuka_kokyaku_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSyuka_kokyaku_adr As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSyuka_kokyaku_zip As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtSyuka_kokyaku_adr1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtSyuka_kokyaku_adr2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtSyuka_kokyaku_adr3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtSyuka_kokyaku2_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtSyuka_kokyaku1_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents cmbSyuka_keisho_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblSyuka_kokyaku_tel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtSyuka_kokyaku_tel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents cmbLin_shop_cop_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Public WithEvents txtSyuka_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents lblSyuka_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnSyuka_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtSyuka_iraisaki_tensho_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtSyuka_kokyaku_zip As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.MaskedEditText
    Friend WithEvents txtSyuka_kokyaku_key_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents cmbSyuka_zon_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblBiz32 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblOfficeName As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx

End Class
