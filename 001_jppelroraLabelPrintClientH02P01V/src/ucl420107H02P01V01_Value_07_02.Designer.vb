<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_07_02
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

    'Windows Form デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows Form デザイナーで必要です。
    'Windows Form デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHorei_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.PnlHorei_sbt = New System.Windows.Forms.Panel()
        Me.rdoHorei_sbt2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.rdoHorei_sbt1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.rdoHorei_sbt0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.lblSize_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbSize_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblOver_25kg_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblNote = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblWaremono_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblBinrui_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblShitadumi_ng_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblNamamono_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSakasama_ng_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtYuso_kosu = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber()
        Me.lblYuso_kosu = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkWaremono_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkBinrui_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkShitadumi_ng_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkNamamono_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkSakasama_ng_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkOver_25kg_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.lblHikikaekin_syuyaku_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkHikikaekin_syuyaku_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.txtOrder_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.lblOrder_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnOrder_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        CType(Me.lblHorei_sbt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlHorei_sbt.SuspendLayout()
        CType(Me.lblSize_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOver_25kg_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWaremono_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBinrui_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShitadumi_ng_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNamamono_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSakasama_ng_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYuso_kosu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblYuso_kosu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHikikaekin_syuyaku_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrder_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOrder_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOrder_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'collapseBox
        '
        Me.collapseBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        '
        'lblHorei_sbt
        '
        Me.lblHorei_sbt.AutoSize = True
        Me.lblHorei_sbt.BackColor = System.Drawing.SystemColors.Control
        Me.lblHorei_sbt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblHorei_sbt.GuideText = Nothing
        Me.lblHorei_sbt.Location = New System.Drawing.Point(10, 160)
        Me.lblHorei_sbt.Name = "lblHorei_sbt"
        Me.lblHorei_sbt.Size = New System.Drawing.Size(29, 12)
        Me.lblHorei_sbt.TabIndex = 84
        Me.lblHorei_sbt.Tag = "horei_sbt"
        Me.lblHorei_sbt.Text = "保冷"
        Me.lblHorei_sbt.Value = "保冷"
        '
        'PnlHorei_sbt
        '
        Me.PnlHorei_sbt.BackColor = System.Drawing.Color.Transparent
        Me.PnlHorei_sbt.Controls.Add(Me.rdoHorei_sbt2)
        Me.PnlHorei_sbt.Controls.Add(Me.rdoHorei_sbt1)
        Me.PnlHorei_sbt.Controls.Add(Me.rdoHorei_sbt0)
        Me.PnlHorei_sbt.Location = New System.Drawing.Point(57, 156)
        Me.PnlHorei_sbt.Name = "PnlHorei_sbt"
        Me.PnlHorei_sbt.Size = New System.Drawing.Size(186, 20)
        Me.PnlHorei_sbt.TabIndex = 9
        '
        'rdoHorei_sbt2
        '
        Me.rdoHorei_sbt2.AutoSize = True
        Me.rdoHorei_sbt2.CanCustomilze = True
        Me.rdoHorei_sbt2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.rdoHorei_sbt2.GuideText = Nothing
        Me.rdoHorei_sbt2.Location = New System.Drawing.Point(134, 2)
        Me.rdoHorei_sbt2.Name = "rdoHorei_sbt2"
        Me.rdoHorei_sbt2.Size = New System.Drawing.Size(47, 16)
        Me.rdoHorei_sbt2.TabIndex = 3
        Me.rdoHorei_sbt2.Text = "冷凍"
        Me.rdoHorei_sbt2.UseVisualStyleBackColor = True
        Me.rdoHorei_sbt2.Value = CType(False, Object)
        '
        'rdoHorei_sbt1
        '
        Me.rdoHorei_sbt1.AutoSize = True
        Me.rdoHorei_sbt1.CanCustomilze = True
        Me.rdoHorei_sbt1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.rdoHorei_sbt1.GuideText = Nothing
        Me.rdoHorei_sbt1.Location = New System.Drawing.Point(68, 2)
        Me.rdoHorei_sbt1.Name = "rdoHorei_sbt1"
        Me.rdoHorei_sbt1.Size = New System.Drawing.Size(51, 16)
        Me.rdoHorei_sbt1.TabIndex = 2
        Me.rdoHorei_sbt1.Text = "チルド"
        Me.rdoHorei_sbt1.UseVisualStyleBackColor = True
        Me.rdoHorei_sbt1.Value = CType(False, Object)
        '
        'rdoHorei_sbt0
        '
        Me.rdoHorei_sbt0.AutoSize = True
        Me.rdoHorei_sbt0.CanCustomilze = True
        Me.rdoHorei_sbt0.Checked = True
        Me.rdoHorei_sbt0.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.rdoHorei_sbt0.GuideText = Nothing
        Me.rdoHorei_sbt0.Location = New System.Drawing.Point(11, 2)
        Me.rdoHorei_sbt0.Name = "rdoHorei_sbt0"
        Me.rdoHorei_sbt0.Size = New System.Drawing.Size(42, 16)
        Me.rdoHorei_sbt0.TabIndex = 1
        Me.rdoHorei_sbt0.TabStop = True
        Me.rdoHorei_sbt0.Text = "なし"
        Me.rdoHorei_sbt0.UseVisualStyleBackColor = True
        Me.rdoHorei_sbt0.Value = CType(True, Object)
        '
        'lblSize_kbn
        '
        Me.lblSize_kbn.AutoSize = True
        Me.lblSize_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblSize_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblSize_kbn.GuideText = Nothing
        Me.lblSize_kbn.Location = New System.Drawing.Point(10, 134)
        Me.lblSize_kbn.Name = "lblSize_kbn"
        Me.lblSize_kbn.Size = New System.Drawing.Size(34, 12)
        Me.lblSize_kbn.TabIndex = 86
        Me.lblSize_kbn.Tag = "size_kbn"
        Me.lblSize_kbn.Text = "サイズ"
        Me.lblSize_kbn.Value = "サイズ"
        '
        'cmbSize_kbn
        '
        Me.cmbSize_kbn.BackColor = System.Drawing.Color.White
        Me.cmbSize_kbn.BgColor = System.Drawing.Color.White
        Me.cmbSize_kbn.CanCustomilze = True
        Me.cmbSize_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSize_kbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSize_kbn.FormattingEnabled = True
        Me.cmbSize_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Number
        Me.cmbSize_kbn.GuideText = Nothing
        Me.cmbSize_kbn.IsRequired = False
        Me.cmbSize_kbn.KBN_NAME = ""
        Me.cmbSize_kbn.Location = New System.Drawing.Point(68, 130)
        Me.cmbSize_kbn.Name = "cmbSize_kbn"
        Me.cmbSize_kbn.Size = New System.Drawing.Size(111, 20)
        Me.cmbSize_kbn.TabIndex = 6
        Me.cmbSize_kbn.Value = ""
        '
        'lblOver_25kg_kbn
        '
        Me.lblOver_25kg_kbn.AutoSize = True
        Me.lblOver_25kg_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblOver_25kg_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblOver_25kg_kbn.GuideText = Nothing
        Me.lblOver_25kg_kbn.Location = New System.Drawing.Point(239, 133)
        Me.lblOver_25kg_kbn.Name = "lblOver_25kg_kbn"
        Me.lblOver_25kg_kbn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblOver_25kg_kbn.Size = New System.Drawing.Size(65, 12)
        Me.lblOver_25kg_kbn.TabIndex = 88
        Me.lblOver_25kg_kbn.Tag = "over_25kg_kbn"
        Me.lblOver_25kg_kbn.Text = "25kg超荷物"
        Me.lblOver_25kg_kbn.Value = "25kg超荷物"
        Me.lblOver_25kg_kbn.Visible = False
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.BackColor = System.Drawing.SystemColors.Control
        Me.lblNote.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblNote.GuideText = Nothing
        Me.lblNote.Location = New System.Drawing.Point(10, 22)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(83, 12)
        Me.lblNote.TabIndex = 86
        Me.lblNote.Tag = ""
        Me.lblNote.Text = "お取扱いの注意"
        Me.lblNote.Value = "お取扱いの注意"
        '
        'lblWaremono_kbn
        '
        Me.lblWaremono_kbn.AutoSize = True
        Me.lblWaremono_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblWaremono_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblWaremono_kbn.GuideText = Nothing
        Me.lblWaremono_kbn.Location = New System.Drawing.Point(128, 22)
        Me.lblWaremono_kbn.Name = "lblWaremono_kbn"
        Me.lblWaremono_kbn.Size = New System.Drawing.Size(53, 12)
        Me.lblWaremono_kbn.TabIndex = 86
        Me.lblWaremono_kbn.Tag = "waremono_kbn"
        Me.lblWaremono_kbn.Text = "こわれもの"
        Me.lblWaremono_kbn.Value = "こわれもの"
        '
        'lblBinrui_kbn
        '
        Me.lblBinrui_kbn.AutoSize = True
        Me.lblBinrui_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblBinrui_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblBinrui_kbn.GuideText = Nothing
        Me.lblBinrui_kbn.Location = New System.Drawing.Point(128, 60)
        Me.lblBinrui_kbn.Name = "lblBinrui_kbn"
        Me.lblBinrui_kbn.Size = New System.Drawing.Size(34, 12)
        Me.lblBinrui_kbn.TabIndex = 86
        Me.lblBinrui_kbn.Tag = "binrui_kbn"
        Me.lblBinrui_kbn.Text = "ビン類"
        Me.lblBinrui_kbn.Value = "ビン類"
        '
        'lblShitadumi_ng_kbn
        '
        Me.lblShitadumi_ng_kbn.AutoSize = True
        Me.lblShitadumi_ng_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblShitadumi_ng_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblShitadumi_ng_kbn.GuideText = Nothing
        Me.lblShitadumi_ng_kbn.Location = New System.Drawing.Point(128, 98)
        Me.lblShitadumi_ng_kbn.Name = "lblShitadumi_ng_kbn"
        Me.lblShitadumi_ng_kbn.Size = New System.Drawing.Size(64, 12)
        Me.lblShitadumi_ng_kbn.TabIndex = 86
        Me.lblShitadumi_ng_kbn.Tag = "shitadumi_ng_kbn"
        Me.lblShitadumi_ng_kbn.Text = "下積み厳禁"
        Me.lblShitadumi_ng_kbn.Value = "下積み厳禁"
        '
        'lblNamamono_kbn
        '
        Me.lblNamamono_kbn.AutoSize = True
        Me.lblNamamono_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblNamamono_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblNamamono_kbn.GuideText = Nothing
        Me.lblNamamono_kbn.Location = New System.Drawing.Point(239, 22)
        Me.lblNamamono_kbn.Name = "lblNamamono_kbn"
        Me.lblNamamono_kbn.Size = New System.Drawing.Size(43, 12)
        Me.lblNamamono_kbn.TabIndex = 86
        Me.lblNamamono_kbn.Tag = "namamono_kbn"
        Me.lblNamamono_kbn.Text = "なまもの"
        Me.lblNamamono_kbn.Value = "なまもの"
        '
        'lblSakasama_ng_kbn
        '
        Me.lblSakasama_ng_kbn.AutoSize = True
        Me.lblSakasama_ng_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblSakasama_ng_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblSakasama_ng_kbn.GuideText = Nothing
        Me.lblSakasama_ng_kbn.Location = New System.Drawing.Point(239, 60)
        Me.lblSakasama_ng_kbn.Name = "lblSakasama_ng_kbn"
        Me.lblSakasama_ng_kbn.Size = New System.Drawing.Size(58, 12)
        Me.lblSakasama_ng_kbn.TabIndex = 86
        Me.lblSakasama_ng_kbn.Tag = "sakasama_ng_kbn"
        Me.lblSakasama_ng_kbn.Text = "逆さま厳禁"
        Me.lblSakasama_ng_kbn.Value = "逆さま厳禁"
        '
        'txtYuso_kosu
        '
        Me.txtYuso_kosu.AllowMinus = False
        Me.txtYuso_kosu.BackColor = System.Drawing.Color.White
        Me.txtYuso_kosu.BgColor = System.Drawing.Color.White
        Me.txtYuso_kosu.CanCustomilze = True
        Me.txtYuso_kosu.DecMaxValue = CType(9999999, Long)
        Me.txtYuso_kosu.DecMinValue = CType(0, Long)
        Me.txtYuso_kosu.DecPlaces = 0
        Me.txtYuso_kosu.FocusColor = System.Drawing.Color.LightBlue
        Me.txtYuso_kosu.Format = "#,##0"
        Me.txtYuso_kosu.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtYuso_kosu.GuideText = Nothing
        Me.txtYuso_kosu.HighLightText = True
        Me.txtYuso_kosu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYuso_kosu.IsRequired = False
        Me.txtYuso_kosu.LinkLabelControl = Nothing
        Me.txtYuso_kosu.Location = New System.Drawing.Point(83, 182)
        Me.txtYuso_kosu.MaxLength = 3
        Me.txtYuso_kosu.Name = "txtYuso_kosu"
        Me.txtYuso_kosu.Sign = False
        Me.txtYuso_kosu.Size = New System.Drawing.Size(78, 19)
        Me.txtYuso_kosu.TabIndex = 10
        Me.txtYuso_kosu.Tag = "9"
        Me.txtYuso_kosu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtYuso_kosu.Value = ""
        '
        'lblYuso_kosu
        '
        Me.lblYuso_kosu.AutoSize = True
        Me.lblYuso_kosu.BackColor = System.Drawing.SystemColors.Control
        Me.lblYuso_kosu.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblYuso_kosu.GuideText = Nothing
        Me.lblYuso_kosu.Location = New System.Drawing.Point(10, 185)
        Me.lblYuso_kosu.Name = "lblYuso_kosu"
        Me.lblYuso_kosu.Size = New System.Drawing.Size(65, 12)
        Me.lblYuso_kosu.TabIndex = 90
        Me.lblYuso_kosu.Tag = "yuso_kosu"
        Me.lblYuso_kosu.Text = "複数個口数"
        Me.lblYuso_kosu.Value = "複数個口数"
        '
        'chkWaremono_kbn
        '
        Me.chkWaremono_kbn.AutoSize = True
        Me.chkWaremono_kbn.CanCustomilze = True
        Me.chkWaremono_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.chkWaremono_kbn.GuideText = Nothing
        Me.chkWaremono_kbn.Location = New System.Drawing.Point(101, 22)
        Me.chkWaremono_kbn.Name = "chkWaremono_kbn"
        Me.chkWaremono_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkWaremono_kbn.TabIndex = 1
        Me.chkWaremono_kbn.UseVisualStyleBackColor = True
        Me.chkWaremono_kbn.Value = CType(False, Object)
        '
        'chkBinrui_kbn
        '
        Me.chkBinrui_kbn.AutoSize = True
        Me.chkBinrui_kbn.CanCustomilze = True
        Me.chkBinrui_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.chkBinrui_kbn.GuideText = Nothing
        Me.chkBinrui_kbn.Location = New System.Drawing.Point(101, 60)
        Me.chkBinrui_kbn.Name = "chkBinrui_kbn"
        Me.chkBinrui_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkBinrui_kbn.TabIndex = 3
        Me.chkBinrui_kbn.UseVisualStyleBackColor = True
        Me.chkBinrui_kbn.Value = CType(False, Object)
        '
        'chkShitadumi_ng_kbn
        '
        Me.chkShitadumi_ng_kbn.AutoSize = True
        Me.chkShitadumi_ng_kbn.CanCustomilze = True
        Me.chkShitadumi_ng_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.chkShitadumi_ng_kbn.GuideText = Nothing
        Me.chkShitadumi_ng_kbn.Location = New System.Drawing.Point(101, 98)
        Me.chkShitadumi_ng_kbn.Name = "chkShitadumi_ng_kbn"
        Me.chkShitadumi_ng_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkShitadumi_ng_kbn.TabIndex = 5
        Me.chkShitadumi_ng_kbn.UseVisualStyleBackColor = True
        Me.chkShitadumi_ng_kbn.Value = CType(False, Object)
        '
        'chkNamamono_kbn
        '
        Me.chkNamamono_kbn.AutoSize = True
        Me.chkNamamono_kbn.CanCustomilze = True
        Me.chkNamamono_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.chkNamamono_kbn.GuideText = Nothing
        Me.chkNamamono_kbn.Location = New System.Drawing.Point(210, 22)
        Me.chkNamamono_kbn.Name = "chkNamamono_kbn"
        Me.chkNamamono_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkNamamono_kbn.TabIndex = 2
        Me.chkNamamono_kbn.UseVisualStyleBackColor = True
        Me.chkNamamono_kbn.Value = CType(False, Object)
        '
        'chkSakasama_ng_kbn
        '
        Me.chkSakasama_ng_kbn.AutoSize = True
        Me.chkSakasama_ng_kbn.CanCustomilze = True
        Me.chkSakasama_ng_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.chkSakasama_ng_kbn.GuideText = Nothing
        Me.chkSakasama_ng_kbn.Location = New System.Drawing.Point(210, 60)
        Me.chkSakasama_ng_kbn.Name = "chkSakasama_ng_kbn"
        Me.chkSakasama_ng_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkSakasama_ng_kbn.TabIndex = 4
        Me.chkSakasama_ng_kbn.UseVisualStyleBackColor = True
        Me.chkSakasama_ng_kbn.Value = CType(False, Object)
        '
        'chkOver_25kg_kbn
        '
        Me.chkOver_25kg_kbn.AutoSize = True
        Me.chkOver_25kg_kbn.CanCustomilze = True
        Me.chkOver_25kg_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.chkOver_25kg_kbn.GuideText = Nothing
        Me.chkOver_25kg_kbn.Location = New System.Drawing.Point(210, 133)
        Me.chkOver_25kg_kbn.Name = "chkOver_25kg_kbn"
        Me.chkOver_25kg_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkOver_25kg_kbn.TabIndex = 7
        Me.chkOver_25kg_kbn.UseVisualStyleBackColor = True
        Me.chkOver_25kg_kbn.Value = CType(False, Object)
        Me.chkOver_25kg_kbn.Visible = False
        '
        'lblHikikaekin_syuyaku_kbn
        '
        Me.lblHikikaekin_syuyaku_kbn.AutoSize = True
        Me.lblHikikaekin_syuyaku_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblHikikaekin_syuyaku_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblHikikaekin_syuyaku_kbn.GuideText = Nothing
        Me.lblHikikaekin_syuyaku_kbn.Location = New System.Drawing.Point(239, 185)
        Me.lblHikikaekin_syuyaku_kbn.Name = "lblHikikaekin_syuyaku_kbn"
        Me.lblHikikaekin_syuyaku_kbn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblHikikaekin_syuyaku_kbn.Size = New System.Drawing.Size(65, 12)
        Me.lblHikikaekin_syuyaku_kbn.TabIndex = 88
        Me.lblHikikaekin_syuyaku_kbn.Tag = "hikikaekin_syuyaku_kbn"
        Me.lblHikikaekin_syuyaku_kbn.Text = "引換金集約"
        Me.lblHikikaekin_syuyaku_kbn.Value = "引換金集約"
        '
        'chkHikikaekin_syuyaku_kbn
        '
        Me.chkHikikaekin_syuyaku_kbn.AutoSize = True
        Me.chkHikikaekin_syuyaku_kbn.CanCustomilze = True
        Me.chkHikikaekin_syuyaku_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.chkHikikaekin_syuyaku_kbn.GuideText = Nothing
        Me.chkHikikaekin_syuyaku_kbn.Location = New System.Drawing.Point(210, 185)
        Me.chkHikikaekin_syuyaku_kbn.Name = "chkHikikaekin_syuyaku_kbn"
        Me.chkHikikaekin_syuyaku_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkHikikaekin_syuyaku_kbn.TabIndex = 7
        Me.chkHikikaekin_syuyaku_kbn.UseVisualStyleBackColor = True
        Me.chkHikikaekin_syuyaku_kbn.Value = CType(False, Object)
        '
        'txtOrder_ymd
        '
        Me.txtOrder_ymd.BackColor = System.Drawing.Color.White
        Me.txtOrder_ymd.BgColor = System.Drawing.Color.White
        Me.txtOrder_ymd.CanCustomilze = True
        Me.txtOrder_ymd.DateFormat = CType(jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.YMD, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat)
        Me.txtOrder_ymd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtOrder_ymd.Format = Nothing
        Me.txtOrder_ymd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtOrder_ymd.GuideText = Nothing
        Me.txtOrder_ymd.HighLightText = True
        Me.txtOrder_ymd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOrder_ymd.IsRequired = False
        Me.txtOrder_ymd.LinkLabelControl = Nothing
        Me.txtOrder_ymd.Location = New System.Drawing.Point(239, 131)
        Me.txtOrder_ymd.MaxLength = 8
        Me.txtOrder_ymd.Name = "txtOrder_ymd"
        Me.txtOrder_ymd.Size = New System.Drawing.Size(71, 19)
        Me.txtOrder_ymd.TabIndex = 7
        Me.txtOrder_ymd.Value = ""
        '
        'lblOrder_ymd
        '
        Me.lblOrder_ymd.AutoSize = True
        Me.lblOrder_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.lblOrder_ymd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblOrder_ymd.GuideText = Nothing
        Me.lblOrder_ymd.Location = New System.Drawing.Point(192, 135)
        Me.lblOrder_ymd.Name = "lblOrder_ymd"
        Me.lblOrder_ymd.Size = New System.Drawing.Size(41, 12)
        Me.lblOrder_ymd.TabIndex = 98
        Me.lblOrder_ymd.Tag = "lblOrder_ymd"
        Me.lblOrder_ymd.Text = "注文日"
        Me.lblOrder_ymd.Value = "注文日"
        '
        'btnOrder_ymd
        '
        Me.btnOrder_ymd.Assembly = ""
        Me.btnOrder_ymd.CanCustomilze = True
        Me.btnOrder_ymd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOrder_ymd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnOrder_ymd.GuideText = Nothing
        Me.btnOrder_ymd.Location = New System.Drawing.Point(316, 129)
        Me.btnOrder_ymd.Method = ""
        Me.btnOrder_ymd.Name = "btnOrder_ymd"
        Me.btnOrder_ymd.Parameter = ""
        Me.btnOrder_ymd.Size = New System.Drawing.Size(23, 23)
        Me.btnOrder_ymd.TabIndex = 8
        Me.btnOrder_ymd.TabStop = False
        Me.btnOrder_ymd.Text = "▼"
        Me.btnOrder_ymd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOrder_ymd.UseVisualStyleBackColor = True
        Me.btnOrder_ymd.Value = Nothing
        '
        'ucl420107H02P01V01_Value_07_02
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "商品情報"
        Me.Controls.Add(Me.txtOrder_ymd)
        Me.Controls.Add(Me.lblOrder_ymd)
        Me.Controls.Add(Me.btnOrder_ymd)
        Me.Controls.Add(Me.chkWaremono_kbn)
        Me.Controls.Add(Me.chkShitadumi_ng_kbn)
        Me.Controls.Add(Me.chkBinrui_kbn)
        Me.Controls.Add(Me.chkOver_25kg_kbn)
        Me.Controls.Add(Me.chkHikikaekin_syuyaku_kbn)
        Me.Controls.Add(Me.chkNamamono_kbn)
        Me.Controls.Add(Me.lblYuso_kosu)
        Me.Controls.Add(Me.chkSakasama_ng_kbn)
        Me.Controls.Add(Me.txtYuso_kosu)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.lblShitadumi_ng_kbn)
        Me.Controls.Add(Me.lblHikikaekin_syuyaku_kbn)
        Me.Controls.Add(Me.lblOver_25kg_kbn)
        Me.Controls.Add(Me.lblSakasama_ng_kbn)
        Me.Controls.Add(Me.lblNamamono_kbn)
        Me.Controls.Add(Me.lblBinrui_kbn)
        Me.Controls.Add(Me.lblSize_kbn)
        Me.Controls.Add(Me.lblWaremono_kbn)
        Me.Controls.Add(Me.cmbSize_kbn)
        Me.Controls.Add(Me.lblHorei_sbt)
        Me.Controls.Add(Me.PnlHorei_sbt)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_07_02"
        Me.Size = New System.Drawing.Size(358, 207)
        Me.Tag = "grp_shohin"
        Me.Controls.SetChildIndex(Me.PnlHorei_sbt, 0)
        Me.Controls.SetChildIndex(Me.lblHorei_sbt, 0)
        Me.Controls.SetChildIndex(Me.cmbSize_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblWaremono_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblSize_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblBinrui_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblNamamono_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblSakasama_ng_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblOver_25kg_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblHikikaekin_syuyaku_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblShitadumi_ng_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblNote, 0)
        Me.Controls.SetChildIndex(Me.txtYuso_kosu, 0)
        Me.Controls.SetChildIndex(Me.chkSakasama_ng_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblYuso_kosu, 0)
        Me.Controls.SetChildIndex(Me.chkNamamono_kbn, 0)
        Me.Controls.SetChildIndex(Me.chkHikikaekin_syuyaku_kbn, 0)
        Me.Controls.SetChildIndex(Me.chkOver_25kg_kbn, 0)
        Me.Controls.SetChildIndex(Me.chkBinrui_kbn, 0)
        Me.Controls.SetChildIndex(Me.chkShitadumi_ng_kbn, 0)
        Me.Controls.SetChildIndex(Me.chkWaremono_kbn, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.btnOrder_ymd, 0)
        Me.Controls.SetChildIndex(Me.lblOrder_ymd, 0)
        Me.Controls.SetChildIndex(Me.txtOrder_ymd, 0)
        CType(Me.lblHorei_sbt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlHorei_sbt.ResumeLayout(False)
        Me.PnlHorei_sbt.PerformLayout()
        CType(Me.lblSize_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOver_25kg_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWaremono_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBinrui_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShitadumi_ng_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNamamono_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSakasama_ng_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYuso_kosu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblYuso_kosu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHikikaekin_syuyaku_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrder_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOrder_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOrder_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHorei_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents PnlHorei_sbt As System.Windows.Forms.Panel
    Friend WithEvents rdoHorei_sbt2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoHorei_sbt1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoHorei_sbt0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lblSize_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbSize_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblOver_25kg_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblNote As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblWaremono_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblBinrui_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblShitadumi_ng_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblNamamono_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSakasama_ng_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtYuso_kosu As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber
    Friend WithEvents lblYuso_kosu As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents chkWaremono_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkBinrui_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkShitadumi_ng_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkNamamono_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkSakasama_ng_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkOver_25kg_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblHikikaekin_syuyaku_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents chkHikikaekin_syuyaku_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents txtOrder_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents lblOrder_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnOrder_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton

End Class
