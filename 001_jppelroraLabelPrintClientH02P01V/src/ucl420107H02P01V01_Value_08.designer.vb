<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_08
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
        Me.btnHaitatsushitei_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.cmbHaitatsushitei_zon_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblHaitatsushitei_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblHaitatsushitei_zon_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblTomeoki_kikan = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtHaitatsushitei_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.LabelEx2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbTomeoki_kikan = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.chkShiteibasyo_Flg = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.lblShiteibasyo_Flg = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblShiteibasyo_kibou1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbShiteibasyo_kibou1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbShiteibasyo_kibou2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblShiteibasyo_kibou2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbShiteibasyo_chime = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblShiteibasyo_chime = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        CType(Me.btnHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHaitatsushitei_zon_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTomeoki_kikan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShiteibasyo_Flg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShiteibasyo_kibou1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShiteibasyo_kibou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShiteibasyo_chime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHaitatsushitei_ymd
        '
        Me.btnHaitatsushitei_ymd.Assembly = ""
        Me.btnHaitatsushitei_ymd.CanCustomilze = True
        Me.btnHaitatsushitei_ymd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.btnHaitatsushitei_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnHaitatsushitei_ymd.GuideText = Nothing
        Me.btnHaitatsushitei_ymd.Location = New System.Drawing.Point(190, 36)
        Me.btnHaitatsushitei_ymd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnHaitatsushitei_ymd.Method = ""
        Me.btnHaitatsushitei_ymd.Name = "btnHaitatsushitei_ymd"
        Me.btnHaitatsushitei_ymd.Parameter = ""
        Me.btnHaitatsushitei_ymd.Size = New System.Drawing.Size(22, 22)
        Me.btnHaitatsushitei_ymd.TabIndex = 2
        Me.btnHaitatsushitei_ymd.TabStop = False
        Me.btnHaitatsushitei_ymd.Text = "▼"
        Me.btnHaitatsushitei_ymd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHaitatsushitei_ymd.UseVisualStyleBackColor = True
        Me.btnHaitatsushitei_ymd.Value = Nothing
        '
        'cmbHaitatsushitei_zon_kbn
        '
        Me.cmbHaitatsushitei_zon_kbn.BackColor = System.Drawing.Color.White
        Me.cmbHaitatsushitei_zon_kbn.BgColor = System.Drawing.Color.White
        Me.cmbHaitatsushitei_zon_kbn.CanCustomilze = True
        Me.cmbHaitatsushitei_zon_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHaitatsushitei_zon_kbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHaitatsushitei_zon_kbn.FormattingEnabled = True
        Me.cmbHaitatsushitei_zon_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbHaitatsushitei_zon_kbn.GuideText = Nothing
        Me.cmbHaitatsushitei_zon_kbn.IsRequired = False
        Me.cmbHaitatsushitei_zon_kbn.KBN_NAME = "配達時間帯区分"
        Me.cmbHaitatsushitei_zon_kbn.Location = New System.Drawing.Point(379, 40)
        Me.cmbHaitatsushitei_zon_kbn.Name = "cmbHaitatsushitei_zon_kbn"
        Me.cmbHaitatsushitei_zon_kbn.Size = New System.Drawing.Size(106, 20)
        Me.cmbHaitatsushitei_zon_kbn.TabIndex = 3
        Me.cmbHaitatsushitei_zon_kbn.Value = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(3, 15)
        Me.Label2.TabIndex = 56
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(440, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(20, 15)
        Me.Label6.TabIndex = 56
        Me.Label6.Tag = "tomeoki_kikan"
        Me.Label6.Text = "日"
        '
        'lblHaitatsushitei_ymd
        '
        Me.lblHaitatsushitei_ymd.AutoSize = True
        Me.lblHaitatsushitei_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.lblHaitatsushitei_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblHaitatsushitei_ymd.GuideText = Nothing
        Me.lblHaitatsushitei_ymd.Location = New System.Drawing.Point(21, 43)
        Me.lblHaitatsushitei_ymd.Name = "lblHaitatsushitei_ymd"
        Me.lblHaitatsushitei_ymd.Size = New System.Drawing.Size(65, 12)
        Me.lblHaitatsushitei_ymd.TabIndex = 58
        Me.lblHaitatsushitei_ymd.Tag = "haitatsushitei_ymd"
        Me.lblHaitatsushitei_ymd.Text = "配達希望日"
        Me.lblHaitatsushitei_ymd.Value = "配達希望日"
        '
        'lblHaitatsushitei_zon_kbn
        '
        Me.lblHaitatsushitei_zon_kbn.AutoSize = True
        Me.lblHaitatsushitei_zon_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblHaitatsushitei_zon_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblHaitatsushitei_zon_kbn.GuideText = Nothing
        Me.lblHaitatsushitei_zon_kbn.Location = New System.Drawing.Point(286, 43)
        Me.lblHaitatsushitei_zon_kbn.Name = "lblHaitatsushitei_zon_kbn"
        Me.lblHaitatsushitei_zon_kbn.Size = New System.Drawing.Size(65, 12)
        Me.lblHaitatsushitei_zon_kbn.TabIndex = 59
        Me.lblHaitatsushitei_zon_kbn.Tag = "haitatsushitei_zon_kbn"
        Me.lblHaitatsushitei_zon_kbn.Text = "配達時間帯"
        Me.lblHaitatsushitei_zon_kbn.Value = "配達時間帯"
        '
        'lblTomeoki_kikan
        '
        Me.lblTomeoki_kikan.AutoSize = True
        Me.lblTomeoki_kikan.BackColor = System.Drawing.SystemColors.Control
        Me.lblTomeoki_kikan.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblTomeoki_kikan.GuideText = Nothing
        Me.lblTomeoki_kikan.Location = New System.Drawing.Point(286, 22)
        Me.lblTomeoki_kikan.Name = "lblTomeoki_kikan"
        Me.lblTomeoki_kikan.Size = New System.Drawing.Size(77, 12)
        Me.lblTomeoki_kikan.TabIndex = 61
        Me.lblTomeoki_kikan.Tag = "tomeoki_kikan"
        Me.lblTomeoki_kikan.Text = "不在留置期間"
        Me.lblTomeoki_kikan.Value = "不在留置期間"
        '
        'txtHaitatsushitei_ymd
        '
        Me.txtHaitatsushitei_ymd.BackColor = System.Drawing.Color.White
        Me.txtHaitatsushitei_ymd.BgColor = System.Drawing.Color.White
        Me.txtHaitatsushitei_ymd.CanCustomilze = True
        Me.txtHaitatsushitei_ymd.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.Type2
        Me.txtHaitatsushitei_ymd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHaitatsushitei_ymd.Format = Nothing
        Me.txtHaitatsushitei_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtHaitatsushitei_ymd.GuideText = Nothing
        Me.txtHaitatsushitei_ymd.HighLightText = True
        Me.txtHaitatsushitei_ymd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitatsushitei_ymd.IsRequired = False
        Me.txtHaitatsushitei_ymd.LinkLabelControl = Nothing
        Me.txtHaitatsushitei_ymd.Location = New System.Drawing.Point(114, 39)
        Me.txtHaitatsushitei_ymd.MaxLength = 8
        Me.txtHaitatsushitei_ymd.Name = "txtHaitatsushitei_ymd"
        Me.txtHaitatsushitei_ymd.Size = New System.Drawing.Size(71, 19)
        Me.txtHaitatsushitei_ymd.TabIndex = 2
        Me.txtHaitatsushitei_ymd.Value = ""
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx2.GuideText = Nothing
        Me.LabelEx2.Location = New System.Drawing.Point(89, 22)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(0, 12)
        Me.LabelEx2.TabIndex = 64
        Me.LabelEx2.Value = ""
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(8, 22)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(77, 12)
        Me.LabelEx1.TabIndex = 63
        Me.LabelEx1.Text = "送達可能日時"
        Me.LabelEx1.Value = "送達可能日時"
        '
        'cmbTomeoki_kikan
        '
        Me.cmbTomeoki_kikan.BackColor = System.Drawing.Color.White
        Me.cmbTomeoki_kikan.BgColor = System.Drawing.Color.White
        Me.cmbTomeoki_kikan.CanCustomilze = True
        Me.cmbTomeoki_kikan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTomeoki_kikan.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbTomeoki_kikan.FormattingEnabled = True
        Me.cmbTomeoki_kikan.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbTomeoki_kikan.GuideText = Nothing
        Me.cmbTomeoki_kikan.IsRequired = False
        Me.cmbTomeoki_kikan.KBN_NAME = "配達時間帯区分"
        Me.cmbTomeoki_kikan.Location = New System.Drawing.Point(379, 20)
        Me.cmbTomeoki_kikan.Name = "cmbTomeoki_kikan"
        Me.cmbTomeoki_kikan.Size = New System.Drawing.Size(53, 20)
        Me.cmbTomeoki_kikan.TabIndex = 1
        Me.cmbTomeoki_kikan.Value = ""
        '
        'chkShiteibasyo_Flg
        '
        Me.chkShiteibasyo_Flg.AutoSize = True
        Me.chkShiteibasyo_Flg.CanCustomilze = True
        Me.chkShiteibasyo_Flg.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkShiteibasyo_Flg.GuideText = Nothing
        Me.chkShiteibasyo_Flg.Location = New System.Drawing.Point(10, 65)
        Me.chkShiteibasyo_Flg.Name = "chkShiteibasyo_Flg"
        Me.chkShiteibasyo_Flg.Size = New System.Drawing.Size(15, 14)
        Me.chkShiteibasyo_Flg.TabIndex = 65
        Me.chkShiteibasyo_Flg.UseVisualStyleBackColor = True
        Me.chkShiteibasyo_Flg.Value = False
        '
        'lblShiteibasyo_Flg
        '
        Me.lblShiteibasyo_Flg.AutoSize = True
        Me.lblShiteibasyo_Flg.BackColor = System.Drawing.SystemColors.Control
        Me.lblShiteibasyo_Flg.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblShiteibasyo_Flg.GuideText = Nothing
        Me.lblShiteibasyo_Flg.Location = New System.Drawing.Point(30, 66)
        Me.lblShiteibasyo_Flg.Name = "lblShiteibasyo_Flg"
        Me.lblShiteibasyo_Flg.Size = New System.Drawing.Size(53, 12)
        Me.lblShiteibasyo_Flg.TabIndex = 89
        Me.lblShiteibasyo_Flg.Tag = "shiteibasyo_sbt"
        Me.lblShiteibasyo_Flg.Text = "指定場所"
        Me.lblShiteibasyo_Flg.Value = "指定場所"
        '
        'lblShiteibasyo_kibou1
        '
        Me.lblShiteibasyo_kibou1.AutoSize = True
        Me.lblShiteibasyo_kibou1.BackColor = System.Drawing.SystemColors.Control
        Me.lblShiteibasyo_kibou1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblShiteibasyo_kibou1.GuideText = Nothing
        Me.lblShiteibasyo_kibou1.Location = New System.Drawing.Point(96, 66)
        Me.lblShiteibasyo_kibou1.Name = "lblShiteibasyo_kibou1"
        Me.lblShiteibasyo_kibou1.Size = New System.Drawing.Size(47, 12)
        Me.lblShiteibasyo_kibou1.TabIndex = 90
        Me.lblShiteibasyo_kibou1.Tag = "shiteibasyo_sbt"
        Me.lblShiteibasyo_kibou1.Text = "第1希望"
        Me.lblShiteibasyo_kibou1.Value = "第1希望"
        '
        'cmbShiteibasyo_kibou1
        '
        Me.cmbShiteibasyo_kibou1.BackColor = System.Drawing.Color.White
        Me.cmbShiteibasyo_kibou1.BgColor = System.Drawing.Color.White
        Me.cmbShiteibasyo_kibou1.CanCustomilze = True
        Me.cmbShiteibasyo_kibou1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShiteibasyo_kibou1.DropDownWidth = 150
        Me.cmbShiteibasyo_kibou1.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbShiteibasyo_kibou1.FormattingEnabled = True
        Me.cmbShiteibasyo_kibou1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbShiteibasyo_kibou1.GuideText = Nothing
        Me.cmbShiteibasyo_kibou1.IsRequired = False
        Me.cmbShiteibasyo_kibou1.KBN_NAME = "指定場所第１希望"
        Me.cmbShiteibasyo_kibou1.Location = New System.Drawing.Point(144, 61)
        Me.cmbShiteibasyo_kibou1.Name = "cmbShiteibasyo_kibou1"
        Me.cmbShiteibasyo_kibou1.Size = New System.Drawing.Size(83, 20)
        Me.cmbShiteibasyo_kibou1.TabIndex = 91
        Me.cmbShiteibasyo_kibou1.Value = ""
        '
        'cmbShiteibasyo_kibou2
        '
        Me.cmbShiteibasyo_kibou2.BackColor = System.Drawing.Color.White
        Me.cmbShiteibasyo_kibou2.BgColor = System.Drawing.Color.White
        Me.cmbShiteibasyo_kibou2.CanCustomilze = True
        Me.cmbShiteibasyo_kibou2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShiteibasyo_kibou2.DropDownWidth = 150
        Me.cmbShiteibasyo_kibou2.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbShiteibasyo_kibou2.FormattingEnabled = True
        Me.cmbShiteibasyo_kibou2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbShiteibasyo_kibou2.GuideText = Nothing
        Me.cmbShiteibasyo_kibou2.IsRequired = False
        Me.cmbShiteibasyo_kibou2.KBN_NAME = "指定場所第１希望"
        Me.cmbShiteibasyo_kibou2.Location = New System.Drawing.Point(288, 61)
        Me.cmbShiteibasyo_kibou2.Name = "cmbShiteibasyo_kibou2"
        Me.cmbShiteibasyo_kibou2.Size = New System.Drawing.Size(83, 20)
        Me.cmbShiteibasyo_kibou2.TabIndex = 93
        Me.cmbShiteibasyo_kibou2.Value = ""
        '
        'lblShiteibasyo_kibou2
        '
        Me.lblShiteibasyo_kibou2.AutoSize = True
        Me.lblShiteibasyo_kibou2.BackColor = System.Drawing.SystemColors.Control
        Me.lblShiteibasyo_kibou2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblShiteibasyo_kibou2.GuideText = Nothing
        Me.lblShiteibasyo_kibou2.Location = New System.Drawing.Point(240, 66)
        Me.lblShiteibasyo_kibou2.Name = "lblShiteibasyo_kibou2"
        Me.lblShiteibasyo_kibou2.Size = New System.Drawing.Size(47, 12)
        Me.lblShiteibasyo_kibou2.TabIndex = 92
        Me.lblShiteibasyo_kibou2.Tag = "shiteibasyo_sbt"
        Me.lblShiteibasyo_kibou2.Text = "第2希望"
        Me.lblShiteibasyo_kibou2.Value = "第2希望"
        '
        'cmbShiteibasyo_chime
        '
        Me.cmbShiteibasyo_chime.BackColor = System.Drawing.Color.White
        Me.cmbShiteibasyo_chime.BgColor = System.Drawing.Color.White
        Me.cmbShiteibasyo_chime.CanCustomilze = True
        Me.cmbShiteibasyo_chime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShiteibasyo_chime.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbShiteibasyo_chime.FormattingEnabled = True
        Me.cmbShiteibasyo_chime.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbShiteibasyo_chime.GuideText = Nothing
        Me.cmbShiteibasyo_chime.IsRequired = False
        Me.cmbShiteibasyo_chime.KBN_NAME = "指定場所第１希望"
        Me.cmbShiteibasyo_chime.Location = New System.Drawing.Point(432, 61)
        Me.cmbShiteibasyo_chime.Name = "cmbShiteibasyo_chime"
        Me.cmbShiteibasyo_chime.Size = New System.Drawing.Size(53, 20)
        Me.cmbShiteibasyo_chime.TabIndex = 95
        Me.cmbShiteibasyo_chime.Value = ""
        '
        'lblShiteibasyo_chime
        '
        Me.lblShiteibasyo_chime.AutoSize = True
        Me.lblShiteibasyo_chime.BackColor = System.Drawing.SystemColors.Control
        Me.lblShiteibasyo_chime.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblShiteibasyo_chime.GuideText = Nothing
        Me.lblShiteibasyo_chime.Location = New System.Drawing.Point(389, 66)
        Me.lblShiteibasyo_chime.Name = "lblShiteibasyo_chime"
        Me.lblShiteibasyo_chime.Size = New System.Drawing.Size(41, 12)
        Me.lblShiteibasyo_chime.TabIndex = 94
        Me.lblShiteibasyo_chime.Tag = "shiteibasyo_sbt"
        Me.lblShiteibasyo_chime.Text = "チャイム"
        Me.lblShiteibasyo_chime.Value = "チャイム"
        '
        'ucl420107H02P01V01_Value_08
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "配達指定"
        Me.Controls.Add(Me.cmbShiteibasyo_chime)
        Me.Controls.Add(Me.lblShiteibasyo_chime)
        Me.Controls.Add(Me.cmbShiteibasyo_kibou2)
        Me.Controls.Add(Me.lblShiteibasyo_kibou2)
        Me.Controls.Add(Me.cmbShiteibasyo_kibou1)
        Me.Controls.Add(Me.lblShiteibasyo_kibou1)
        Me.Controls.Add(Me.lblShiteibasyo_Flg)
        Me.Controls.Add(Me.chkShiteibasyo_Flg)
        Me.Controls.Add(Me.cmbTomeoki_kikan)
        Me.Controls.Add(Me.LabelEx2)
        Me.Controls.Add(Me.LabelEx1)
        Me.Controls.Add(Me.txtHaitatsushitei_ymd)
        Me.Controls.Add(Me.lblTomeoki_kikan)
        Me.Controls.Add(Me.lblHaitatsushitei_zon_kbn)
        Me.Controls.Add(Me.lblHaitatsushitei_ymd)
        Me.Controls.Add(Me.cmbHaitatsushitei_zon_kbn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnHaitatsushitei_ymd)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_08"
        Me.Size = New System.Drawing.Size(496, 86)
        Me.Tag = "grp_haitatsushitei"
        Me.Controls.SetChildIndex(Me.btnHaitatsushitei_ymd, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.cmbHaitatsushitei_zon_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblHaitatsushitei_ymd, 0)
        Me.Controls.SetChildIndex(Me.lblHaitatsushitei_zon_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblTomeoki_kikan, 0)
        Me.Controls.SetChildIndex(Me.txtHaitatsushitei_ymd, 0)
        Me.Controls.SetChildIndex(Me.LabelEx1, 0)
        Me.Controls.SetChildIndex(Me.LabelEx2, 0)
        Me.Controls.SetChildIndex(Me.cmbTomeoki_kikan, 0)
        Me.Controls.SetChildIndex(Me.chkShiteibasyo_Flg, 0)
        Me.Controls.SetChildIndex(Me.lblShiteibasyo_Flg, 0)
        Me.Controls.SetChildIndex(Me.lblShiteibasyo_kibou1, 0)
        Me.Controls.SetChildIndex(Me.cmbShiteibasyo_kibou1, 0)
        Me.Controls.SetChildIndex(Me.lblShiteibasyo_kibou2, 0)
        Me.Controls.SetChildIndex(Me.cmbShiteibasyo_kibou2, 0)
        Me.Controls.SetChildIndex(Me.lblShiteibasyo_chime, 0)
        Me.Controls.SetChildIndex(Me.cmbShiteibasyo_chime, 0)
        CType(Me.btnHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHaitatsushitei_zon_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTomeoki_kikan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShiteibasyo_Flg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShiteibasyo_kibou1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShiteibasyo_kibou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShiteibasyo_chime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnHaitatsushitei_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents cmbHaitatsushitei_zon_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblHaitatsushitei_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblHaitatsushitei_zon_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTomeoki_kikan As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtHaitatsushitei_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents LabelEx2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbTomeoki_kikan As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents chkShiteibasyo_Flg As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblShiteibasyo_Flg As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblShiteibasyo_kibou1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbShiteibasyo_kibou1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbShiteibasyo_kibou2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblShiteibasyo_kibou2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbShiteibasyo_chime As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblShiteibasyo_chime As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
End Class
