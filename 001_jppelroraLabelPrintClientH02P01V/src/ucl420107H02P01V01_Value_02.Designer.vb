<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_02
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx

    'Control は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlMotochaku_sbt = New System.Windows.Forms.Panel
        Me.rdoDaibiki_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoChaku_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoMoto_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.pnlKakitome_security_sbt = New System.Windows.Forms.Panel
        Me.rdoKakitome_security_sbt2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoKakitome_security_sbt0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.lblMotochaku_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblKakitome_security_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblPrint_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.cmbPrint_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.lblSongaiyosyo_amn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtSongaiyosyo_amn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.PnlJyuryo_sbt = New System.Windows.Forms.Panel
        Me.rdo_Jyuryo_sbt1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdo_Jyuryo_sbt0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.lbl_Jyuryo_sbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.pnlMotochaku_sbt.SuspendLayout()
        Me.pnlKakitome_security_sbt.SuspendLayout()
        CType(Me.lblMotochaku_sbt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblKakitome_security_sbt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrint_no, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSongaiyosyo_amn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSongaiyosyo_amn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlJyuryo_sbt.SuspendLayout()
        CType(Me.lbl_Jyuryo_sbt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMotochaku_sbt
        '
        Me.pnlMotochaku_sbt.BackColor = System.Drawing.Color.Transparent
        Me.pnlMotochaku_sbt.Controls.Add(Me.rdoDaibiki_sbt)
        Me.pnlMotochaku_sbt.Controls.Add(Me.rdoChaku_sbt)
        Me.pnlMotochaku_sbt.Controls.Add(Me.rdoMoto_sbt)
        Me.pnlMotochaku_sbt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.pnlMotochaku_sbt.Location = New System.Drawing.Point(111, 3)
        Me.pnlMotochaku_sbt.Name = "pnlMotochaku_sbt"
        Me.pnlMotochaku_sbt.Size = New System.Drawing.Size(168, 23)
        Me.pnlMotochaku_sbt.TabIndex = 1
        '
        'rdoDaibiki_sbt
        '
        Me.rdoDaibiki_sbt.AutoSize = True
        Me.rdoDaibiki_sbt.CanCustomilze = True
        Me.rdoDaibiki_sbt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoDaibiki_sbt.GuideText = Nothing
        Me.rdoDaibiki_sbt.Location = New System.Drawing.Point(114, 3)
        Me.rdoDaibiki_sbt.Name = "rdoDaibiki_sbt"
        Me.rdoDaibiki_sbt.Size = New System.Drawing.Size(47, 16)
        Me.rdoDaibiki_sbt.TabIndex = 3
        Me.rdoDaibiki_sbt.Text = "代引"
        Me.rdoDaibiki_sbt.UseVisualStyleBackColor = True
        Me.rdoDaibiki_sbt.Value = False
        '
        'rdoChaku_sbt
        '
        Me.rdoChaku_sbt.AutoSize = True
        Me.rdoChaku_sbt.CanCustomilze = True
        Me.rdoChaku_sbt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoChaku_sbt.GuideText = Nothing
        Me.rdoChaku_sbt.Location = New System.Drawing.Point(59, 3)
        Me.rdoChaku_sbt.Name = "rdoChaku_sbt"
        Me.rdoChaku_sbt.Size = New System.Drawing.Size(47, 16)
        Me.rdoChaku_sbt.TabIndex = 2
        Me.rdoChaku_sbt.Text = "着払"
        Me.rdoChaku_sbt.UseVisualStyleBackColor = True
        Me.rdoChaku_sbt.Value = False
        '
        'rdoMoto_sbt
        '
        Me.rdoMoto_sbt.AutoSize = True
        Me.rdoMoto_sbt.CanCustomilze = True
        Me.rdoMoto_sbt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoMoto_sbt.GuideText = Nothing
        Me.rdoMoto_sbt.Location = New System.Drawing.Point(4, 3)
        Me.rdoMoto_sbt.Name = "rdoMoto_sbt"
        Me.rdoMoto_sbt.Size = New System.Drawing.Size(47, 16)
        Me.rdoMoto_sbt.TabIndex = 1
        Me.rdoMoto_sbt.Text = "元払"
        Me.rdoMoto_sbt.UseVisualStyleBackColor = True
        Me.rdoMoto_sbt.Value = False
        '
        'pnlKakitome_security_sbt
        '
        Me.pnlKakitome_security_sbt.BackColor = System.Drawing.Color.Transparent
        Me.pnlKakitome_security_sbt.Controls.Add(Me.rdoKakitome_security_sbt2)
        Me.pnlKakitome_security_sbt.Controls.Add(Me.rdoKakitome_security_sbt0)
        Me.pnlKakitome_security_sbt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.pnlKakitome_security_sbt.Location = New System.Drawing.Point(341, 3)
        Me.pnlKakitome_security_sbt.Name = "pnlKakitome_security_sbt"
        Me.pnlKakitome_security_sbt.Size = New System.Drawing.Size(91, 23)
        Me.pnlKakitome_security_sbt.TabIndex = 2
        '
        'rdoKakitome_security_sbt2
        '
        Me.rdoKakitome_security_sbt2.AutoSize = True
        Me.rdoKakitome_security_sbt2.CanCustomilze = True
        Me.rdoKakitome_security_sbt2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoKakitome_security_sbt2.GuideText = Nothing
        Me.rdoKakitome_security_sbt2.Location = New System.Drawing.Point(47, 3)
        Me.rdoKakitome_security_sbt2.Name = "rdoKakitome_security_sbt2"
        Me.rdoKakitome_security_sbt2.Size = New System.Drawing.Size(40, 16)
        Me.rdoKakitome_security_sbt2.TabIndex = 2
        Me.rdoKakitome_security_sbt2.Text = "あリ"
        Me.rdoKakitome_security_sbt2.UseVisualStyleBackColor = True
        Me.rdoKakitome_security_sbt2.Value = False
        '
        'rdoKakitome_security_sbt0
        '
        Me.rdoKakitome_security_sbt0.AutoSize = True
        Me.rdoKakitome_security_sbt0.CanCustomilze = True
        Me.rdoKakitome_security_sbt0.Checked = True
        Me.rdoKakitome_security_sbt0.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoKakitome_security_sbt0.GuideText = Nothing
        Me.rdoKakitome_security_sbt0.Location = New System.Drawing.Point(3, 3)
        Me.rdoKakitome_security_sbt0.Name = "rdoKakitome_security_sbt0"
        Me.rdoKakitome_security_sbt0.Size = New System.Drawing.Size(42, 16)
        Me.rdoKakitome_security_sbt0.TabIndex = 1
        Me.rdoKakitome_security_sbt0.TabStop = True
        Me.rdoKakitome_security_sbt0.Text = "なし"
        Me.rdoKakitome_security_sbt0.UseVisualStyleBackColor = True
        Me.rdoKakitome_security_sbt0.Value = True
        '
        'lblMotochaku_sbt
        '
        Me.lblMotochaku_sbt.AutoSize = True
        Me.lblMotochaku_sbt.BackColor = System.Drawing.SystemColors.Control
        Me.lblMotochaku_sbt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblMotochaku_sbt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblMotochaku_sbt.GuideText = Nothing
        Me.lblMotochaku_sbt.Location = New System.Drawing.Point(10, 9)
        Me.lblMotochaku_sbt.Name = "lblMotochaku_sbt"
        Me.lblMotochaku_sbt.Size = New System.Drawing.Size(89, 12)
        Me.lblMotochaku_sbt.TabIndex = 78
        Me.lblMotochaku_sbt.Tag = "motochaku_sbt"
        Me.lblMotochaku_sbt.Text = "元／着払／代引"
        Me.lblMotochaku_sbt.Value = "元／着払／代引"
        '
        'lblKakitome_security_sbt
        '
        Me.lblKakitome_security_sbt.AutoSize = True
        Me.lblKakitome_security_sbt.BackColor = System.Drawing.SystemColors.Control
        Me.lblKakitome_security_sbt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblKakitome_security_sbt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblKakitome_security_sbt.GuideText = Nothing
        Me.lblKakitome_security_sbt.Location = New System.Drawing.Point(282, 9)
        Me.lblKakitome_security_sbt.Name = "lblKakitome_security_sbt"
        Me.lblKakitome_security_sbt.Size = New System.Drawing.Size(56, 12)
        Me.lblKakitome_security_sbt.TabIndex = 79
        Me.lblKakitome_security_sbt.Tag = "kakitome_security_sbt"
        Me.lblKakitome_security_sbt.Text = "セキュリティ"
        Me.lblKakitome_security_sbt.Value = "セキュリティ"
        '
        'lblPrint_no
        '
        Me.lblPrint_no.AutoSize = True
        Me.lblPrint_no.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrint_no.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrint_no.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrint_no.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblPrint_no.GuideText = Nothing
        Me.lblPrint_no.Location = New System.Drawing.Point(706, 9)
        Me.lblPrint_no.Name = "lblPrint_no"
        Me.lblPrint_no.Size = New System.Drawing.Size(66, 12)
        Me.lblPrint_no.TabIndex = 80
        Me.lblPrint_no.Tag = "Print_no"
        Me.lblPrint_no.Text = "送り状種別"
        Me.lblPrint_no.Value = "送り状種別"
        '
        'cmbPrint_no
        '
        Me.cmbPrint_no.BackColor = System.Drawing.Color.White
        Me.cmbPrint_no.BgColor = System.Drawing.Color.White
        Me.cmbPrint_no.CanCustomilze = True
        Me.cmbPrint_no.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrint_no.DropDownWidth = 260
        Me.cmbPrint_no.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbPrint_no.FormattingEnabled = True
        Me.cmbPrint_no.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbPrint_no.GuideText = Nothing
        Me.cmbPrint_no.IsRequired = False
        Me.cmbPrint_no.KBN_NAME = "送り状種別"
        Me.cmbPrint_no.Location = New System.Drawing.Point(779, 8)
        Me.cmbPrint_no.Name = "cmbPrint_no"
        Me.cmbPrint_no.Size = New System.Drawing.Size(200, 20)
        Me.cmbPrint_no.TabIndex = 5
        Me.cmbPrint_no.Value = ""
        '
        'lblSongaiyosyo_amn
        '
        Me.lblSongaiyosyo_amn.AutoSize = True
        Me.lblSongaiyosyo_amn.BackColor = System.Drawing.SystemColors.Control
        Me.lblSongaiyosyo_amn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSongaiyosyo_amn.GuideText = Nothing
        Me.lblSongaiyosyo_amn.Location = New System.Drawing.Point(434, 9)
        Me.lblSongaiyosyo_amn.Name = "lblSongaiyosyo_amn"
        Me.lblSongaiyosyo_amn.Size = New System.Drawing.Size(65, 12)
        Me.lblSongaiyosyo_amn.TabIndex = 86
        Me.lblSongaiyosyo_amn.Tag = "songaiyosyo_amn"
        Me.lblSongaiyosyo_amn.Text = "損害要償額"
        Me.lblSongaiyosyo_amn.Value = "損害要償額"
        '
        'txtSongaiyosyo_amn
        '
        Me.txtSongaiyosyo_amn.AllowMinus = False
        Me.txtSongaiyosyo_amn.BackColor = System.Drawing.Color.White
        Me.txtSongaiyosyo_amn.BgColor = System.Drawing.Color.White
        Me.txtSongaiyosyo_amn.CanCustomilze = True
        Me.txtSongaiyosyo_amn.DecMaxValue = CType(9999999, Long)
        Me.txtSongaiyosyo_amn.DecMinValue = CType(0, Long)
        Me.txtSongaiyosyo_amn.DecPlaces = 0
        Me.txtSongaiyosyo_amn.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSongaiyosyo_amn.Format = "#,##0"
        Me.txtSongaiyosyo_amn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSongaiyosyo_amn.GuideText = Nothing
        Me.txtSongaiyosyo_amn.HighLightText = True
        Me.txtSongaiyosyo_amn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSongaiyosyo_amn.IsRequired = False
        Me.txtSongaiyosyo_amn.LinkLabelControl = Nothing
        Me.txtSongaiyosyo_amn.Location = New System.Drawing.Point(501, 6)
        Me.txtSongaiyosyo_amn.MaxLength = 7
        Me.txtSongaiyosyo_amn.Name = "txtSongaiyosyo_amn"
        Me.txtSongaiyosyo_amn.Sign = False
        Me.txtSongaiyosyo_amn.Size = New System.Drawing.Size(58, 19)
        Me.txtSongaiyosyo_amn.TabIndex = 3
        Me.txtSongaiyosyo_amn.Tag = "9"
        Me.txtSongaiyosyo_amn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSongaiyosyo_amn.Value = ""
        '
        'LabelEx1
        '
        Me.LabelEx1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabelEx1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(777, 6)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(204, 24)
        Me.LabelEx1.TabIndex = 87
        Me.LabelEx1.Value = ""
        '
        'PnlJyuryo_sbt
        '
        Me.PnlJyuryo_sbt.BackColor = System.Drawing.Color.Transparent
        Me.PnlJyuryo_sbt.Controls.Add(Me.rdo_Jyuryo_sbt1)
        Me.PnlJyuryo_sbt.Controls.Add(Me.rdo_Jyuryo_sbt0)
        Me.PnlJyuryo_sbt.Location = New System.Drawing.Point(607, 4)
        Me.PnlJyuryo_sbt.Name = "PnlJyuryo_sbt"
        Me.PnlJyuryo_sbt.Size = New System.Drawing.Size(91, 23)
        Me.PnlJyuryo_sbt.TabIndex = 4
        '
        'rdo_Jyuryo_sbt1
        '
        Me.rdo_Jyuryo_sbt1.AutoSize = True
        Me.rdo_Jyuryo_sbt1.CanCustomilze = True
        Me.rdo_Jyuryo_sbt1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdo_Jyuryo_sbt1.GuideText = Nothing
        Me.rdo_Jyuryo_sbt1.Location = New System.Drawing.Point(48, 3)
        Me.rdo_Jyuryo_sbt1.Name = "rdo_Jyuryo_sbt1"
        Me.rdo_Jyuryo_sbt1.Size = New System.Drawing.Size(41, 16)
        Me.rdo_Jyuryo_sbt1.TabIndex = 2
        Me.rdo_Jyuryo_sbt1.Tag = "rdo_Jyuryo_sbt1"
        Me.rdo_Jyuryo_sbt1.Text = "あり"
        Me.rdo_Jyuryo_sbt1.UseVisualStyleBackColor = True
        Me.rdo_Jyuryo_sbt1.Value = False
        '
        'rdo_Jyuryo_sbt0
        '
        Me.rdo_Jyuryo_sbt0.AutoSize = True
        Me.rdo_Jyuryo_sbt0.CanCustomilze = True
        Me.rdo_Jyuryo_sbt0.Checked = True
        Me.rdo_Jyuryo_sbt0.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdo_Jyuryo_sbt0.GuideText = Nothing
        Me.rdo_Jyuryo_sbt0.Location = New System.Drawing.Point(4, 3)
        Me.rdo_Jyuryo_sbt0.Name = "rdo_Jyuryo_sbt0"
        Me.rdo_Jyuryo_sbt0.Size = New System.Drawing.Size(42, 16)
        Me.rdo_Jyuryo_sbt0.TabIndex = 1
        Me.rdo_Jyuryo_sbt0.TabStop = True
        Me.rdo_Jyuryo_sbt0.Tag = "rdo_Jyuryo_sbt0"
        Me.rdo_Jyuryo_sbt0.Text = "なし"
        Me.rdo_Jyuryo_sbt0.UseVisualStyleBackColor = True
        Me.rdo_Jyuryo_sbt0.Value = True
        '
        'lbl_Jyuryo_sbt
        '
        Me.lbl_Jyuryo_sbt.AutoSize = True
        Me.lbl_Jyuryo_sbt.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_Jyuryo_sbt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lbl_Jyuryo_sbt.GuideText = Nothing
        Me.lbl_Jyuryo_sbt.Location = New System.Drawing.Point(577, 9)
        Me.lbl_Jyuryo_sbt.Name = "lbl_Jyuryo_sbt"
        Me.lbl_Jyuryo_sbt.Size = New System.Drawing.Size(29, 12)
        Me.lbl_Jyuryo_sbt.TabIndex = 110
        Me.lbl_Jyuryo_sbt.Tag = "Lbl_Jyuryo_kbn"
        Me.lbl_Jyuryo_sbt.Text = "重量"
        Me.lbl_Jyuryo_sbt.Value = "重量"
        '
        'ucl420107H02P01V01_Value_02
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PnlJyuryo_sbt)
        Me.Controls.Add(Me.lbl_Jyuryo_sbt)
        Me.Controls.Add(Me.lblSongaiyosyo_amn)
        Me.Controls.Add(Me.txtSongaiyosyo_amn)
        Me.Controls.Add(Me.cmbPrint_no)
        Me.Controls.Add(Me.lblPrint_no)
        Me.Controls.Add(Me.lblKakitome_security_sbt)
        Me.Controls.Add(Me.lblMotochaku_sbt)
        Me.Controls.Add(Me.pnlKakitome_security_sbt)
        Me.Controls.Add(Me.pnlMotochaku_sbt)
        Me.Controls.Add(Me.LabelEx1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_02"
        Me.Size = New System.Drawing.Size(992, 50)
        Me.Tag = "grp_yubin_sbt"
        Me.pnlMotochaku_sbt.ResumeLayout(False)
        Me.pnlMotochaku_sbt.PerformLayout()
        Me.pnlKakitome_security_sbt.ResumeLayout(False)
        Me.pnlKakitome_security_sbt.PerformLayout()
        CType(Me.lblMotochaku_sbt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblKakitome_security_sbt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrint_no, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSongaiyosyo_amn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSongaiyosyo_amn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlJyuryo_sbt.ResumeLayout(False)
        Me.PnlJyuryo_sbt.PerformLayout()
        CType(Me.lbl_Jyuryo_sbt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlMotochaku_sbt As System.Windows.Forms.Panel
    Friend WithEvents rdoDaibiki_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoChaku_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoMoto_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents pnlKakitome_security_sbt As System.Windows.Forms.Panel
    Friend WithEvents rdoKakitome_security_sbt2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoKakitome_security_sbt0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lblMotochaku_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblKakitome_security_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblPrint_no As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbPrint_no As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblSongaiyosyo_amn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtSongaiyosyo_amn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents PnlJyuryo_sbt As System.Windows.Forms.Panel
    Friend WithEvents rdo_Jyuryo_sbt1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdo_Jyuryo_sbt0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lbl_Jyuryo_sbt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
End Class
