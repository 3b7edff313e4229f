<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_03
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDaibiki_shinadai_kingaku = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber
        Me.txtDaibiki_shinashohizei_kingaku = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber
        Me.lblDaibiki_shinadai_kingaku = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblDaibiki_shinashohizei_kingaku = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblDaibiki_shinasokin_amn2 = New System.Windows.Forms.Label
        Me.lblDaibiki_shinainshizei_kingaku2 = New System.Windows.Forms.Label
        Me.lblDaibiki_shinasokin_kingaku2 = New System.Windows.Forms.Label
        Me.lblDaibiki_shinainshizei_kingaku = New System.Windows.Forms.Label
        Me.lblDaibiki_shinasokin_kingaku = New System.Windows.Forms.Label
        Me.lblDaibiki_shinasokin_amn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.btnDaibiki = New System.Windows.Forms.Button
        Me.lblDaibikiShohizeiChusyaku = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        CType(Me.txtDaibiki_shinadai_kingaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaibiki_shinashohizei_kingaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDaibiki_shinadai_kingaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDaibiki_shinashohizei_kingaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDaibiki_shinasokin_amn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDaibikiShohizeiChusyaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDaibiki_shinadai_kingaku
        '
        Me.txtDaibiki_shinadai_kingaku.AllowMinus = False
        Me.txtDaibiki_shinadai_kingaku.BackColor = System.Drawing.Color.White
        Me.txtDaibiki_shinadai_kingaku.BgColor = System.Drawing.Color.White
        Me.txtDaibiki_shinadai_kingaku.CanCustomilze = True
        Me.txtDaibiki_shinadai_kingaku.DecMaxValue = CType(9999999, Long)
        Me.txtDaibiki_shinadai_kingaku.DecMinValue = CType(0, Long)
        Me.txtDaibiki_shinadai_kingaku.DecPlaces = 0
        Me.txtDaibiki_shinadai_kingaku.FocusColor = System.Drawing.Color.LightBlue
        Me.txtDaibiki_shinadai_kingaku.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.txtDaibiki_shinadai_kingaku.ForeColor = System.Drawing.Color.Black
        Me.txtDaibiki_shinadai_kingaku.Format = "#,##0"
        Me.txtDaibiki_shinadai_kingaku.Group = CType(0, Short)
        Me.txtDaibiki_shinadai_kingaku.GuideText = Nothing
        Me.txtDaibiki_shinadai_kingaku.HighLightText = True
        Me.txtDaibiki_shinadai_kingaku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDaibiki_shinadai_kingaku.IsRequired = False
        Me.txtDaibiki_shinadai_kingaku.LinkLabelControl = Nothing
        Me.txtDaibiki_shinadai_kingaku.Location = New System.Drawing.Point(90, 20)
        Me.txtDaibiki_shinadai_kingaku.MaxLength = 7
        Me.txtDaibiki_shinadai_kingaku.Name = "txtDaibiki_shinadai_kingaku"
        Me.txtDaibiki_shinadai_kingaku.Sign = False
        Me.txtDaibiki_shinadai_kingaku.Size = New System.Drawing.Size(55, 19)
        Me.txtDaibiki_shinadai_kingaku.TabIndex = 1
        Me.txtDaibiki_shinadai_kingaku.Tag = "9"
        Me.txtDaibiki_shinadai_kingaku.Text = "1,234,567"
        Me.txtDaibiki_shinadai_kingaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDaibiki_shinadai_kingaku.Value = "1,234,567"
        '
        'txtDaibiki_shinashohizei_kingaku
        '
        Me.txtDaibiki_shinashohizei_kingaku.AllowMinus = False
        Me.txtDaibiki_shinashohizei_kingaku.BackColor = System.Drawing.Color.White
        Me.txtDaibiki_shinashohizei_kingaku.BgColor = System.Drawing.Color.White
        Me.txtDaibiki_shinashohizei_kingaku.CanCustomilze = True
        Me.txtDaibiki_shinashohizei_kingaku.DecMaxValue = CType(9999999, Long)
        Me.txtDaibiki_shinashohizei_kingaku.DecMinValue = CType(0, Long)
        Me.txtDaibiki_shinashohizei_kingaku.DecPlaces = 0
        Me.txtDaibiki_shinashohizei_kingaku.FocusColor = System.Drawing.Color.LightBlue
        Me.txtDaibiki_shinashohizei_kingaku.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.txtDaibiki_shinashohizei_kingaku.Format = "#,##0"
        Me.txtDaibiki_shinashohizei_kingaku.Group = CType(0, Short)
        Me.txtDaibiki_shinashohizei_kingaku.GuideText = Nothing
        Me.txtDaibiki_shinashohizei_kingaku.HighLightText = True
        Me.txtDaibiki_shinashohizei_kingaku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDaibiki_shinashohizei_kingaku.IsRequired = False
        Me.txtDaibiki_shinashohizei_kingaku.LinkLabelControl = Nothing
        Me.txtDaibiki_shinashohizei_kingaku.Location = New System.Drawing.Point(262, 20)
        Me.txtDaibiki_shinashohizei_kingaku.MaxLength = 7
        Me.txtDaibiki_shinashohizei_kingaku.Name = "txtDaibiki_shinashohizei_kingaku"
        Me.txtDaibiki_shinashohizei_kingaku.Sign = False
        Me.txtDaibiki_shinashohizei_kingaku.Size = New System.Drawing.Size(55, 19)
        Me.txtDaibiki_shinashohizei_kingaku.TabIndex = 2
        Me.txtDaibiki_shinashohizei_kingaku.Tag = "9"
        Me.txtDaibiki_shinashohizei_kingaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDaibiki_shinashohizei_kingaku.Value = ""
        '
        'lblDaibiki_shinadai_kingaku
        '
        Me.lblDaibiki_shinadai_kingaku.AutoSize = True
        Me.lblDaibiki_shinadai_kingaku.BackColor = System.Drawing.Color.Transparent
        Me.lblDaibiki_shinadai_kingaku.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblDaibiki_shinadai_kingaku.Group = CType(0, Short)
        Me.lblDaibiki_shinadai_kingaku.GuideText = Nothing
        Me.lblDaibiki_shinadai_kingaku.Location = New System.Drawing.Point(11, 25)
        Me.lblDaibiki_shinadai_kingaku.Name = "lblDaibiki_shinadai_kingaku"
        Me.lblDaibiki_shinadai_kingaku.Size = New System.Drawing.Size(77, 12)
        Me.lblDaibiki_shinadai_kingaku.TabIndex = 59
        Me.lblDaibiki_shinadai_kingaku.Tag = ""
        Me.lblDaibiki_shinadai_kingaku.Text = "代金引換金額"
        Me.lblDaibiki_shinadai_kingaku.Value = "代金引換金額"
        '
        'lblDaibiki_shinashohizei_kingaku
        '
        Me.lblDaibiki_shinashohizei_kingaku.AutoSize = True
        Me.lblDaibiki_shinashohizei_kingaku.BackColor = System.Drawing.Color.Transparent
        Me.lblDaibiki_shinashohizei_kingaku.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblDaibiki_shinashohizei_kingaku.Group = CType(0, Short)
        Me.lblDaibiki_shinashohizei_kingaku.GuideText = Nothing
        Me.lblDaibiki_shinashohizei_kingaku.Location = New System.Drawing.Point(146, 25)
        Me.lblDaibiki_shinashohizei_kingaku.Name = "lblDaibiki_shinashohizei_kingaku"
        Me.lblDaibiki_shinashohizei_kingaku.Size = New System.Drawing.Size(113, 12)
        Me.lblDaibiki_shinashohizei_kingaku.TabIndex = 60
        Me.lblDaibiki_shinashohizei_kingaku.Tag = ""
        Me.lblDaibiki_shinashohizei_kingaku.Text = "代金引換消費税金額"
        Me.lblDaibiki_shinashohizei_kingaku.Value = "代金引換消費税金額"
        '
        'lblDaibiki_shinasokin_amn2
        '
        Me.lblDaibiki_shinasokin_amn2.AutoSize = True
        Me.lblDaibiki_shinasokin_amn2.BackColor = System.Drawing.Color.Transparent
        Me.lblDaibiki_shinasokin_amn2.Location = New System.Drawing.Point(531, 23)
        Me.lblDaibiki_shinasokin_amn2.Name = "lblDaibiki_shinasokin_amn2"
        Me.lblDaibiki_shinasokin_amn2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblDaibiki_shinasokin_amn2.Size = New System.Drawing.Size(128, 15)
        Me.lblDaibiki_shinasokin_amn2.TabIndex = 66
        Me.lblDaibiki_shinasokin_amn2.Text = "(送金手数料             )"
        '
        'lblDaibiki_shinainshizei_kingaku2
        '
        Me.lblDaibiki_shinainshizei_kingaku2.AutoSize = True
        Me.lblDaibiki_shinainshizei_kingaku2.Location = New System.Drawing.Point(317, 23)
        Me.lblDaibiki_shinainshizei_kingaku2.Name = "lblDaibiki_shinainshizei_kingaku2"
        Me.lblDaibiki_shinainshizei_kingaku2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblDaibiki_shinainshizei_kingaku2.Size = New System.Drawing.Size(44, 15)
        Me.lblDaibiki_shinainshizei_kingaku2.TabIndex = 64
        Me.lblDaibiki_shinainshizei_kingaku2.Text = "印紙税"
        '
        'lblDaibiki_shinasokin_kingaku2
        '
        Me.lblDaibiki_shinasokin_kingaku2.AutoSize = True
        Me.lblDaibiki_shinasokin_kingaku2.Location = New System.Drawing.Point(413, 23)
        Me.lblDaibiki_shinasokin_kingaku2.Name = "lblDaibiki_shinasokin_kingaku2"
        Me.lblDaibiki_shinasokin_kingaku2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblDaibiki_shinasokin_kingaku2.Size = New System.Drawing.Size(56, 15)
        Me.lblDaibiki_shinasokin_kingaku2.TabIndex = 61
        Me.lblDaibiki_shinasokin_kingaku2.Text = "送金金額"
        '
        'lblDaibiki_shinainshizei_kingaku
        '
        Me.lblDaibiki_shinainshizei_kingaku.Location = New System.Drawing.Point(363, 23)
        Me.lblDaibiki_shinainshizei_kingaku.Name = "lblDaibiki_shinainshizei_kingaku"
        Me.lblDaibiki_shinainshizei_kingaku.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblDaibiki_shinainshizei_kingaku.Size = New System.Drawing.Size(47, 15)
        Me.lblDaibiki_shinainshizei_kingaku.TabIndex = 62
        Me.lblDaibiki_shinainshizei_kingaku.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDaibiki_shinasokin_kingaku
        '
        Me.lblDaibiki_shinasokin_kingaku.Location = New System.Drawing.Point(471, 23)
        Me.lblDaibiki_shinasokin_kingaku.Name = "lblDaibiki_shinasokin_kingaku"
        Me.lblDaibiki_shinasokin_kingaku.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblDaibiki_shinasokin_kingaku.Size = New System.Drawing.Size(59, 15)
        Me.lblDaibiki_shinasokin_kingaku.TabIndex = 63
        Me.lblDaibiki_shinasokin_kingaku.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDaibiki_shinasokin_amn
        '
        Me.lblDaibiki_shinasokin_amn.BackColor = System.Drawing.Color.Transparent
        Me.lblDaibiki_shinasokin_amn.Group = CType(0, Short)
        Me.lblDaibiki_shinasokin_amn.GuideText = Nothing
        Me.lblDaibiki_shinasokin_amn.Location = New System.Drawing.Point(600, 26)
        Me.lblDaibiki_shinasokin_amn.Name = "lblDaibiki_shinasokin_amn"
        Me.lblDaibiki_shinasokin_amn.Size = New System.Drawing.Size(48, 12)
        Me.lblDaibiki_shinasokin_amn.TabIndex = 67
        Me.lblDaibiki_shinasokin_amn.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDaibiki_shinasokin_amn.Value = ""
        '
        'btnDaibiki
        '
        Me.btnDaibiki.Location = New System.Drawing.Point(902, 20)
        Me.btnDaibiki.Name = "btnDaibiki"
        Me.btnDaibiki.Size = New System.Drawing.Size(74, 23)
        Me.btnDaibiki.TabIndex = 68
        Me.btnDaibiki.Text = "代引設定"
        Me.btnDaibiki.UseVisualStyleBackColor = True
        '
        'lblDaibikiShohizeiChusyaku
        '
        Me.lblDaibikiShohizeiChusyaku.AutoSize = True
        Me.lblDaibikiShohizeiChusyaku.BackColor = System.Drawing.Color.Transparent
        Me.lblDaibikiShohizeiChusyaku.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDaibikiShohizeiChusyaku.ForeColor = System.Drawing.Color.Black
        Me.lblDaibikiShohizeiChusyaku.Group = CType(0, Short)
        Me.lblDaibikiShohizeiChusyaku.GuideText = Nothing
        Me.lblDaibikiShohizeiChusyaku.Location = New System.Drawing.Point(11, 42)
        Me.lblDaibikiShohizeiChusyaku.Name = "lblDaibikiShohizeiChusyaku"
        Me.lblDaibikiShohizeiChusyaku.Size = New System.Drawing.Size(481, 12)
        Me.lblDaibikiShohizeiChusyaku.TabIndex = 71
        Me.lblDaibikiShohizeiChusyaku.Tag = ""
        Me.lblDaibikiShohizeiChusyaku.Text = "※消費税金額は代引関連設定マスタで設定した税率で算出。" & Global.Microsoft.VisualBasic.ChrW(12288) & "異なる場合は、適宜修正願いま" & _
            "す。"
        Me.lblDaibikiShohizeiChusyaku.Value = "※消費税金額は代引関連設定マスタで設定した税率で算出。" & Global.Microsoft.VisualBasic.ChrW(12288) & "異なる場合は、適宜修正願いま" & _
            "す。"
        '
        'ucl420107H02P01V01_Value_03
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "代引情報"
        Me.Controls.Add(Me.lblDaibikiShohizeiChusyaku)
        Me.Controls.Add(Me.btnDaibiki)
        Me.Controls.Add(Me.lblDaibiki_shinasokin_amn)
        Me.Controls.Add(Me.lblDaibiki_shinasokin_amn2)
        Me.Controls.Add(Me.lblDaibiki_shinainshizei_kingaku2)
        Me.Controls.Add(Me.lblDaibiki_shinasokin_kingaku2)
        Me.Controls.Add(Me.lblDaibiki_shinainshizei_kingaku)
        Me.Controls.Add(Me.lblDaibiki_shinasokin_kingaku)
        Me.Controls.Add(Me.lblDaibiki_shinadai_kingaku)
        Me.Controls.Add(Me.lblDaibiki_shinashohizei_kingaku)
        Me.Controls.Add(Me.txtDaibiki_shinashohizei_kingaku)
        Me.Controls.Add(Me.txtDaibiki_shinadai_kingaku)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_03"
        Me.Size = New System.Drawing.Size(992, 61)
        Me.Tag = "grp_daibiki"
        Me.Controls.SetChildIndex(Me.txtDaibiki_shinadai_kingaku, 0)
        Me.Controls.SetChildIndex(Me.txtDaibiki_shinashohizei_kingaku, 0)
        Me.Controls.SetChildIndex(Me.lblDaibiki_shinashohizei_kingaku, 0)
        Me.Controls.SetChildIndex(Me.lblDaibiki_shinadai_kingaku, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.lblDaibiki_shinasokin_kingaku, 0)
        Me.Controls.SetChildIndex(Me.lblDaibiki_shinainshizei_kingaku, 0)
        Me.Controls.SetChildIndex(Me.lblDaibiki_shinasokin_kingaku2, 0)
        Me.Controls.SetChildIndex(Me.lblDaibiki_shinainshizei_kingaku2, 0)
        Me.Controls.SetChildIndex(Me.lblDaibiki_shinasokin_amn2, 0)
        Me.Controls.SetChildIndex(Me.lblDaibiki_shinasokin_amn, 0)
        Me.Controls.SetChildIndex(Me.btnDaibiki, 0)
        Me.Controls.SetChildIndex(Me.lblDaibikiShohizeiChusyaku, 0)
        CType(Me.txtDaibiki_shinadai_kingaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaibiki_shinashohizei_kingaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDaibiki_shinadai_kingaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDaibiki_shinashohizei_kingaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDaibiki_shinasokin_amn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDaibikiShohizeiChusyaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDaibiki_shinadai_kingaku As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber
    Friend WithEvents txtDaibiki_shinashohizei_kingaku As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber
    Friend WithEvents lblDaibiki_shinadai_kingaku As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblDaibiki_shinashohizei_kingaku As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblDaibiki_shinasokin_amn2 As System.Windows.Forms.Label
    Friend WithEvents lblDaibiki_shinainshizei_kingaku2 As System.Windows.Forms.Label
    Friend WithEvents lblDaibiki_shinasokin_kingaku2 As System.Windows.Forms.Label
    Friend WithEvents lblDaibiki_shinainshizei_kingaku As System.Windows.Forms.Label
    Friend WithEvents lblDaibiki_shinasokin_kingaku As System.Windows.Forms.Label
    Friend WithEvents lblDaibiki_shinasokin_amn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnDaibiki As System.Windows.Forms.Button
    Friend WithEvents lblDaibikiShohizeiChusyaku As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx

End Class
