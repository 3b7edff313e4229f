<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_01_02
    Inherits Z01I01V01.Controls.CollapseGroupBox

    'ユーザーコントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.btnHaisoyoteidd_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rdoHaisoyoteitime_kbn2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoHaisoyoteitime_kbn1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.lblHaisoyoteidd_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtHaisoyoteidd_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
        Me.lblUketsuke_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblJyuchu_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtJyuchu_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtOkyakusama_kanri_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.lblOkyakusama_kanri_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtTsuiseki_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.lblTsuiseki_no = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtUketsuke_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        CType(Me.btnHaisoyoteidd_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.lblHaisoyoteidd_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaisoyoteidd_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUketsuke_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblJyuchu_no, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuchu_no, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOkyakusama_kanri_no, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOkyakusama_kanri_no, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTsuiseki_no, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTsuiseki_no, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUketsuke_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHaisoyoteidd_ymd
        '
        Me.btnHaisoyoteidd_ymd.Assembly = ""
        Me.btnHaisoyoteidd_ymd.CanCustomilze = True
        Me.btnHaisoyoteidd_ymd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHaisoyoteidd_ymd.Group = CType(0, Short)
        Me.btnHaisoyoteidd_ymd.GuideText = Nothing
        Me.btnHaisoyoteidd_ymd.Location = New System.Drawing.Point(446, 22)
        Me.btnHaisoyoteidd_ymd.Method = ""
        Me.btnHaisoyoteidd_ymd.Name = "btnHaisoyoteidd_ymd"
        Me.btnHaisoyoteidd_ymd.Parameter = ""
        Me.btnHaisoyoteidd_ymd.Size = New System.Drawing.Size(23, 23)
        Me.btnHaisoyoteidd_ymd.TabIndex = 4
        Me.btnHaisoyoteidd_ymd.TabStop = False
        Me.btnHaisoyoteidd_ymd.Text = "▼"
        Me.btnHaisoyoteidd_ymd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHaisoyoteidd_ymd.UseVisualStyleBackColor = True
        Me.btnHaisoyoteidd_ymd.Value = Nothing
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rdoHaisoyoteitime_kbn2)
        Me.Panel1.Controls.Add(Me.rdoHaisoyoteitime_kbn1)
        Me.Panel1.Location = New System.Drawing.Point(475, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(140, 20)
        Me.Panel1.TabIndex = 5
        '
        'rdoHaisoyoteitime_kbn2
        '
        Me.rdoHaisoyoteitime_kbn2.AutoSize = True
        Me.rdoHaisoyoteitime_kbn2.CanCustomilze = True
        Me.rdoHaisoyoteitime_kbn2.Group = CType(0, Short)
        Me.rdoHaisoyoteitime_kbn2.GuideText = Nothing
        Me.rdoHaisoyoteitime_kbn2.Location = New System.Drawing.Point(78, 2)
        Me.rdoHaisoyoteitime_kbn2.Name = "rdoHaisoyoteitime_kbn2"
        Me.rdoHaisoyoteitime_kbn2.Size = New System.Drawing.Size(47, 16)
        Me.rdoHaisoyoteitime_kbn2.TabIndex = 3
        Me.rdoHaisoyoteitime_kbn2.Text = "午後"
        Me.rdoHaisoyoteitime_kbn2.UseVisualStyleBackColor = True
        Me.rdoHaisoyoteitime_kbn2.Value = False
        '
        'rdoHaisoyoteitime_kbn1
        '
        Me.rdoHaisoyoteitime_kbn1.AutoSize = True
        Me.rdoHaisoyoteitime_kbn1.CanCustomilze = True
        Me.rdoHaisoyoteitime_kbn1.Checked = True
        Me.rdoHaisoyoteitime_kbn1.Group = CType(0, Short)
        Me.rdoHaisoyoteitime_kbn1.GuideText = Nothing
        Me.rdoHaisoyoteitime_kbn1.Location = New System.Drawing.Point(11, 2)
        Me.rdoHaisoyoteitime_kbn1.Name = "rdoHaisoyoteitime_kbn1"
        Me.rdoHaisoyoteitime_kbn1.Size = New System.Drawing.Size(47, 16)
        Me.rdoHaisoyoteitime_kbn1.TabIndex = 2
        Me.rdoHaisoyoteitime_kbn1.TabStop = True
        Me.rdoHaisoyoteitime_kbn1.Text = "午前"
        Me.rdoHaisoyoteitime_kbn1.UseVisualStyleBackColor = True
        Me.rdoHaisoyoteitime_kbn1.Value = True
        '
        'lblHaisoyoteidd_ymd
        '
        Me.lblHaisoyoteidd_ymd.AutoSize = True
        Me.lblHaisoyoteidd_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.lblHaisoyoteidd_ymd.Group = CType(0, Short)
        Me.lblHaisoyoteidd_ymd.GuideText = Nothing
        Me.lblHaisoyoteidd_ymd.Location = New System.Drawing.Point(282, 25)
        Me.lblHaisoyoteidd_ymd.Name = "lblHaisoyoteidd_ymd"
        Me.lblHaisoyoteidd_ymd.Size = New System.Drawing.Size(77, 12)
        Me.lblHaisoyoteidd_ymd.TabIndex = 74
        Me.lblHaisoyoteidd_ymd.Tag = "haisoyoteidd_ymd"
        Me.lblHaisoyoteidd_ymd.Text = "発送予定日時"
        Me.lblHaisoyoteidd_ymd.Value = "発送予定日時"
        '
        'txtHaisoyoteidd_ymd
        '
        Me.txtHaisoyoteidd_ymd.BackColor = System.Drawing.Color.White
        Me.txtHaisoyoteidd_ymd.BgColor = System.Drawing.Color.White
        Me.txtHaisoyoteidd_ymd.CanCustomilze = True
        Me.txtHaisoyoteidd_ymd.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.DateTime
        Me.txtHaisoyoteidd_ymd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHaisoyoteidd_ymd.Format = Nothing
        Me.txtHaisoyoteidd_ymd.Group = CType(0, Short)
        Me.txtHaisoyoteidd_ymd.GuideText = Nothing
        Me.txtHaisoyoteidd_ymd.HighLightText = True
        Me.txtHaisoyoteidd_ymd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaisoyoteidd_ymd.IsRequired = False
        Me.txtHaisoyoteidd_ymd.LinkLabelControl = Nothing
        Me.txtHaisoyoteidd_ymd.Location = New System.Drawing.Point(371, 23)
        Me.txtHaisoyoteidd_ymd.MaxLength = 8
        Me.txtHaisoyoteidd_ymd.Name = "txtHaisoyoteidd_ymd"
        Me.txtHaisoyoteidd_ymd.Size = New System.Drawing.Size(71, 19)
        Me.txtHaisoyoteidd_ymd.TabIndex = 3
        Me.txtHaisoyoteidd_ymd.Value = ""
        '
        'lblUketsuke_ymd
        '
        Me.lblUketsuke_ymd.AutoSize = True
        Me.lblUketsuke_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.lblUketsuke_ymd.Group = CType(0, Short)
        Me.lblUketsuke_ymd.GuideText = Nothing
        Me.lblUketsuke_ymd.Location = New System.Drawing.Point(11, 25)
        Me.lblUketsuke_ymd.Name = "lblUketsuke_ymd"
        Me.lblUketsuke_ymd.Size = New System.Drawing.Size(41, 12)
        Me.lblUketsuke_ymd.TabIndex = 74
        Me.lblUketsuke_ymd.Tag = "uketsuke_ymd"
        Me.lblUketsuke_ymd.Text = "受付日"
        Me.lblUketsuke_ymd.Value = "受付日"
        '
        'lblJyuchu_no
        '
        Me.lblJyuchu_no.AutoSize = True
        Me.lblJyuchu_no.BackColor = System.Drawing.SystemColors.Control
        Me.lblJyuchu_no.Group = CType(0, Short)
        Me.lblJyuchu_no.GuideText = Nothing
        Me.lblJyuchu_no.Location = New System.Drawing.Point(306, 48)
        Me.lblJyuchu_no.Name = "lblJyuchu_no"
        Me.lblJyuchu_no.Size = New System.Drawing.Size(53, 12)
        Me.lblJyuchu_no.TabIndex = 81
        Me.lblJyuchu_no.Tag = "jyuchu_no"
        Me.lblJyuchu_no.Text = "受注番号"
        Me.lblJyuchu_no.Value = "受注番号"
        '
        'txtJyuchu_no
        '
        Me.txtJyuchu_no.AllowSpace = False
        Me.txtJyuchu_no.BackColor = System.Drawing.Color.White
        Me.txtJyuchu_no.BgColor = System.Drawing.Color.White
        Me.txtJyuchu_no.CanCustomilze = True
        Me.txtJyuchu_no.FocusColor = System.Drawing.Color.LightBlue
        Me.txtJyuchu_no.Format = Nothing
        Me.txtJyuchu_no.Group = CType(0, Short)
        Me.txtJyuchu_no.GuideText = Nothing
        Me.txtJyuchu_no.HighLightText = True
        Me.txtJyuchu_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuchu_no.IsRequired = False
        Me.txtJyuchu_no.LinkLabelControl = Nothing
        Me.txtJyuchu_no.Location = New System.Drawing.Point(371, 45)
        Me.txtJyuchu_no.MaxLength = 10
        Me.txtJyuchu_no.Name = "txtJyuchu_no"
        Me.txtJyuchu_no.Size = New System.Drawing.Size(116, 19)
        Me.txtJyuchu_no.TabIndex = 11
        Me.txtJyuchu_no.Value = ""
        '
        'txtOkyakusama_kanri_no
        '
        Me.txtOkyakusama_kanri_no.AllowSpace = False
        Me.txtOkyakusama_kanri_no.BackColor = System.Drawing.Color.White
        Me.txtOkyakusama_kanri_no.BgColor = System.Drawing.Color.White
        Me.txtOkyakusama_kanri_no.CanCustomilze = True
        Me.txtOkyakusama_kanri_no.FocusColor = System.Drawing.Color.LightBlue
        Me.txtOkyakusama_kanri_no.Format = Nothing
        Me.txtOkyakusama_kanri_no.Group = CType(0, Short)
        Me.txtOkyakusama_kanri_no.GuideText = Nothing
        Me.txtOkyakusama_kanri_no.HighLightText = True
        Me.txtOkyakusama_kanri_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOkyakusama_kanri_no.IsRequired = False
        Me.txtOkyakusama_kanri_no.LinkLabelControl = Nothing
        Me.txtOkyakusama_kanri_no.Location = New System.Drawing.Point(114, 45)
        Me.txtOkyakusama_kanri_no.MaxLength = 15
        Me.txtOkyakusama_kanri_no.Name = "txtOkyakusama_kanri_no"
        Me.txtOkyakusama_kanri_no.Size = New System.Drawing.Size(116, 19)
        Me.txtOkyakusama_kanri_no.TabIndex = 10
        Me.txtOkyakusama_kanri_no.Value = ""
        '
        'lblOkyakusama_kanri_no
        '
        Me.lblOkyakusama_kanri_no.AutoSize = True
        Me.lblOkyakusama_kanri_no.BackColor = System.Drawing.SystemColors.Control
        Me.lblOkyakusama_kanri_no.Group = CType(0, Short)
        Me.lblOkyakusama_kanri_no.GuideText = Nothing
        Me.lblOkyakusama_kanri_no.Location = New System.Drawing.Point(11, 49)
        Me.lblOkyakusama_kanri_no.Name = "lblOkyakusama_kanri_no"
        Me.lblOkyakusama_kanri_no.Size = New System.Drawing.Size(99, 12)
        Me.lblOkyakusama_kanri_no.TabIndex = 81
        Me.lblOkyakusama_kanri_no.Tag = "okyakusama_kanri_no"
        Me.lblOkyakusama_kanri_no.Text = "お客様側管理番号"
        Me.lblOkyakusama_kanri_no.Value = "お客様側管理番号"
        '
        'txtTsuiseki_no
        '
        Me.txtTsuiseki_no.AllowSpace = False
        Me.txtTsuiseki_no.BackColor = System.Drawing.Color.White
        Me.txtTsuiseki_no.BgColor = System.Drawing.Color.White
        Me.txtTsuiseki_no.CanCustomilze = True
        Me.txtTsuiseki_no.FocusColor = System.Drawing.Color.LightBlue
        Me.txtTsuiseki_no.Format = Nothing
        Me.txtTsuiseki_no.Group = CType(0, Short)
        Me.txtTsuiseki_no.GuideText = Nothing
        Me.txtTsuiseki_no.HighLightText = True
        Me.txtTsuiseki_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTsuiseki_no.IsRequired = False
        Me.txtTsuiseki_no.LinkLabelControl = Nothing
        Me.txtTsuiseki_no.Location = New System.Drawing.Point(706, 44)
        Me.txtTsuiseki_no.MaxLength = 20
        Me.txtTsuiseki_no.Name = "txtTsuiseki_no"
        Me.txtTsuiseki_no.Size = New System.Drawing.Size(116, 19)
        Me.txtTsuiseki_no.TabIndex = 12
        Me.txtTsuiseki_no.Value = ""
        '
        'lblTsuiseki_no
        '
        Me.lblTsuiseki_no.AutoSize = True
        Me.lblTsuiseki_no.BackColor = System.Drawing.SystemColors.Control
        Me.lblTsuiseki_no.Group = CType(0, Short)
        Me.lblTsuiseki_no.GuideText = Nothing
        Me.lblTsuiseki_no.Location = New System.Drawing.Point(603, 48)
        Me.lblTsuiseki_no.Name = "lblTsuiseki_no"
        Me.lblTsuiseki_no.Size = New System.Drawing.Size(93, 12)
        Me.lblTsuiseki_no.TabIndex = 81
        Me.lblTsuiseki_no.Tag = "tsuiseki_no"
        Me.lblTsuiseki_no.Text = "お問い合わせ番号"
        Me.lblTsuiseki_no.Value = "お問い合わせ番号"
        '
        'txtUketsuke_ymd
        '
        Me.txtUketsuke_ymd.AutoSize = True
        Me.txtUketsuke_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.txtUketsuke_ymd.Group = CType(0, Short)
        Me.txtUketsuke_ymd.GuideText = Nothing
        Me.txtUketsuke_ymd.Location = New System.Drawing.Point(112, 25)
        Me.txtUketsuke_ymd.Name = "txtUketsuke_ymd"
        Me.txtUketsuke_ymd.Size = New System.Drawing.Size(79, 12)
        Me.txtUketsuke_ymd.TabIndex = 82
        Me.txtUketsuke_ymd.Tag = ""
        Me.txtUketsuke_ymd.Text = "YYYY/MM/DD"
        Me.txtUketsuke_ymd.Value = "YYYY/MM/DD"
        '
        'ucl420107H02P01V01_Value_01_02
        '
        Me.Caption = "管理情報"
        Me.Controls.Add(Me.txtUketsuke_ymd)
        Me.Controls.Add(Me.lblTsuiseki_no)
        Me.Controls.Add(Me.txtTsuiseki_no)
        Me.Controls.Add(Me.lblOkyakusama_kanri_no)
        Me.Controls.Add(Me.txtOkyakusama_kanri_no)
        Me.Controls.Add(Me.lblJyuchu_no)
        Me.Controls.Add(Me.txtJyuchu_no)
        Me.Controls.Add(Me.lblHaisoyoteidd_ymd)
        Me.Controls.Add(Me.lblUketsuke_ymd)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtHaisoyoteidd_ymd)
        Me.Controls.Add(Me.btnHaisoyoteidd_ymd)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_01_02"
        Me.Size = New System.Drawing.Size(992, 73)
        Me.Tag = "grp_kanri"
        Me.Controls.SetChildIndex(Me.btnHaisoyoteidd_ymd, 0)
        Me.Controls.SetChildIndex(Me.txtHaisoyoteidd_ymd, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.lblUketsuke_ymd, 0)
        Me.Controls.SetChildIndex(Me.lblHaisoyoteidd_ymd, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.txtJyuchu_no, 0)
        Me.Controls.SetChildIndex(Me.lblJyuchu_no, 0)
        Me.Controls.SetChildIndex(Me.txtOkyakusama_kanri_no, 0)
        Me.Controls.SetChildIndex(Me.lblOkyakusama_kanri_no, 0)
        Me.Controls.SetChildIndex(Me.txtTsuiseki_no, 0)
        Me.Controls.SetChildIndex(Me.lblTsuiseki_no, 0)
        Me.Controls.SetChildIndex(Me.txtUketsuke_ymd, 0)
        CType(Me.btnHaisoyoteidd_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.lblHaisoyoteidd_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaisoyoteidd_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUketsuke_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblJyuchu_no, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuchu_no, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOkyakusama_kanri_no, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOkyakusama_kanri_no, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTsuiseki_no, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTsuiseki_no, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUketsuke_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnHaisoyoteidd_ymd As Z01I01V01.Controls.FunctionButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rdoHaisoyoteitime_kbn2 As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoHaisoyoteitime_kbn1 As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lblHaisoyoteidd_ymd As Z01I01V01.Controls.LabelEx
    Friend WithEvents txtHaisoyoteidd_ymd As Z01I01V01.Controls.EditDate
    Friend WithEvents lblUketsuke_ymd As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblJyuchu_no As Z01I01V01.Controls.LabelEx
    Friend WithEvents txtJyuchu_no As Z01I01V01.Controls.EditText
    Friend WithEvents txtOkyakusama_kanri_no As Z01I01V01.Controls.EditText
    Friend WithEvents lblOkyakusama_kanri_no As Z01I01V01.Controls.LabelEx
    Friend WithEvents txtTsuiseki_no As Z01I01V01.Controls.EditText
    Friend WithEvents lblTsuiseki_no As Z01I01V01.Controls.LabelEx
    Friend WithEvents txtUketsuke_ymd As Z01I01V01.Controls.LabelEx
End Class
