<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_08_02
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows Form デザイナで必要です。
    'Windows Form デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHaitatsushitei_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.LabelEx2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkHaitatsushitei_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.txtHaitatsushitei_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.lblHaitatsushitei_zon_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblHaitatsushitei_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbHaitatsushitei_zon_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.btnHaitatsushitei_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.lblAddService = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.CmbAddService = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbShiteibasyo_chime = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblShiteibasyo_chime = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbShiteibasyo_kibou2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblShiteibasyo_kibou2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbShiteibasyo_kibou1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblShiteibasyo_kibou1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblShiteibasyo_Flg = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkShiteibasyo_Flg = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        CType(Me.lblHaitatsushitei_sbt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHaitatsushitei_zon_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAddService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShiteibasyo_chime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShiteibasyo_kibou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShiteibasyo_kibou1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShiteibasyo_Flg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHaitatsushitei_sbt
        '
        Me.lblHaitatsushitei_sbt.AutoSize = True
        Me.lblHaitatsushitei_sbt.BackColor = System.Drawing.SystemColors.Control
        Me.lblHaitatsushitei_sbt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.lblHaitatsushitei_sbt.GuideText = Nothing
        Me.lblHaitatsushitei_sbt.Location = New System.Drawing.Point(34, 23)
        Me.lblHaitatsushitei_sbt.Name = "lblHaitatsushitei_sbt"
        Me.lblHaitatsushitei_sbt.Size = New System.Drawing.Size(29, 12)
        Me.lblHaitatsushitei_sbt.TabIndex = 61
        Me.lblHaitatsushitei_sbt.Tag = "haitatsushitei_sbt"
        Me.lblHaitatsushitei_sbt.Text = "速達"
        Me.lblHaitatsushitei_sbt.Value = "速達"
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(280, 23)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(77, 12)
        Me.LabelEx1.TabIndex = 62
        Me.LabelEx1.Text = "送達可能日時"
        Me.LabelEx1.Value = "送達可能日時"
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.LabelEx2.GuideText = Nothing
        Me.LabelEx2.Location = New System.Drawing.Point(360, 23)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(41, 12)
        Me.LabelEx2.TabIndex = 62
        Me.LabelEx2.Text = " / / 時"
        Me.LabelEx2.Value = " / / 時"
        '
        'chkHaitatsushitei_sbt
        '
        Me.chkHaitatsushitei_sbt.AutoSize = True
        Me.chkHaitatsushitei_sbt.CanCustomilze = True
        Me.chkHaitatsushitei_sbt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.chkHaitatsushitei_sbt.GuideText = Nothing
        Me.chkHaitatsushitei_sbt.Location = New System.Drawing.Point(12, 23)
        Me.chkHaitatsushitei_sbt.Name = "chkHaitatsushitei_sbt"
        Me.chkHaitatsushitei_sbt.Size = New System.Drawing.Size(15, 14)
        Me.chkHaitatsushitei_sbt.TabIndex = 1
        Me.chkHaitatsushitei_sbt.UseVisualStyleBackColor = True
        Me.chkHaitatsushitei_sbt.Value = False
        '
        'txtHaitatsushitei_ymd
        '
        Me.txtHaitatsushitei_ymd.BackColor = System.Drawing.Color.White
        Me.txtHaitatsushitei_ymd.BgColor = System.Drawing.Color.White
        Me.txtHaitatsushitei_ymd.CanCustomilze = True
        Me.txtHaitatsushitei_ymd.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.yyyyMMdd
        Me.txtHaitatsushitei_ymd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHaitatsushitei_ymd.Format = Nothing
        Me.txtHaitatsushitei_ymd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.txtHaitatsushitei_ymd.GuideText = Nothing
        Me.txtHaitatsushitei_ymd.HighLightText = True
        Me.txtHaitatsushitei_ymd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitatsushitei_ymd.IsRequired = False
        Me.txtHaitatsushitei_ymd.LinkLabelControl = Nothing
        Me.txtHaitatsushitei_ymd.Location = New System.Drawing.Point(90, 45)
        Me.txtHaitatsushitei_ymd.MaxLength = 8
        Me.txtHaitatsushitei_ymd.Name = "txtHaitatsushitei_ymd"
        Me.txtHaitatsushitei_ymd.Size = New System.Drawing.Size(71, 19)
        Me.txtHaitatsushitei_ymd.TabIndex = 3
        Me.txtHaitatsushitei_ymd.Value = ""
        '
        'lblHaitatsushitei_zon_kbn
        '
        Me.lblHaitatsushitei_zon_kbn.AutoSize = True
        Me.lblHaitatsushitei_zon_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblHaitatsushitei_zon_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.lblHaitatsushitei_zon_kbn.GuideText = Nothing
        Me.lblHaitatsushitei_zon_kbn.Location = New System.Drawing.Point(280, 48)
        Me.lblHaitatsushitei_zon_kbn.Name = "lblHaitatsushitei_zon_kbn"
        Me.lblHaitatsushitei_zon_kbn.Size = New System.Drawing.Size(89, 12)
        Me.lblHaitatsushitei_zon_kbn.TabIndex = 77
        Me.lblHaitatsushitei_zon_kbn.Tag = ""
        Me.lblHaitatsushitei_zon_kbn.Text = "配達指定時間帯"
        Me.lblHaitatsushitei_zon_kbn.Value = "配達指定時間帯"
        '
        'lblHaitatsushitei_ymd
        '
        Me.lblHaitatsushitei_ymd.AutoSize = True
        Me.lblHaitatsushitei_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.lblHaitatsushitei_ymd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.lblHaitatsushitei_ymd.GuideText = Nothing
        Me.lblHaitatsushitei_ymd.Location = New System.Drawing.Point(11, 48)
        Me.lblHaitatsushitei_ymd.Name = "lblHaitatsushitei_ymd"
        Me.lblHaitatsushitei_ymd.Size = New System.Drawing.Size(65, 12)
        Me.lblHaitatsushitei_ymd.TabIndex = 76
        Me.lblHaitatsushitei_ymd.Tag = ""
        Me.lblHaitatsushitei_ymd.Text = "配達指定日"
        Me.lblHaitatsushitei_ymd.Value = "配達指定日"
        '
        'cmbHaitatsushitei_zon_kbn
        '
        Me.cmbHaitatsushitei_zon_kbn.BackColor = System.Drawing.Color.White
        Me.cmbHaitatsushitei_zon_kbn.BgColor = System.Drawing.Color.White
        Me.cmbHaitatsushitei_zon_kbn.CanCustomilze = True
        Me.cmbHaitatsushitei_zon_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHaitatsushitei_zon_kbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHaitatsushitei_zon_kbn.FormattingEnabled = True
        Me.cmbHaitatsushitei_zon_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.cmbHaitatsushitei_zon_kbn.GuideText = Nothing
        Me.cmbHaitatsushitei_zon_kbn.IsRequired = False
        Me.cmbHaitatsushitei_zon_kbn.KBN_NAME = "配達時間帯区分（郵便）"
        Me.cmbHaitatsushitei_zon_kbn.Location = New System.Drawing.Point(374, 44)
        Me.cmbHaitatsushitei_zon_kbn.Name = "cmbHaitatsushitei_zon_kbn"
        Me.cmbHaitatsushitei_zon_kbn.Size = New System.Drawing.Size(106, 20)
        Me.cmbHaitatsushitei_zon_kbn.TabIndex = 5
        Me.cmbHaitatsushitei_zon_kbn.Value = ""
        '
        'btnHaitatsushitei_ymd
        '
        Me.btnHaitatsushitei_ymd.Assembly = ""
        Me.btnHaitatsushitei_ymd.CanCustomilze = True
        Me.btnHaitatsushitei_ymd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.btnHaitatsushitei_ymd.GuideText = Nothing
        Me.btnHaitatsushitei_ymd.Location = New System.Drawing.Point(167, 44)
        Me.btnHaitatsushitei_ymd.Method = ""
        Me.btnHaitatsushitei_ymd.Name = "btnHaitatsushitei_ymd"
        Me.btnHaitatsushitei_ymd.Parameter = ""
        Me.btnHaitatsushitei_ymd.Size = New System.Drawing.Size(22, 22)
        Me.btnHaitatsushitei_ymd.TabIndex = 4
        Me.btnHaitatsushitei_ymd.TabStop = False
        Me.btnHaitatsushitei_ymd.Text = "▼"
        Me.btnHaitatsushitei_ymd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHaitatsushitei_ymd.UseVisualStyleBackColor = True
        Me.btnHaitatsushitei_ymd.Value = Nothing
        '
        'lblAddService
        '
        Me.lblAddService.AutoSize = True
        Me.lblAddService.BackColor = System.Drawing.SystemColors.Control
        Me.lblAddService.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.lblAddService.GuideText = Nothing
        Me.lblAddService.Location = New System.Drawing.Point(76, 23)
        Me.lblAddService.Name = "lblAddService"
        Me.lblAddService.Size = New System.Drawing.Size(66, 12)
        Me.lblAddService.TabIndex = 79
        Me.lblAddService.Tag = ""
        Me.lblAddService.Text = "付加サービス"
        Me.lblAddService.Value = "付加サービス"
        '
        'CmbAddService
        '
        Me.CmbAddService.BackColor = System.Drawing.Color.White
        Me.CmbAddService.BgColor = System.Drawing.Color.White
        Me.CmbAddService.CanCustomilze = True
        Me.CmbAddService.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAddService.FocusColor = System.Drawing.Color.LightBlue
        Me.CmbAddService.FormattingEnabled = True
        Me.CmbAddService.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.CmbAddService.GuideText = Nothing
        Me.CmbAddService.IsRequired = False
        Me.CmbAddService.KBN_NAME = "速達・配達日指定種別"
        Me.CmbAddService.Location = New System.Drawing.Point(148, 20)
        Me.CmbAddService.Name = "CmbAddService"
        Me.CmbAddService.Size = New System.Drawing.Size(127, 20)
        Me.CmbAddService.TabIndex = 2
        Me.CmbAddService.Value = ""
        '
        'cmbShiteibasyo_chime
        '
        Me.cmbShiteibasyo_chime.BackColor = System.Drawing.Color.White
        Me.cmbShiteibasyo_chime.BgColor = System.Drawing.Color.White
        Me.cmbShiteibasyo_chime.CanCustomilze = True
        Me.cmbShiteibasyo_chime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShiteibasyo_chime.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbShiteibasyo_chime.FormattingEnabled = True
        Me.cmbShiteibasyo_chime.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.cmbShiteibasyo_chime.GuideText = Nothing
        Me.cmbShiteibasyo_chime.IsRequired = False
        Me.cmbShiteibasyo_chime.KBN_NAME = "指定場所第１希望"
        Me.cmbShiteibasyo_chime.Location = New System.Drawing.Point(427, 69)
        Me.cmbShiteibasyo_chime.Name = "cmbShiteibasyo_chime"
        Me.cmbShiteibasyo_chime.Size = New System.Drawing.Size(53, 20)
        Me.cmbShiteibasyo_chime.TabIndex = 111
        Me.cmbShiteibasyo_chime.Value = ""
        '
        'lblShiteibasyo_chime
        '
        Me.lblShiteibasyo_chime.AutoSize = True
        Me.lblShiteibasyo_chime.BackColor = System.Drawing.SystemColors.Control
        Me.lblShiteibasyo_chime.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.lblShiteibasyo_chime.GuideText = Nothing
        Me.lblShiteibasyo_chime.Location = New System.Drawing.Point(380, 72)
        Me.lblShiteibasyo_chime.Name = "lblShiteibasyo_chime"
        Me.lblShiteibasyo_chime.Size = New System.Drawing.Size(41, 12)
        Me.lblShiteibasyo_chime.TabIndex = 110
        Me.lblShiteibasyo_chime.Tag = "shiteibasyo_sbt"
        Me.lblShiteibasyo_chime.Text = "チャイム"
        Me.lblShiteibasyo_chime.Value = "チャイム"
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
        Me.cmbShiteibasyo_kibou2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.cmbShiteibasyo_kibou2.GuideText = Nothing
        Me.cmbShiteibasyo_kibou2.IsRequired = False
        Me.cmbShiteibasyo_kibou2.KBN_NAME = "指定場所第１希望"
        Me.cmbShiteibasyo_kibou2.Location = New System.Drawing.Point(288, 69)
        Me.cmbShiteibasyo_kibou2.Name = "cmbShiteibasyo_kibou2"
        Me.cmbShiteibasyo_kibou2.Size = New System.Drawing.Size(83, 20)
        Me.cmbShiteibasyo_kibou2.TabIndex = 109
        Me.cmbShiteibasyo_kibou2.Value = ""
        '
        'lblShiteibasyo_kibou2
        '
        Me.lblShiteibasyo_kibou2.AutoSize = True
        Me.lblShiteibasyo_kibou2.BackColor = System.Drawing.SystemColors.Control
        Me.lblShiteibasyo_kibou2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.lblShiteibasyo_kibou2.GuideText = Nothing
        Me.lblShiteibasyo_kibou2.Location = New System.Drawing.Point(235, 72)
        Me.lblShiteibasyo_kibou2.Name = "lblShiteibasyo_kibou2"
        Me.lblShiteibasyo_kibou2.Size = New System.Drawing.Size(47, 12)
        Me.lblShiteibasyo_kibou2.TabIndex = 108
        Me.lblShiteibasyo_kibou2.Tag = "shiteibasyo_sbt"
        Me.lblShiteibasyo_kibou2.Text = "第2希望"
        Me.lblShiteibasyo_kibou2.Value = "第2希望"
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
        Me.cmbShiteibasyo_kibou1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.cmbShiteibasyo_kibou1.GuideText = Nothing
        Me.cmbShiteibasyo_kibou1.IsRequired = False
        Me.cmbShiteibasyo_kibou1.KBN_NAME = "指定場所第１希望"
        Me.cmbShiteibasyo_kibou1.Location = New System.Drawing.Point(143, 69)
        Me.cmbShiteibasyo_kibou1.Name = "cmbShiteibasyo_kibou1"
        Me.cmbShiteibasyo_kibou1.Size = New System.Drawing.Size(83, 20)
        Me.cmbShiteibasyo_kibou1.TabIndex = 107
        Me.cmbShiteibasyo_kibou1.Value = ""
        '
        'lblShiteibasyo_kibou1
        '
        Me.lblShiteibasyo_kibou1.AutoSize = True
        Me.lblShiteibasyo_kibou1.BackColor = System.Drawing.SystemColors.Control
        Me.lblShiteibasyo_kibou1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.lblShiteibasyo_kibou1.GuideText = Nothing
        Me.lblShiteibasyo_kibou1.Location = New System.Drawing.Point(90, 72)
        Me.lblShiteibasyo_kibou1.Name = "lblShiteibasyo_kibou1"
        Me.lblShiteibasyo_kibou1.Size = New System.Drawing.Size(47, 12)
        Me.lblShiteibasyo_kibou1.TabIndex = 106
        Me.lblShiteibasyo_kibou1.Tag = "shiteibasyo_sbt"
        Me.lblShiteibasyo_kibou1.Text = "第1希望"
        Me.lblShiteibasyo_kibou1.Value = "第1希望"
        '
        'lblShiteibasyo_Flg
        '
        Me.lblShiteibasyo_Flg.AutoSize = True
        Me.lblShiteibasyo_Flg.BackColor = System.Drawing.SystemColors.Control
        Me.lblShiteibasyo_Flg.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.lblShiteibasyo_Flg.GuideText = Nothing
        Me.lblShiteibasyo_Flg.Location = New System.Drawing.Point(26, 72)
        Me.lblShiteibasyo_Flg.Name = "lblShiteibasyo_Flg"
        Me.lblShiteibasyo_Flg.Size = New System.Drawing.Size(53, 12)
        Me.lblShiteibasyo_Flg.TabIndex = 105
        Me.lblShiteibasyo_Flg.Tag = "shiteibasyo_sbt"
        Me.lblShiteibasyo_Flg.Text = "指定場所"
        Me.lblShiteibasyo_Flg.Value = "指定場所"
        '
        'chkShiteibasyo_Flg
        '
        Me.chkShiteibasyo_Flg.AutoSize = True
        Me.chkShiteibasyo_Flg.CanCustomilze = True
        Me.chkShiteibasyo_Flg.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Negative
        Me.chkShiteibasyo_Flg.GuideText = Nothing
        Me.chkShiteibasyo_Flg.Location = New System.Drawing.Point(12, 72)
        Me.chkShiteibasyo_Flg.Name = "chkShiteibasyo_Flg"
        Me.chkShiteibasyo_Flg.Size = New System.Drawing.Size(15, 14)
        Me.chkShiteibasyo_Flg.TabIndex = 104
        Me.chkShiteibasyo_Flg.UseVisualStyleBackColor = True
        Me.chkShiteibasyo_Flg.Value = False
        '
        'ucl420107H02P01V01_Value_08_02
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "速達／配達指定"
        Me.Controls.Add(Me.cmbShiteibasyo_chime)
        Me.Controls.Add(Me.lblShiteibasyo_chime)
        Me.Controls.Add(Me.cmbShiteibasyo_kibou2)
        Me.Controls.Add(Me.lblShiteibasyo_kibou2)
        Me.Controls.Add(Me.cmbShiteibasyo_kibou1)
        Me.Controls.Add(Me.lblShiteibasyo_kibou1)
        Me.Controls.Add(Me.lblShiteibasyo_Flg)
        Me.Controls.Add(Me.chkShiteibasyo_Flg)
        Me.Controls.Add(Me.lblAddService)
        Me.Controls.Add(Me.CmbAddService)
        Me.Controls.Add(Me.txtHaitatsushitei_ymd)
        Me.Controls.Add(Me.lblHaitatsushitei_zon_kbn)
        Me.Controls.Add(Me.lblHaitatsushitei_ymd)
        Me.Controls.Add(Me.cmbHaitatsushitei_zon_kbn)
        Me.Controls.Add(Me.btnHaitatsushitei_ymd)
        Me.Controls.Add(Me.chkHaitatsushitei_sbt)
        Me.Controls.Add(Me.LabelEx2)
        Me.Controls.Add(Me.LabelEx1)
        Me.Controls.Add(Me.lblHaitatsushitei_sbt)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_08_02"
        Me.Size = New System.Drawing.Size(496, 94)
        Me.Tag = "grp_haitatsushitei"
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.lblHaitatsushitei_sbt, 0)
        Me.Controls.SetChildIndex(Me.LabelEx1, 0)
        Me.Controls.SetChildIndex(Me.LabelEx2, 0)
        Me.Controls.SetChildIndex(Me.chkHaitatsushitei_sbt, 0)
        Me.Controls.SetChildIndex(Me.btnHaitatsushitei_ymd, 0)
        Me.Controls.SetChildIndex(Me.cmbHaitatsushitei_zon_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblHaitatsushitei_ymd, 0)
        Me.Controls.SetChildIndex(Me.lblHaitatsushitei_zon_kbn, 0)
        Me.Controls.SetChildIndex(Me.txtHaitatsushitei_ymd, 0)
        Me.Controls.SetChildIndex(Me.CmbAddService, 0)
        Me.Controls.SetChildIndex(Me.lblAddService, 0)
        Me.Controls.SetChildIndex(Me.chkShiteibasyo_Flg, 0)
        Me.Controls.SetChildIndex(Me.lblShiteibasyo_Flg, 0)
        Me.Controls.SetChildIndex(Me.lblShiteibasyo_kibou1, 0)
        Me.Controls.SetChildIndex(Me.cmbShiteibasyo_kibou1, 0)
        Me.Controls.SetChildIndex(Me.lblShiteibasyo_kibou2, 0)
        Me.Controls.SetChildIndex(Me.cmbShiteibasyo_kibou2, 0)
        Me.Controls.SetChildIndex(Me.lblShiteibasyo_chime, 0)
        Me.Controls.SetChildIndex(Me.cmbShiteibasyo_chime, 0)
        CType(Me.lblHaitatsushitei_sbt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHaitatsushitei_zon_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHaitatsushitei_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAddService, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShiteibasyo_chime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShiteibasyo_kibou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShiteibasyo_kibou1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShiteibasyo_Flg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHaitatsushitei_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents chkHaitatsushitei_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents txtHaitatsushitei_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents lblHaitatsushitei_zon_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblHaitatsushitei_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbHaitatsushitei_zon_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents btnHaitatsushitei_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblAddService As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents CmbAddService As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbShiteibasyo_chime As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblShiteibasyo_chime As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbShiteibasyo_kibou2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblShiteibasyo_kibou2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbShiteibasyo_kibou1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblShiteibasyo_kibou1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblShiteibasyo_Flg As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents chkShiteibasyo_Flg As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx

End Class
