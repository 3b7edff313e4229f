<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_07
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnShohin_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.txtShohin_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtJyuchu_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.chkNamamono_Kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkShitadumi_Ng_Kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkWaremono_Kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkSakasama_Ng_Kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkBinrui_Kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.cmbSize_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.PnlHorei_sbt = New System.Windows.Forms.Panel()
        Me.rdoHorei_sbt2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.rdoHorei_sbt1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.rdoHorei_sbt0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.lblShohin_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblJyuchu_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblTyuuijikou = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSize_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblHorei_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblOver_25kg_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkOver_25kg_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.txtOrder_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.lblOrder_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnOrder_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        CType(Me.btnShohin_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShohin_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuchu_no, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlHorei_sbt.SuspendLayout()
        CType(Me.lblShohin_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblJyuchu_no, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTyuuijikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSize_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHorei_sbt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOver_25kg_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrder_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOrder_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOrder_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'collapseBox
        '
        Me.collapseBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        '
        'btnShohin_nm
        '
        Me.btnShohin_nm.Assembly = ""
        Me.btnShohin_nm.CanCustomilze = True
        Me.btnShohin_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnShohin_nm.GuideText = Nothing
        Me.btnShohin_nm.Location = New System.Drawing.Point(234, 20)
        Me.btnShohin_nm.Method = ""
        Me.btnShohin_nm.Name = "btnShohin_nm"
        Me.btnShohin_nm.Parameter = ""
        Me.btnShohin_nm.Size = New System.Drawing.Size(23, 23)
        Me.btnShohin_nm.TabIndex = 2
        Me.btnShohin_nm.TabStop = False
        Me.btnShohin_nm.Text = "▼"
        Me.btnShohin_nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShohin_nm.UseVisualStyleBackColor = True
        Me.btnShohin_nm.Value = Nothing
        '
        'txtShohin_nm
        '
        Me.txtShohin_nm.AllowSpace = False
        Me.txtShohin_nm.BackColor = System.Drawing.Color.White
        Me.txtShohin_nm.BgColor = System.Drawing.Color.White
        Me.txtShohin_nm.CanCustomilze = True
        Me.txtShohin_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtShohin_nm.Format = Nothing
        Me.txtShohin_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtShohin_nm.GuideText = Nothing
        Me.txtShohin_nm.HighLightText = True
        Me.txtShohin_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtShohin_nm.IsRequired = False
        Me.txtShohin_nm.LinkLabelControl = Nothing
        Me.txtShohin_nm.Location = New System.Drawing.Point(70, 20)
        Me.txtShohin_nm.MaxLength = 50
        Me.txtShohin_nm.Name = "txtShohin_nm"
        Me.txtShohin_nm.Size = New System.Drawing.Size(158, 19)
        Me.txtShohin_nm.TabIndex = 1
        Me.txtShohin_nm.Value = ""
        '
        'txtJyuchu_no
        '
        Me.txtJyuchu_no.AllowSpace = False
        Me.txtJyuchu_no.BackColor = System.Drawing.Color.White
        Me.txtJyuchu_no.BgColor = System.Drawing.Color.White
        Me.txtJyuchu_no.CanCustomilze = True
        Me.txtJyuchu_no.FocusColor = System.Drawing.Color.LightBlue
        Me.txtJyuchu_no.Format = Nothing
        Me.txtJyuchu_no.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtJyuchu_no.GuideText = Nothing
        Me.txtJyuchu_no.HighLightText = True
        Me.txtJyuchu_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuchu_no.IsRequired = False
        Me.txtJyuchu_no.LinkLabelControl = Nothing
        Me.txtJyuchu_no.Location = New System.Drawing.Point(340, 20)
        Me.txtJyuchu_no.MaxLength = 10
        Me.txtJyuchu_no.Name = "txtJyuchu_no"
        Me.txtJyuchu_no.Size = New System.Drawing.Size(116, 19)
        Me.txtJyuchu_no.TabIndex = 3
        Me.txtJyuchu_no.Value = ""
        '
        'chkNamamono_Kbn
        '
        Me.chkNamamono_Kbn.AutoSize = True
        Me.chkNamamono_Kbn.CanCustomilze = True
        Me.chkNamamono_Kbn.Group = CType(1, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkNamamono_Kbn.GuideText = Nothing
        Me.chkNamamono_Kbn.Location = New System.Drawing.Point(658, 21)
        Me.chkNamamono_Kbn.Name = "chkNamamono_Kbn"
        Me.chkNamamono_Kbn.Size = New System.Drawing.Size(62, 16)
        Me.chkNamamono_Kbn.TabIndex = 5
        Me.chkNamamono_Kbn.Text = "なまもの"
        Me.chkNamamono_Kbn.UseVisualStyleBackColor = True
        Me.chkNamamono_Kbn.Value = False
        '
        'chkShitadumi_Ng_Kbn
        '
        Me.chkShitadumi_Ng_Kbn.AutoSize = True
        Me.chkShitadumi_Ng_Kbn.CanCustomilze = True
        Me.chkShitadumi_Ng_Kbn.Group = CType(1, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkShitadumi_Ng_Kbn.GuideText = Nothing
        Me.chkShitadumi_Ng_Kbn.Location = New System.Drawing.Point(883, 21)
        Me.chkShitadumi_Ng_Kbn.Name = "chkShitadumi_Ng_Kbn"
        Me.chkShitadumi_Ng_Kbn.Size = New System.Drawing.Size(83, 16)
        Me.chkShitadumi_Ng_Kbn.TabIndex = 8
        Me.chkShitadumi_Ng_Kbn.Text = "下積み厳禁"
        Me.chkShitadumi_Ng_Kbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShitadumi_Ng_Kbn.UseVisualStyleBackColor = True
        Me.chkShitadumi_Ng_Kbn.Value = False
        '
        'chkWaremono_Kbn
        '
        Me.chkWaremono_Kbn.AutoSize = True
        Me.chkWaremono_Kbn.CanCustomilze = True
        Me.chkWaremono_Kbn.Group = CType(1, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkWaremono_Kbn.GuideText = Nothing
        Me.chkWaremono_Kbn.Location = New System.Drawing.Point(575, 21)
        Me.chkWaremono_Kbn.Name = "chkWaremono_Kbn"
        Me.chkWaremono_Kbn.Size = New System.Drawing.Size(72, 16)
        Me.chkWaremono_Kbn.TabIndex = 4
        Me.chkWaremono_Kbn.Text = "こわれもの"
        Me.chkWaremono_Kbn.UseVisualStyleBackColor = True
        Me.chkWaremono_Kbn.Value = False
        '
        'chkSakasama_Ng_Kbn
        '
        Me.chkSakasama_Ng_Kbn.AutoSize = True
        Me.chkSakasama_Ng_Kbn.CanCustomilze = True
        Me.chkSakasama_Ng_Kbn.Group = CType(1, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkSakasama_Ng_Kbn.GuideText = Nothing
        Me.chkSakasama_Ng_Kbn.Location = New System.Drawing.Point(795, 21)
        Me.chkSakasama_Ng_Kbn.Name = "chkSakasama_Ng_Kbn"
        Me.chkSakasama_Ng_Kbn.Size = New System.Drawing.Size(77, 16)
        Me.chkSakasama_Ng_Kbn.TabIndex = 7
        Me.chkSakasama_Ng_Kbn.Text = "逆さま厳禁"
        Me.chkSakasama_Ng_Kbn.UseVisualStyleBackColor = True
        Me.chkSakasama_Ng_Kbn.Value = False
        '
        'chkBinrui_Kbn
        '
        Me.chkBinrui_Kbn.AutoSize = True
        Me.chkBinrui_Kbn.CanCustomilze = True
        Me.chkBinrui_Kbn.Group = CType(1, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkBinrui_Kbn.GuideText = Nothing
        Me.chkBinrui_Kbn.Location = New System.Drawing.Point(731, 21)
        Me.chkBinrui_Kbn.Name = "chkBinrui_Kbn"
        Me.chkBinrui_Kbn.Size = New System.Drawing.Size(53, 16)
        Me.chkBinrui_Kbn.TabIndex = 6
        Me.chkBinrui_Kbn.Text = "ビン類"
        Me.chkBinrui_Kbn.UseVisualStyleBackColor = True
        Me.chkBinrui_Kbn.Value = False
        '
        'cmbSize_kbn
        '
        Me.cmbSize_kbn.BackColor = System.Drawing.Color.White
        Me.cmbSize_kbn.BgColor = System.Drawing.Color.White
        Me.cmbSize_kbn.CanCustomilze = True
        Me.cmbSize_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSize_kbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSize_kbn.FormattingEnabled = True
        Me.cmbSize_kbn.Group = CType(1, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbSize_kbn.GuideText = Nothing
        Me.cmbSize_kbn.IsRequired = False
        Me.cmbSize_kbn.KBN_NAME = "商品サイズ区分"
        Me.cmbSize_kbn.Location = New System.Drawing.Point(70, 41)
        Me.cmbSize_kbn.Name = "cmbSize_kbn"
        Me.cmbSize_kbn.Size = New System.Drawing.Size(124, 20)
        Me.cmbSize_kbn.TabIndex = 9
        Me.cmbSize_kbn.Value = ""
        '
        'PnlHorei_sbt
        '
        Me.PnlHorei_sbt.BackColor = System.Drawing.Color.Transparent
        Me.PnlHorei_sbt.Controls.Add(Me.rdoHorei_sbt2)
        Me.PnlHorei_sbt.Controls.Add(Me.rdoHorei_sbt1)
        Me.PnlHorei_sbt.Controls.Add(Me.rdoHorei_sbt0)
        Me.PnlHorei_sbt.Location = New System.Drawing.Point(277, 43)
        Me.PnlHorei_sbt.Name = "PnlHorei_sbt"
        Me.PnlHorei_sbt.Size = New System.Drawing.Size(186, 20)
        Me.PnlHorei_sbt.TabIndex = 10
        '
        'rdoHorei_sbt2
        '
        Me.rdoHorei_sbt2.AutoSize = True
        Me.rdoHorei_sbt2.CanCustomilze = True
        Me.rdoHorei_sbt2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoHorei_sbt2.GuideText = Nothing
        Me.rdoHorei_sbt2.Location = New System.Drawing.Point(134, 2)
        Me.rdoHorei_sbt2.Name = "rdoHorei_sbt2"
        Me.rdoHorei_sbt2.Size = New System.Drawing.Size(47, 16)
        Me.rdoHorei_sbt2.TabIndex = 3
        Me.rdoHorei_sbt2.Text = "冷凍"
        Me.rdoHorei_sbt2.UseVisualStyleBackColor = True
        Me.rdoHorei_sbt2.Value = False
        '
        'rdoHorei_sbt1
        '
        Me.rdoHorei_sbt1.AutoSize = True
        Me.rdoHorei_sbt1.CanCustomilze = True
        Me.rdoHorei_sbt1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoHorei_sbt1.GuideText = Nothing
        Me.rdoHorei_sbt1.Location = New System.Drawing.Point(68, 2)
        Me.rdoHorei_sbt1.Name = "rdoHorei_sbt1"
        Me.rdoHorei_sbt1.Size = New System.Drawing.Size(51, 16)
        Me.rdoHorei_sbt1.TabIndex = 2
        Me.rdoHorei_sbt1.Text = "チルド"
        Me.rdoHorei_sbt1.UseVisualStyleBackColor = True
        Me.rdoHorei_sbt1.Value = False
        '
        'rdoHorei_sbt0
        '
        Me.rdoHorei_sbt0.AutoSize = True
        Me.rdoHorei_sbt0.CanCustomilze = True
        Me.rdoHorei_sbt0.Checked = True
        Me.rdoHorei_sbt0.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoHorei_sbt0.GuideText = Nothing
        Me.rdoHorei_sbt0.Location = New System.Drawing.Point(11, 2)
        Me.rdoHorei_sbt0.Name = "rdoHorei_sbt0"
        Me.rdoHorei_sbt0.Size = New System.Drawing.Size(42, 16)
        Me.rdoHorei_sbt0.TabIndex = 1
        Me.rdoHorei_sbt0.TabStop = True
        Me.rdoHorei_sbt0.Text = "なし"
        Me.rdoHorei_sbt0.UseVisualStyleBackColor = True
        Me.rdoHorei_sbt0.Value = True
        '
        'lblShohin_nm
        '
        Me.lblShohin_nm.AutoSize = True
        Me.lblShohin_nm.BackColor = System.Drawing.SystemColors.Control
        Me.lblShohin_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblShohin_nm.GuideText = Nothing
        Me.lblShohin_nm.Location = New System.Drawing.Point(10, 24)
        Me.lblShohin_nm.Name = "lblShohin_nm"
        Me.lblShohin_nm.Size = New System.Drawing.Size(29, 12)
        Me.lblShohin_nm.TabIndex = 78
        Me.lblShohin_nm.Tag = "shohin_nm"
        Me.lblShohin_nm.Text = "品名"
        Me.lblShohin_nm.Value = "品名"
        '
        'lblJyuchu_no
        '
        Me.lblJyuchu_no.AutoSize = True
        Me.lblJyuchu_no.BackColor = System.Drawing.SystemColors.Control
        Me.lblJyuchu_no.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblJyuchu_no.GuideText = Nothing
        Me.lblJyuchu_no.Location = New System.Drawing.Point(280, 24)
        Me.lblJyuchu_no.Name = "lblJyuchu_no"
        Me.lblJyuchu_no.Size = New System.Drawing.Size(53, 12)
        Me.lblJyuchu_no.TabIndex = 79
        Me.lblJyuchu_no.Tag = "jyuchu_no"
        Me.lblJyuchu_no.Text = "受注番号"
        Me.lblJyuchu_no.Value = "受注番号"
        '
        'lblTyuuijikou
        '
        Me.lblTyuuijikou.AutoSize = True
        Me.lblTyuuijikou.BackColor = System.Drawing.SystemColors.Control
        Me.lblTyuuijikou.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblTyuuijikou.GuideText = Nothing
        Me.lblTyuuijikou.Location = New System.Drawing.Point(486, 23)
        Me.lblTyuuijikou.Name = "lblTyuuijikou"
        Me.lblTyuuijikou.Size = New System.Drawing.Size(83, 12)
        Me.lblTyuuijikou.TabIndex = 80
        Me.lblTyuuijikou.Tag = "waremono_Kbn"
        Me.lblTyuuijikou.Text = "お取扱いの注意"
        Me.lblTyuuijikou.Value = "お取扱いの注意"
        '
        'lblSize_kbn
        '
        Me.lblSize_kbn.AutoSize = True
        Me.lblSize_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblSize_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSize_kbn.GuideText = Nothing
        Me.lblSize_kbn.Location = New System.Drawing.Point(10, 45)
        Me.lblSize_kbn.Name = "lblSize_kbn"
        Me.lblSize_kbn.Size = New System.Drawing.Size(34, 12)
        Me.lblSize_kbn.TabIndex = 81
        Me.lblSize_kbn.Tag = "size_kbn"
        Me.lblSize_kbn.Text = "サイズ"
        Me.lblSize_kbn.Value = "サイズ"
        '
        'lblHorei_sbt
        '
        Me.lblHorei_sbt.AutoSize = True
        Me.lblHorei_sbt.BackColor = System.Drawing.SystemColors.Control
        Me.lblHorei_sbt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblHorei_sbt.GuideText = Nothing
        Me.lblHorei_sbt.Location = New System.Drawing.Point(237, 46)
        Me.lblHorei_sbt.Name = "lblHorei_sbt"
        Me.lblHorei_sbt.Size = New System.Drawing.Size(29, 12)
        Me.lblHorei_sbt.TabIndex = 82
        Me.lblHorei_sbt.Tag = "horei_sbt"
        Me.lblHorei_sbt.Text = "保冷"
        Me.lblHorei_sbt.Value = "保冷"
        '
        'lblOver_25kg_kbn
        '
        Me.lblOver_25kg_kbn.AutoSize = True
        Me.lblOver_25kg_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblOver_25kg_kbn.Enabled = False
        Me.lblOver_25kg_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblOver_25kg_kbn.GuideText = Nothing
        Me.lblOver_25kg_kbn.Location = New System.Drawing.Point(504, 45)
        Me.lblOver_25kg_kbn.Name = "lblOver_25kg_kbn"
        Me.lblOver_25kg_kbn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblOver_25kg_kbn.Size = New System.Drawing.Size(65, 12)
        Me.lblOver_25kg_kbn.TabIndex = 83
        Me.lblOver_25kg_kbn.Tag = "over_25kg_kbn"
        Me.lblOver_25kg_kbn.Text = "25kg超荷物"
        Me.lblOver_25kg_kbn.Value = "25kg超荷物"
        Me.lblOver_25kg_kbn.Visible = False
        '
        'chkOver_25kg_kbn
        '
        Me.chkOver_25kg_kbn.AutoSize = True
        Me.chkOver_25kg_kbn.CanCustomilze = True
        Me.chkOver_25kg_kbn.Enabled = False
        Me.chkOver_25kg_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkOver_25kg_kbn.GuideText = Nothing
        Me.chkOver_25kg_kbn.Location = New System.Drawing.Point(575, 45)
        Me.chkOver_25kg_kbn.Name = "chkOver_25kg_kbn"
        Me.chkOver_25kg_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkOver_25kg_kbn.TabIndex = 89
        Me.chkOver_25kg_kbn.UseVisualStyleBackColor = True
        Me.chkOver_25kg_kbn.Value = False
        Me.chkOver_25kg_kbn.Visible = False
        '
        'txtOrder_ymd
        '
        Me.txtOrder_ymd.BackColor = System.Drawing.Color.White
        Me.txtOrder_ymd.BgColor = System.Drawing.Color.White
        Me.txtOrder_ymd.CanCustomilze = True
        Me.txtOrder_ymd.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.DateType
        Me.txtOrder_ymd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtOrder_ymd.Format = Nothing
        Me.txtOrder_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtOrder_ymd.GuideText = Nothing
        Me.txtOrder_ymd.HighLightText = True
        Me.txtOrder_ymd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOrder_ymd.IsRequired = False
        Me.txtOrder_ymd.LinkLabelControl = Nothing
        Me.txtOrder_ymd.Location = New System.Drawing.Point(533, 42)
        Me.txtOrder_ymd.MaxLength = 8
        Me.txtOrder_ymd.Name = "txtOrder_ymd"
        Me.txtOrder_ymd.CanCustomilze = True
        Me.txtOrder_ymd.Size = New System.Drawing.Size(71, 19)
        Me.txtOrder_ymd.TabIndex = 11
        Me.txtOrder_ymd.Value = ""
        '
        'lblOrder_ymd
        '
        Me.lblOrder_ymd.AutoSize = True
        Me.lblOrder_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.lblOrder_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblOrder_ymd.GuideText = Nothing
        Me.lblOrder_ymd.Location = New System.Drawing.Point(486, 46)
        Me.lblOrder_ymd.Name = "lblOrder_ymd"
        Me.lblOrder_ymd.Size = New System.Drawing.Size(41, 12)
        Me.lblOrder_ymd.TabIndex = 95
        Me.lblOrder_ymd.Tag = "lblOrder_ymd"
        Me.lblOrder_ymd.Text = "注文日"
        Me.lblOrder_ymd.Value = "注文日"
        '
        'btnOrder_ymd
        '
        Me.btnOrder_ymd.Assembly = ""
        Me.btnOrder_ymd.CanCustomilze = True
        Me.btnOrder_ymd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOrder_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnOrder_ymd.GuideText = Nothing
        Me.btnOrder_ymd.Location = New System.Drawing.Point(610, 40)
        Me.btnOrder_ymd.Method = ""
        Me.btnOrder_ymd.Name = "btnOrder_ymd"
        Me.btnOrder_ymd.Parameter = ""
        Me.btnOrder_ymd.Size = New System.Drawing.Size(23, 23)
        Me.btnOrder_ymd.TabIndex = 12
        Me.btnOrder_ymd.TabStop = False
        Me.btnOrder_ymd.Text = "▼"
        Me.btnOrder_ymd.CanCustomilze = True
        Me.btnOrder_ymd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOrder_ymd.UseVisualStyleBackColor = True
        Me.btnOrder_ymd.Value = Nothing
        '
        'ucl420107H02P01V01_Value_07
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "商品情報"
        Me.Controls.Add(Me.txtOrder_ymd)
        Me.Controls.Add(Me.lblOrder_ymd)
        Me.Controls.Add(Me.btnOrder_ymd)
        Me.Controls.Add(Me.chkOver_25kg_kbn)
        Me.Controls.Add(Me.lblOver_25kg_kbn)
        Me.Controls.Add(Me.lblHorei_sbt)
        Me.Controls.Add(Me.lblSize_kbn)
        Me.Controls.Add(Me.lblTyuuijikou)
        Me.Controls.Add(Me.lblJyuchu_no)
        Me.Controls.Add(Me.lblShohin_nm)
        Me.Controls.Add(Me.PnlHorei_sbt)
        Me.Controls.Add(Me.cmbSize_kbn)
        Me.Controls.Add(Me.chkNamamono_Kbn)
        Me.Controls.Add(Me.chkShitadumi_Ng_Kbn)
        Me.Controls.Add(Me.chkWaremono_Kbn)
        Me.Controls.Add(Me.chkSakasama_Ng_Kbn)
        Me.Controls.Add(Me.chkBinrui_Kbn)
        Me.Controls.Add(Me.txtJyuchu_no)
        Me.Controls.Add(Me.btnShohin_nm)
        Me.Controls.Add(Me.txtShohin_nm)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_07"
        Me.Size = New System.Drawing.Size(992, 68)
        Me.Tag = "grp_shohin"
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.txtShohin_nm, 0)
        Me.Controls.SetChildIndex(Me.btnShohin_nm, 0)
        Me.Controls.SetChildIndex(Me.txtJyuchu_no, 0)
        Me.Controls.SetChildIndex(Me.chkBinrui_Kbn, 0)
        Me.Controls.SetChildIndex(Me.chkSakasama_Ng_Kbn, 0)
        Me.Controls.SetChildIndex(Me.chkWaremono_Kbn, 0)
        Me.Controls.SetChildIndex(Me.chkShitadumi_Ng_Kbn, 0)
        Me.Controls.SetChildIndex(Me.chkNamamono_Kbn, 0)
        Me.Controls.SetChildIndex(Me.cmbSize_kbn, 0)
        Me.Controls.SetChildIndex(Me.PnlHorei_sbt, 0)
        Me.Controls.SetChildIndex(Me.lblShohin_nm, 0)
        Me.Controls.SetChildIndex(Me.lblJyuchu_no, 0)
        Me.Controls.SetChildIndex(Me.lblTyuuijikou, 0)
        Me.Controls.SetChildIndex(Me.lblSize_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblHorei_sbt, 0)
        Me.Controls.SetChildIndex(Me.lblOver_25kg_kbn, 0)
        Me.Controls.SetChildIndex(Me.chkOver_25kg_kbn, 0)
        Me.Controls.SetChildIndex(Me.btnOrder_ymd, 0)
        Me.Controls.SetChildIndex(Me.lblOrder_ymd, 0)
        Me.Controls.SetChildIndex(Me.txtOrder_ymd, 0)
        CType(Me.btnShohin_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShohin_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuchu_no, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlHorei_sbt.ResumeLayout(False)
        Me.PnlHorei_sbt.PerformLayout()
        CType(Me.lblShohin_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblJyuchu_no, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTyuuijikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSize_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHorei_sbt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOver_25kg_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrder_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOrder_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOrder_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnShohin_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtShohin_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtJyuchu_no As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents chkNamamono_Kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkShitadumi_Ng_Kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkWaremono_Kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkSakasama_Ng_Kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkBinrui_Kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents cmbSize_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents PnlHorei_sbt As System.Windows.Forms.Panel
    Friend WithEvents rdoHorei_sbt2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoHorei_sbt1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoHorei_sbt0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lblShohin_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblJyuchu_no As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTyuuijikou As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSize_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblHorei_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblOver_25kg_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents chkOver_25kg_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents txtOrder_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents lblOrder_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnOrder_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton

End Class
