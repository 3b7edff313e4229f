Partial Class Frm420107H02P01V01_3
    Inherits BaseEntryForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblUserNM = New System.Windows.Forms.Label
        Me.cmbTemplate = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.CollapsePanel1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel
        Me.Ucl420107H02P01V01_Value_01_011 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_01_01
        Me.Ucl420107H02P01V01_Value_02_021 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_02_02
        Me.Ucl420107H02P01V01_Value_031 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_03
        Me.Ucl420107H02P01V01_Value_131 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_13
        Me.Ucl420107H02P01V01_Value_141 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_14
        Me.Ucl420107H02P01V01_Value_041 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_04
        Me.Ucl420107H02P01V01_Value_051 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_05
        Me.Ucl420107H02P01V01_Value_061 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_06
        Me.Ucl420107H02P01V01_Value_151 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_15
        Me.Ucl420107H02P01V01_Value_07_021 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_07_02
        Me.Ucl420107H02P01V01_Value_171 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_17
        Me.Ucl420107H02P01V01_Value_081 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_08
        Me.Ucl420107H02P01V01_Value_091 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_09
        Me.Ucl420107H02P01V01_Value_161 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_16
        Me.btnClear = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnNext = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnPrevious = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnContinuous = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnSubmit = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.lblLogin_user_id = New System.Windows.Forms.Label
        Me.BtnModeChange = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.chkDefault = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.BtnTplSet = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.BtnTplClr = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.PanelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx
        Me.CollapsePanel1.SuspendLayout()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrevious, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnContinuous, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnModeChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnTplSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnTplClr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUserNM
        '
        Me.lblUserNM.AutoSize = True
        Me.lblUserNM.Location = New System.Drawing.Point(18, 39)
        Me.lblUserNM.Name = "lblUserNM"
        Me.lblUserNM.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblUserNM.Size = New System.Drawing.Size(54, 15)
        Me.lblUserNM.TabIndex = 21
        Me.lblUserNM.Text = "ユーザー："
        '
        'cmbTemplate
        '
        Me.cmbTemplate.BackColor = System.Drawing.Color.White
        Me.cmbTemplate.BgColor = System.Drawing.Color.White
        Me.cmbTemplate.CanCustomilze = True
        Me.cmbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplate.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbTemplate.FormattingEnabled = True
        Me.cmbTemplate.Group = CType(1, Short)
        Me.cmbTemplate.GuideText = Nothing
        Me.cmbTemplate.IsRequired = False
        Me.cmbTemplate.KBN_NAME = Nothing
        Me.cmbTemplate.Location = New System.Drawing.Point(558, 36)
        Me.cmbTemplate.MaxLength = 100
        Me.cmbTemplate.Name = "cmbTemplate"
        Me.cmbTemplate.Size = New System.Drawing.Size(250, 20)
        Me.cmbTemplate.TabIndex = 1
        Me.cmbTemplate.Value = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(561, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(62, 15)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "テンプレート"
        '
        'CollapsePanel1
        '
        Me.CollapsePanel1.AutoScroll = True
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_01_011)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_02_021)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_031)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_131)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_141)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_041)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_051)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_061)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_151)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_07_021)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_171)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_081)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_091)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_161)
        Me.CollapsePanel1.Location = New System.Drawing.Point(9, 61)
        Me.CollapsePanel1.Name = "CollapsePanel1"
        Me.CollapsePanel1.Size = New System.Drawing.Size(1001, 596)
        Me.CollapsePanel1.TabIndex = 0
        '
        'Ucl420107H02P01V01_Value_01_011
        '
        Me.Ucl420107H02P01V01_Value_01_011.Caption = "管理情報"
        Me.Ucl420107H02P01V01_Value_01_011.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_01_011.Location = New System.Drawing.Point(2, 3)
        Me.Ucl420107H02P01V01_Value_01_011.Name = "Ucl420107H02P01V01_Value_01_011"
        Me.Ucl420107H02P01V01_Value_01_011.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_01_011.Size = New System.Drawing.Size(980, 73)
        Me.Ucl420107H02P01V01_Value_01_011.TabIndex = 0
        Me.Ucl420107H02P01V01_Value_01_011.Tag = "grp_kanri"
        '
        'Ucl420107H02P01V01_Value_02_021
        '
        Me.Ucl420107H02P01V01_Value_02_021.Caption = "種別"
        Me.Ucl420107H02P01V01_Value_02_021.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_02_021.Location = New System.Drawing.Point(2, 76)
        Me.Ucl420107H02P01V01_Value_02_021.Name = "Ucl420107H02P01V01_Value_02_021"
        Me.Ucl420107H02P01V01_Value_02_021.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_02_021.Size = New System.Drawing.Size(980, 50)
        Me.Ucl420107H02P01V01_Value_02_021.TabIndex = 1
        Me.Ucl420107H02P01V01_Value_02_021.Tag = "grp_yubin_sbt"
        '
        'Ucl420107H02P01V01_Value_031
        '
        Me.Ucl420107H02P01V01_Value_031.Caption = "代引情報"
        Me.Ucl420107H02P01V01_Value_031.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_031.Location = New System.Drawing.Point(2, 130)
        Me.Ucl420107H02P01V01_Value_031.Name = "Ucl420107H02P01V01_Value_031"
        Me.Ucl420107H02P01V01_Value_031.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_031.Size = New System.Drawing.Size(980, 61)
        Me.Ucl420107H02P01V01_Value_031.TabIndex = 2
        Me.Ucl420107H02P01V01_Value_031.Tag = "grp_daibiki"
        '
        'Ucl420107H02P01V01_Value_131
        '
        Me.Ucl420107H02P01V01_Value_131.Caption = "空港・ゴルフ・スキー"
        Me.Ucl420107H02P01V01_Value_131.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_131.Location = New System.Drawing.Point(2, 195)
        Me.Ucl420107H02P01V01_Value_131.Name = "Ucl420107H02P01V01_Value_131"
        Me.Ucl420107H02P01V01_Value_131.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_131.Size = New System.Drawing.Size(980, 81)
        Me.Ucl420107H02P01V01_Value_131.TabIndex = 3
        Me.Ucl420107H02P01V01_Value_131.Tag = "grp_leisure"
        '
        'Ucl420107H02P01V01_Value_141
        '
        Me.Ucl420107H02P01V01_Value_141.Caption = "お届け先グループ"
        Me.Ucl420107H02P01V01_Value_141.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_141.Location = New System.Drawing.Point(2, 279)
        Me.Ucl420107H02P01V01_Value_141.Name = "Ucl420107H02P01V01_Value_141"
        Me.Ucl420107H02P01V01_Value_141.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_141.Size = New System.Drawing.Size(980, 47)
        Me.Ucl420107H02P01V01_Value_141.TabIndex = 4
        Me.Ucl420107H02P01V01_Value_141.Tag = "grp_todoke_group"
        '
        'Ucl420107H02P01V01_Value_041
        '
        Me.Ucl420107H02P01V01_Value_041.Caption = "お届け先"
        Me.Ucl420107H02P01V01_Value_041.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_041.Location = New System.Drawing.Point(2, 327)
        Me.Ucl420107H02P01V01_Value_041.Name = "Ucl420107H02P01V01_Value_041"
        Me.Ucl420107H02P01V01_Value_041.Parallel_ID = 1
        Me.Ucl420107H02P01V01_Value_041.Size = New System.Drawing.Size(493, 296)
        Me.Ucl420107H02P01V01_Value_041.TabIndex = 5
        Me.Ucl420107H02P01V01_Value_041.Tag = "grp_todoke"
        '
        'Ucl420107H02P01V01_Value_051
        '
        Me.Ucl420107H02P01V01_Value_051.Caption = "ご依頼主"
        Me.Ucl420107H02P01V01_Value_051.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_051.Location = New System.Drawing.Point(499, 327)
        Me.Ucl420107H02P01V01_Value_051.Name = "Ucl420107H02P01V01_Value_051"
        Me.Ucl420107H02P01V01_Value_051.Parallel_ID = 1
        Me.Ucl420107H02P01V01_Value_051.Size = New System.Drawing.Size(483, 296)
        Me.Ucl420107H02P01V01_Value_051.TabIndex = 6
        Me.Ucl420107H02P01V01_Value_051.Tag = "grp_goirai"
        '
        'Ucl420107H02P01V01_Value_061
        '
        Me.Ucl420107H02P01V01_Value_061.Caption = "記事"
        Me.Ucl420107H02P01V01_Value_061.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_061.Location = New System.Drawing.Point(2, 625)
        Me.Ucl420107H02P01V01_Value_061.Name = "Ucl420107H02P01V01_Value_061"
        Me.Ucl420107H02P01V01_Value_061.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_061.Size = New System.Drawing.Size(980, 45)
        Me.Ucl420107H02P01V01_Value_061.TabIndex = 7
        Me.Ucl420107H02P01V01_Value_061.Tag = "grp_kiji"
        '
        'Ucl420107H02P01V01_Value_151
        '
        Me.Ucl420107H02P01V01_Value_151.Caption = "セット商品情報"
        Me.Ucl420107H02P01V01_Value_151.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_151.Location = New System.Drawing.Point(2, 675)
        Me.Ucl420107H02P01V01_Value_151.Name = "Ucl420107H02P01V01_Value_151"
        Me.Ucl420107H02P01V01_Value_151.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_151.Size = New System.Drawing.Size(980, 51)
        Me.Ucl420107H02P01V01_Value_151.TabIndex = 8
        Me.Ucl420107H02P01V01_Value_151.Tag = "grp_set_shohin"
        '
        'Ucl420107H02P01V01_Value_07_021
        '
        Me.Ucl420107H02P01V01_Value_07_021.Caption = "商品情報"
        Me.Ucl420107H02P01V01_Value_07_021.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_07_021.Location = New System.Drawing.Point(2, 729)
        Me.Ucl420107H02P01V01_Value_07_021.Name = "Ucl420107H02P01V01_Value_07_021"
        Me.Ucl420107H02P01V01_Value_07_021.Parallel_ID = 2
        Me.Ucl420107H02P01V01_Value_07_021.Size = New System.Drawing.Size(358, 206)
        Me.Ucl420107H02P01V01_Value_07_021.TabIndex = 9
        Me.Ucl420107H02P01V01_Value_07_021.Tag = "grp_shohin"
        '
        'Ucl420107H02P01V01_Value_171
        '
        Me.Ucl420107H02P01V01_Value_171.Caption = "明細"
        Me.Ucl420107H02P01V01_Value_171.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_171.Location = New System.Drawing.Point(372, 729)
        Me.Ucl420107H02P01V01_Value_171.Name = "Ucl420107H02P01V01_Value_171"
        Me.Ucl420107H02P01V01_Value_171.Parallel_ID = 2
        Me.Ucl420107H02P01V01_Value_171.Size = New System.Drawing.Size(610, 206)
        Me.Ucl420107H02P01V01_Value_171.TabIndex = 10
        Me.Ucl420107H02P01V01_Value_171.Tag = "grp_body"
        '
        'Ucl420107H02P01V01_Value_081
        '
        Me.Ucl420107H02P01V01_Value_081.Caption = "配達指定"
        Me.Ucl420107H02P01V01_Value_081.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_081.Location = New System.Drawing.Point(2, 939)
        Me.Ucl420107H02P01V01_Value_081.Name = "Ucl420107H02P01V01_Value_081"
        Me.Ucl420107H02P01V01_Value_081.Parallel_ID = 3
        Me.Ucl420107H02P01V01_Value_081.Size = New System.Drawing.Size(496, 93)
        Me.Ucl420107H02P01V01_Value_081.TabIndex = 11
        Me.Ucl420107H02P01V01_Value_081.Tag = "grp_haitatsushitei"
        '
        'Ucl420107H02P01V01_Value_091
        '
        Me.Ucl420107H02P01V01_Value_091.Caption = "料金／運賃情報"
        Me.Ucl420107H02P01V01_Value_091.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_091.Location = New System.Drawing.Point(502, 939)
        Me.Ucl420107H02P01V01_Value_091.Name = "Ucl420107H02P01V01_Value_091"
        Me.Ucl420107H02P01V01_Value_091.Parallel_ID = 3
        Me.Ucl420107H02P01V01_Value_091.Size = New System.Drawing.Size(480, 93)
        Me.Ucl420107H02P01V01_Value_091.TabIndex = 12
        Me.Ucl420107H02P01V01_Value_091.Tag = "grp_unchin"
        '
        'Ucl420107H02P01V01_Value_161
        '
        Me.Ucl420107H02P01V01_Value_161.Caption = "フリー項目"
        Me.Ucl420107H02P01V01_Value_161.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_161.Location = New System.Drawing.Point(2, 1033)
        Me.Ucl420107H02P01V01_Value_161.Name = "Ucl420107H02P01V01_Value_161"
        Me.Ucl420107H02P01V01_Value_161.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_161.Size = New System.Drawing.Size(980, 151)
        Me.Ucl420107H02P01V01_Value_161.TabIndex = 13
        Me.Ucl420107H02P01V01_Value_161.Tag = "grp_free"
        '
        'btnClear
        '
        Me.btnClear.Assembly = ""
        Me.btnClear.CanCustomilze = True
        Me.btnClear.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.btnClear.Group = CType(0, Short)
        Me.btnClear.GuideText = Nothing
        Me.btnClear.Location = New System.Drawing.Point(75, 665)
        Me.btnClear.Method = ""
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Parameter = ""
        Me.btnClear.Size = New System.Drawing.Size(62, 28)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Text = "やり直し"
        Me.btnClear.UseVisualStyleBackColor = True
        Me.btnClear.Value = Nothing
        '
        'btnNext
        '
        Me.btnNext.Assembly = ""
        Me.btnNext.CanCustomilze = True
        Me.btnNext.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.btnNext.Group = CType(0, Short)
        Me.btnNext.GuideText = Nothing
        Me.btnNext.Location = New System.Drawing.Point(516, 665)
        Me.btnNext.Method = ""
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Parameter = ""
        Me.btnNext.Size = New System.Drawing.Size(62, 28)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = "次へ"
        Me.btnNext.UseVisualStyleBackColor = True
        Me.btnNext.Value = Nothing
        '
        'btnCancel
        '
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.btnCancel.Group = CType(0, Short)
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(7, 665)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(62, 28)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "戻る"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'btnPrevious
        '
        Me.btnPrevious.Assembly = ""
        Me.btnPrevious.CanCustomilze = True
        Me.btnPrevious.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.btnPrevious.Group = CType(0, Short)
        Me.btnPrevious.GuideText = Nothing
        Me.btnPrevious.Location = New System.Drawing.Point(448, 665)
        Me.btnPrevious.Method = ""
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Parameter = ""
        Me.btnPrevious.Size = New System.Drawing.Size(62, 28)
        Me.btnPrevious.TabIndex = 5
        Me.btnPrevious.Text = "前へ"
        Me.btnPrevious.UseVisualStyleBackColor = True
        Me.btnPrevious.Value = Nothing
        '
        'btnContinuous
        '
        Me.btnContinuous.Assembly = ""
        Me.btnContinuous.CanCustomilze = True
        Me.btnContinuous.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.btnContinuous.Group = CType(0, Short)
        Me.btnContinuous.GuideText = Nothing
        Me.btnContinuous.Location = New System.Drawing.Point(777, 663)
        Me.btnContinuous.Method = ""
        Me.btnContinuous.Name = "btnContinuous"
        Me.btnContinuous.Parameter = ""
        Me.btnContinuous.Size = New System.Drawing.Size(113, 28)
        Me.btnContinuous.TabIndex = 7
        Me.btnContinuous.Text = "連続登録"
        Me.btnContinuous.UseVisualStyleBackColor = True
        Me.btnContinuous.Value = Nothing
        '
        'btnSubmit
        '
        Me.btnSubmit.Assembly = ""
        Me.btnSubmit.CanCustomilze = True
        Me.btnSubmit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.btnSubmit.Group = CType(0, Short)
        Me.btnSubmit.GuideText = Nothing
        Me.btnSubmit.Location = New System.Drawing.Point(896, 663)
        Me.btnSubmit.Method = ""
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Parameter = ""
        Me.btnSubmit.Size = New System.Drawing.Size(113, 28)
        Me.btnSubmit.TabIndex = 8
        Me.btnSubmit.Text = "登録"
        Me.btnSubmit.UseVisualStyleBackColor = True
        Me.btnSubmit.Value = Nothing
        '
        'lblLogin_user_id
        '
        Me.lblLogin_user_id.AutoSize = True
        Me.lblLogin_user_id.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogin_user_id.Location = New System.Drawing.Point(78, 39)
        Me.lblLogin_user_id.Name = "lblLogin_user_id"
        Me.lblLogin_user_id.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblLogin_user_id.Size = New System.Drawing.Size(323, 15)
        Me.lblLogin_user_id.TabIndex = 96
        Me.lblLogin_user_id.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        '
        'BtnModeChange
        '
        Me.BtnModeChange.Assembly = ""
        Me.BtnModeChange.CanCustomilze = True
        Me.BtnModeChange.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnModeChange.Group = CType(0, Short)
        Me.BtnModeChange.GuideText = Nothing
        Me.BtnModeChange.Location = New System.Drawing.Point(927, 31)
        Me.BtnModeChange.Method = ""
        Me.BtnModeChange.Name = "BtnModeChange"
        Me.BtnModeChange.Parameter = ""
        Me.BtnModeChange.Size = New System.Drawing.Size(82, 28)
        Me.BtnModeChange.TabIndex = 2
        Me.BtnModeChange.Text = "モード切替え"
        Me.BtnModeChange.UseVisualStyleBackColor = True
        Me.BtnModeChange.Value = Nothing
        '
        'chkDefault
        '
        Me.chkDefault.AutoSize = True
        Me.chkDefault.CanCustomilze = True
        Me.chkDefault.Group = CType(0, Short)
        Me.chkDefault.GuideText = Nothing
        Me.chkDefault.Location = New System.Drawing.Point(377, 41)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(155, 16)
        Me.chkDefault.TabIndex = 9
        Me.chkDefault.Text = "デフォルトテンプレートに設定"
        Me.chkDefault.UseVisualStyleBackColor = True
        Me.chkDefault.Value = False
        Me.chkDefault.Visible = False
        '
        'BtnTplSet
        '
        Me.BtnTplSet.Assembly = ""
        Me.BtnTplSet.CanCustomilze = True
        Me.BtnTplSet.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTplSet.Group = CType(0, Short)
        Me.BtnTplSet.GuideText = Nothing
        Me.BtnTplSet.Location = New System.Drawing.Point(810, 35)
        Me.BtnTplSet.Method = ""
        Me.BtnTplSet.Name = "BtnTplSet"
        Me.BtnTplSet.Parameter = ""
        Me.BtnTplSet.Size = New System.Drawing.Size(54, 22)
        Me.BtnTplSet.TabIndex = 2
        Me.BtnTplSet.TabStop = False
        Me.BtnTplSet.Text = "設定"
        Me.BtnTplSet.UseVisualStyleBackColor = True
        Me.BtnTplSet.Value = Nothing
        '
        'BtnTplClr
        '
        Me.BtnTplClr.Assembly = ""
        Me.BtnTplClr.CanCustomilze = True
        Me.BtnTplClr.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTplClr.Group = CType(0, Short)
        Me.BtnTplClr.GuideText = Nothing
        Me.BtnTplClr.Location = New System.Drawing.Point(864, 35)
        Me.BtnTplClr.Method = ""
        Me.BtnTplClr.Name = "BtnTplClr"
        Me.BtnTplClr.Parameter = ""
        Me.BtnTplClr.Size = New System.Drawing.Size(54, 22)
        Me.BtnTplClr.TabIndex = 2
        Me.BtnTplClr.TabStop = False
        Me.BtnTplClr.Text = "解除"
        Me.BtnTplClr.UseVisualStyleBackColor = True
        Me.BtnTplClr.Value = Nothing
        '
        'PanelEx1
        '
        Me.PanelEx1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelEx1.Location = New System.Drawing.Point(553, 26)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(369, 35)
        Me.PanelEx1.TabIndex = 106
        '
        'Frm420107H02P01V01_3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 698)
        Me.Controls.Add(Me.BtnTplClr)
        Me.Controls.Add(Me.BtnTplSet)
        Me.Controls.Add(Me.BtnModeChange)
        Me.Controls.Add(Me.lblLogin_user_id)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnContinuous)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.CollapsePanel1)
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.lblUserNM)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PanelEx1)
        Me.KeyPreview = True
        Me.Name = "Frm420107H02P01V01_3"
        Me.Text = "発送予定データ編集（ゆうパック）"
        Me.Controls.SetChildIndex(Me.PanelEx1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.chkDefault, 0)
        Me.Controls.SetChildIndex(Me.lblUserNM, 0)
        Me.Controls.SetChildIndex(Me.cmbTemplate, 0)
        Me.Controls.SetChildIndex(Me.CollapsePanel1, 0)
        Me.Controls.SetChildIndex(Me.btnSubmit, 0)
        Me.Controls.SetChildIndex(Me.btnContinuous, 0)
        Me.Controls.SetChildIndex(Me.btnPrevious, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.btnNext, 0)
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.lblLogin_user_id, 0)
        Me.Controls.SetChildIndex(Me.BtnModeChange, 0)
        Me.Controls.SetChildIndex(Me.BtnTplSet, 0)
        Me.Controls.SetChildIndex(Me.BtnTplClr, 0)
        Me.CollapsePanel1.ResumeLayout(False)
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrevious, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnContinuous, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnModeChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnTplSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnTplClr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
