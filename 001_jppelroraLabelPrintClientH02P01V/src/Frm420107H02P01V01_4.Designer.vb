Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Partial Class Frm420107H02P01V01_4
    Inherits BaseEntryForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.lblUserNM = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CollapsePanel1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel
        Me.Ucl420107H02P01V01_Value_01_021 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_01_02
        Me.Ucl420107H02P01V01_Value_02_031 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_02_03
        Me.Ucl420107H02P01V01_Value_031 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_03
        Me.Ucl420107H02P01V01_Value_141 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_14
        Me.Ucl420107H02P01V01_Value_041 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_04_02
        Me.Ucl420107H02P01V01_Value_05_031 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_05_03
        Me.Ucl420107H02P01V01_Value_061 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_06
        Me.Ucl420107H02P01V01_Value_151 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_15
        Me.Ucl420107H02P01V01_Value_07_031 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_07_03
        Me.Ucl420107H02P01V01_Value_08_021 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_08_02
        Me.Ucl420107H02P01V01_Value_09_011 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_09_01
        Me.Ucl420107H02P01V01_Value_161 = New jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_16
        Me.btnClear = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnNext = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnPrevious = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnContinuous = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnSubmit = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.lblLogin_user_id = New System.Windows.Forms.Label
        Me.BtnModeChange = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.cmbTemplate = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.chkDefault = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.BtnTplClr = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.BtnTplSet = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.PanelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx
        Me.CollapsePanel1.SuspendLayout()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrevious, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnContinuous, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnModeChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnTplClr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnTplSet, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_01_021)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_02_031)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_031)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_141)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_041)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_05_031)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_061)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_151)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_07_031)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_08_021)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_09_011)
        Me.CollapsePanel1.Controls.Add(Me.Ucl420107H02P01V01_Value_161)
        Me.CollapsePanel1.Location = New System.Drawing.Point(9, 61)
        Me.CollapsePanel1.Name = "CollapsePanel1"
        Me.CollapsePanel1.Size = New System.Drawing.Size(1001, 596)
        Me.CollapsePanel1.TabIndex = 0
        '
        'Ucl420107H02P01V01_Value_01_021
        '
        Me.Ucl420107H02P01V01_Value_01_021.Caption = "管理情報"
        Me.Ucl420107H02P01V01_Value_01_021.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_01_021.Location = New System.Drawing.Point(2, 3)
        Me.Ucl420107H02P01V01_Value_01_021.Name = "Ucl420107H02P01V01_Value_01_021"
        Me.Ucl420107H02P01V01_Value_01_021.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_01_021.Size = New System.Drawing.Size(980, 73)
        Me.Ucl420107H02P01V01_Value_01_021.TabIndex = 0
        Me.Ucl420107H02P01V01_Value_01_021.Tag = "grp_kanri"
        '
        'Ucl420107H02P01V01_Value_02_031
        '
        Me.Ucl420107H02P01V01_Value_02_031.Caption = "種別"
        Me.Ucl420107H02P01V01_Value_02_031.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_02_031.Location = New System.Drawing.Point(2, 76)
        Me.Ucl420107H02P01V01_Value_02_031.Name = "Ucl420107H02P01V01_Value_02_031"
        Me.Ucl420107H02P01V01_Value_02_031.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_02_031.Size = New System.Drawing.Size(980, 75)
        Me.Ucl420107H02P01V01_Value_02_031.TabIndex = 1
        Me.Ucl420107H02P01V01_Value_02_031.Tag = "grp_yubin_sbt"
        '
        'Ucl420107H02P01V01_Value_031
        '
        Me.Ucl420107H02P01V01_Value_031.Caption = "代引情報"
        Me.Ucl420107H02P01V01_Value_031.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_031.Location = New System.Drawing.Point(2, 151)
        Me.Ucl420107H02P01V01_Value_031.Name = "Ucl420107H02P01V01_Value_031"
        Me.Ucl420107H02P01V01_Value_031.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_031.Size = New System.Drawing.Size(980, 62)
        Me.Ucl420107H02P01V01_Value_031.TabIndex = 2
        Me.Ucl420107H02P01V01_Value_031.Tag = "grp_daibiki"
        '
        'Ucl420107H02P01V01_Value_141
        '
        Me.Ucl420107H02P01V01_Value_141.Caption = "お届け先グループ"
        Me.Ucl420107H02P01V01_Value_141.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_141.Location = New System.Drawing.Point(2, 213)
        Me.Ucl420107H02P01V01_Value_141.Name = "Ucl420107H02P01V01_Value_141"
        Me.Ucl420107H02P01V01_Value_141.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_141.Size = New System.Drawing.Size(980, 48)
        Me.Ucl420107H02P01V01_Value_141.TabIndex = 3
        Me.Ucl420107H02P01V01_Value_141.Tag = "grp_todoke_group"
        '
        'Ucl420107H02P01V01_Value_041
        '
        Me.Ucl420107H02P01V01_Value_041.Caption = "お届け先"
        Me.Ucl420107H02P01V01_Value_041.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_041.Location = New System.Drawing.Point(2, 261)
        Me.Ucl420107H02P01V01_Value_041.Name = "Ucl420107H02P01V01_Value_041"
        Me.Ucl420107H02P01V01_Value_041.Parallel_ID = 1
        Me.Ucl420107H02P01V01_Value_041.Size = New System.Drawing.Size(493, 297)
        Me.Ucl420107H02P01V01_Value_041.TabIndex = 4
        Me.Ucl420107H02P01V01_Value_041.Tag = "grp_todoke"
        '
        'Ucl420107H02P01V01_Value_05_031
        '
        Me.Ucl420107H02P01V01_Value_05_031.Caption = "ご依頼主"
        Me.Ucl420107H02P01V01_Value_05_031.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_05_031.Location = New System.Drawing.Point(499, 261)
        Me.Ucl420107H02P01V01_Value_05_031.Name = "Ucl420107H02P01V01_Value_05_031"
        Me.Ucl420107H02P01V01_Value_05_031.Parallel_ID = 1
        Me.Ucl420107H02P01V01_Value_05_031.Size = New System.Drawing.Size(483, 297)
        Me.Ucl420107H02P01V01_Value_05_031.TabIndex = 5
        Me.Ucl420107H02P01V01_Value_05_031.Tag = "grp_goirai"
        '
        'Ucl420107H02P01V01_Value_061
        '
        Me.Ucl420107H02P01V01_Value_061.Caption = "記事"
        Me.Ucl420107H02P01V01_Value_061.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_061.Location = New System.Drawing.Point(2, 558)
        Me.Ucl420107H02P01V01_Value_061.Name = "Ucl420107H02P01V01_Value_061"
        Me.Ucl420107H02P01V01_Value_061.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_061.Size = New System.Drawing.Size(980, 46)
        Me.Ucl420107H02P01V01_Value_061.TabIndex = 6
        Me.Ucl420107H02P01V01_Value_061.Tag = "grp_kiji"
        '
        'Ucl420107H02P01V01_Value_151
        '
        Me.Ucl420107H02P01V01_Value_151.Caption = "セット商品情報"
        Me.Ucl420107H02P01V01_Value_151.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_151.Location = New System.Drawing.Point(2, 604)
        Me.Ucl420107H02P01V01_Value_151.Name = "Ucl420107H02P01V01_Value_151"
        Me.Ucl420107H02P01V01_Value_151.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_151.Size = New System.Drawing.Size(980, 52)
        Me.Ucl420107H02P01V01_Value_151.TabIndex = 7
        Me.Ucl420107H02P01V01_Value_151.Tag = "grp_set_shohin"
        '
        'Ucl420107H02P01V01_Value_07_031
        '
        Me.Ucl420107H02P01V01_Value_07_031.Caption = "商品情報"
        Me.Ucl420107H02P01V01_Value_07_031.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_07_031.Location = New System.Drawing.Point(2, 656)
        Me.Ucl420107H02P01V01_Value_07_031.Name = "Ucl420107H02P01V01_Value_07_031"
        Me.Ucl420107H02P01V01_Value_07_031.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_07_031.Size = New System.Drawing.Size(980, 48)
        Me.Ucl420107H02P01V01_Value_07_031.TabIndex = 8
        Me.Ucl420107H02P01V01_Value_07_031.Tag = "grp_shohin"
        '
        'Ucl420107H02P01V01_Value_08_021
        '
        Me.Ucl420107H02P01V01_Value_08_021.Caption = "速達／配達指定"
        Me.Ucl420107H02P01V01_Value_08_021.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_08_021.Location = New System.Drawing.Point(2, 704)
        Me.Ucl420107H02P01V01_Value_08_021.Name = "Ucl420107H02P01V01_Value_08_021"
        Me.Ucl420107H02P01V01_Value_08_021.Parallel_ID = 2
        Me.Ucl420107H02P01V01_Value_08_021.Size = New System.Drawing.Size(496, 95)
        Me.Ucl420107H02P01V01_Value_08_021.TabIndex = 9
        Me.Ucl420107H02P01V01_Value_08_021.Tag = "grp_haitatsushitei"
        '
        'Ucl420107H02P01V01_Value_09_011
        '
        Me.Ucl420107H02P01V01_Value_09_011.Caption = "料金／運賃情報"
        Me.Ucl420107H02P01V01_Value_09_011.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_09_011.Location = New System.Drawing.Point(502, 704)
        Me.Ucl420107H02P01V01_Value_09_011.Name = "Ucl420107H02P01V01_Value_09_011"
        Me.Ucl420107H02P01V01_Value_09_011.Parallel_ID = 2
        Me.Ucl420107H02P01V01_Value_09_011.Size = New System.Drawing.Size(480, 95)
        Me.Ucl420107H02P01V01_Value_09_011.TabIndex = 11
        Me.Ucl420107H02P01V01_Value_09_011.Tag = "grp_unchin"
        Me.Ucl420107H02P01V01_Value_09_011.TabStop = False
        '
        'Ucl420107H02P01V01_Value_161
        '
        Me.Ucl420107H02P01V01_Value_161.Caption = "フリー項目"
        Me.Ucl420107H02P01V01_Value_161.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Ucl420107H02P01V01_Value_161.Location = New System.Drawing.Point(2, 800)
        Me.Ucl420107H02P01V01_Value_161.Name = "Ucl420107H02P01V01_Value_161"
        Me.Ucl420107H02P01V01_Value_161.Parallel_ID = 0
        Me.Ucl420107H02P01V01_Value_161.Size = New System.Drawing.Size(980, 151)
        Me.Ucl420107H02P01V01_Value_161.TabIndex = 10
        Me.Ucl420107H02P01V01_Value_161.Tag = "grp_free"
        '
        'btnClear
        '
        Me.btnClear.Assembly = ""
        Me.btnClear.CanCustomilze = True
        Me.btnClear.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.btnClear.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
        Me.btnClear.GuideText = Nothing
        Me.btnClear.Location = New System.Drawing.Point(75, 660)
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
        Me.btnNext.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
        Me.btnNext.GuideText = Nothing
        Me.btnNext.Location = New System.Drawing.Point(516, 660)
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
        Me.btnCancel.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(7, 660)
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
        Me.btnPrevious.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
        Me.btnPrevious.GuideText = Nothing
        Me.btnPrevious.Location = New System.Drawing.Point(448, 660)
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
        Me.btnContinuous.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
        Me.btnContinuous.GuideText = Nothing
        Me.btnContinuous.Location = New System.Drawing.Point(777, 658)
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
        Me.btnSubmit.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
        Me.btnSubmit.GuideText = Nothing
        Me.btnSubmit.Location = New System.Drawing.Point(896, 658)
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
        Me.lblLogin_user_id.TabIndex = 97
        Me.lblLogin_user_id.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        '
        'BtnModeChange
        '
        Me.BtnModeChange.Assembly = ""
        Me.BtnModeChange.CanCustomilze = True
        Me.BtnModeChange.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnModeChange.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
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
        'cmbTemplate
        '
        Me.cmbTemplate.BackColor = System.Drawing.Color.White
        Me.cmbTemplate.BgColor = System.Drawing.Color.White
        Me.cmbTemplate.CanCustomilze = True
        Me.cmbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplate.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbTemplate.FormattingEnabled = True
        Me.cmbTemplate.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.A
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
        'chkDefault
        '
        Me.chkDefault.AutoSize = True
        Me.chkDefault.CanCustomilze = True
        Me.chkDefault.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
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
        'BtnTplClr
        '
        Me.BtnTplClr.Assembly = ""
        Me.BtnTplClr.CanCustomilze = True
        Me.BtnTplClr.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTplClr.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
        Me.BtnTplClr.GuideText = Nothing
        Me.BtnTplClr.Location = New System.Drawing.Point(864, 35)
        Me.BtnTplClr.Method = ""
        Me.BtnTplClr.Name = "BtnTplClr"
        Me.BtnTplClr.Parameter = ""
        Me.BtnTplClr.Size = New System.Drawing.Size(54, 22)
        Me.BtnTplClr.TabIndex = 104
        Me.BtnTplClr.TabStop = False
        Me.BtnTplClr.Text = "解除"
        Me.BtnTplClr.UseVisualStyleBackColor = True
        Me.BtnTplClr.Value = Nothing
        '
        'BtnTplSet
        '
        Me.BtnTplSet.Assembly = ""
        Me.BtnTplSet.CanCustomilze = True
        Me.BtnTplSet.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTplSet.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.F
        Me.BtnTplSet.GuideText = Nothing
        Me.BtnTplSet.Location = New System.Drawing.Point(810, 35)
        Me.BtnTplSet.Method = ""
        Me.BtnTplSet.Name = "BtnTplSet"
        Me.BtnTplSet.Parameter = ""
        Me.BtnTplSet.Size = New System.Drawing.Size(54, 22)
        Me.BtnTplSet.TabIndex = 103
        Me.BtnTplSet.TabStop = False
        Me.BtnTplSet.Text = "設定"
        Me.BtnTplSet.UseVisualStyleBackColor = True
        Me.BtnTplSet.Value = Nothing
        '
        'PanelEx1
        '
        Me.PanelEx1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelEx1.Location = New System.Drawing.Point(553, 27)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(369, 35)
        Me.PanelEx1.TabIndex = 106
        '
        'Frm420107H02P01V01_4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 689)
        Me.Controls.Add(Me.BtnTplClr)
        Me.Controls.Add(Me.BtnTplSet)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.BtnModeChange)
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.lblLogin_user_id)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnContinuous)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.lblUserNM)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.CollapsePanel1)
        Me.Name = "Frm420107H02P01V01_4"
        Me.Text = "発送予定データ編集（郵便）"
        Me.Controls.SetChildIndex(Me.CollapsePanel1, 0)
        Me.Controls.SetChildIndex(Me.PanelEx1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblUserNM, 0)
        Me.Controls.SetChildIndex(Me.btnSubmit, 0)
        Me.Controls.SetChildIndex(Me.btnContinuous, 0)
        Me.Controls.SetChildIndex(Me.btnPrevious, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.btnNext, 0)
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.lblLogin_user_id, 0)
        Me.Controls.SetChildIndex(Me.cmbTemplate, 0)
        Me.Controls.SetChildIndex(Me.BtnModeChange, 0)
        Me.Controls.SetChildIndex(Me.chkDefault, 0)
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
        CType(Me.BtnTplClr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnTplSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
