<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_09
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    'UserControl は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
        Me.btnRyokinKeisan = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.pnlWari_kbn = New System.Windows.Forms.Panel
        Me.rdoYupack_fukusuwari_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoYupack_doitsuwari_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoWari_kbn0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.lblWari_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.unchin_total_amt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.tokushu_ryokin_amt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.ryokin_unchin_amt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        CType(Me.btnRyokinKeisan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWari_kbn.SuspendLayout()
        CType(Me.lblWari_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unchin_total_amt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tokushu_ryokin_amt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ryokin_unchin_amt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRyokinKeisan
        '
        Me.btnRyokinKeisan.Assembly = ""
        Me.btnRyokinKeisan.CanCustomilze = True
        Me.btnRyokinKeisan.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnRyokinKeisan.GuideText = Nothing
        Me.btnRyokinKeisan.Location = New System.Drawing.Point(15, 20)
        Me.btnRyokinKeisan.Method = ""
        Me.btnRyokinKeisan.Name = "btnRyokinKeisan"
        Me.btnRyokinKeisan.Parameter = ""
        Me.btnRyokinKeisan.Size = New System.Drawing.Size(105, 23)
        Me.btnRyokinKeisan.TabIndex = 1
        Me.btnRyokinKeisan.TabStop = False
        Me.btnRyokinKeisan.Text = "料金／運賃計算"
        Me.btnRyokinKeisan.UseVisualStyleBackColor = True
        Me.btnRyokinKeisan.Value = Nothing
        '
        'pnlWari_kbn
        '
        Me.pnlWari_kbn.BackColor = System.Drawing.Color.Transparent
        Me.pnlWari_kbn.Controls.Add(Me.rdoYupack_fukusuwari_kbn)
        Me.pnlWari_kbn.Controls.Add(Me.rdoYupack_doitsuwari_kbn)
        Me.pnlWari_kbn.Controls.Add(Me.rdoWari_kbn0)
        Me.pnlWari_kbn.Location = New System.Drawing.Point(159, 20)
        Me.pnlWari_kbn.Name = "pnlWari_kbn"
        Me.pnlWari_kbn.Size = New System.Drawing.Size(293, 20)
        Me.pnlWari_kbn.TabIndex = 2
        '
        'rdoYupack_fukusuwari_kbn
        '
        Me.rdoYupack_fukusuwari_kbn.AutoSize = True
        Me.rdoYupack_fukusuwari_kbn.CanCustomilze = True
        Me.rdoYupack_fukusuwari_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoYupack_fukusuwari_kbn.GuideText = Nothing
        Me.rdoYupack_fukusuwari_kbn.Location = New System.Drawing.Point(167, 2)
        Me.rdoYupack_fukusuwari_kbn.Name = "rdoYupack_fukusuwari_kbn"
        Me.rdoYupack_fukusuwari_kbn.Size = New System.Drawing.Size(95, 16)
        Me.rdoYupack_fukusuwari_kbn.TabIndex = 3
        Me.rdoYupack_fukusuwari_kbn.Text = "複数個口割引"
        Me.rdoYupack_fukusuwari_kbn.UseVisualStyleBackColor = True
        Me.rdoYupack_fukusuwari_kbn.Value = False
        '
        'rdoYupack_doitsuwari_kbn
        '
        Me.rdoYupack_doitsuwari_kbn.AutoSize = True
        Me.rdoYupack_doitsuwari_kbn.CanCustomilze = True
        Me.rdoYupack_doitsuwari_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoYupack_doitsuwari_kbn.GuideText = Nothing
        Me.rdoYupack_doitsuwari_kbn.Location = New System.Drawing.Point(59, 2)
        Me.rdoYupack_doitsuwari_kbn.Name = "rdoYupack_doitsuwari_kbn"
        Me.rdoYupack_doitsuwari_kbn.Size = New System.Drawing.Size(102, 16)
        Me.rdoYupack_doitsuwari_kbn.TabIndex = 2
        Me.rdoYupack_doitsuwari_kbn.Text = "同一あて先割引"
        Me.rdoYupack_doitsuwari_kbn.UseVisualStyleBackColor = True
        Me.rdoYupack_doitsuwari_kbn.Value = False
        '
        'rdoWari_kbn0
        '
        Me.rdoWari_kbn0.AutoSize = True
        Me.rdoWari_kbn0.CanCustomilze = True
        Me.rdoWari_kbn0.Checked = True
        Me.rdoWari_kbn0.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoWari_kbn0.GuideText = Nothing
        Me.rdoWari_kbn0.Location = New System.Drawing.Point(11, 2)
        Me.rdoWari_kbn0.Name = "rdoWari_kbn0"
        Me.rdoWari_kbn0.Size = New System.Drawing.Size(42, 16)
        Me.rdoWari_kbn0.TabIndex = 1
        Me.rdoWari_kbn0.TabStop = True
        Me.rdoWari_kbn0.Text = "なし"
        Me.rdoWari_kbn0.UseVisualStyleBackColor = True
        Me.rdoWari_kbn0.Value = True
        '
        'lblWari_kbn
        '
        Me.lblWari_kbn.AutoSize = True
        Me.lblWari_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblWari_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblWari_kbn.GuideText = Nothing
        Me.lblWari_kbn.Location = New System.Drawing.Point(121, 24)
        Me.lblWari_kbn.Name = "lblWari_kbn"
        Me.lblWari_kbn.Size = New System.Drawing.Size(29, 12)
        Me.lblWari_kbn.TabIndex = 75
        Me.lblWari_kbn.Tag = ""
        Me.lblWari_kbn.Text = "割引"
        Me.lblWari_kbn.Value = "割引"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "料金／運賃"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(365, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 77
        Me.Label6.Text = "合計"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(185, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 78
        Me.Label5.Text = "特殊取扱料金"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 12)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "※割引金額は、運賃より差し引かれています。"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(361, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 12)
        Me.Label3.TabIndex = 77
        Me.Label3.Text = "(税込)"
        '
        'unchin_total_amt
        '
        Me.unchin_total_amt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.unchin_total_amt.GuideText = Nothing
        Me.unchin_total_amt.Location = New System.Drawing.Point(405, 47)
        Me.unchin_total_amt.Name = "unchin_total_amt"
        Me.unchin_total_amt.Size = New System.Drawing.Size(63, 12)
        Me.unchin_total_amt.TabIndex = 92
        Me.unchin_total_amt.Text = "0"
        Me.unchin_total_amt.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.unchin_total_amt.Value = "0"
        '
        'tokushu_ryokin_amt
        '
        Me.tokushu_ryokin_amt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.tokushu_ryokin_amt.GuideText = Nothing
        Me.tokushu_ryokin_amt.Location = New System.Drawing.Point(264, 47)
        Me.tokushu_ryokin_amt.Name = "tokushu_ryokin_amt"
        Me.tokushu_ryokin_amt.Size = New System.Drawing.Size(63, 12)
        Me.tokushu_ryokin_amt.TabIndex = 91
        Me.tokushu_ryokin_amt.Text = "0"
        Me.tokushu_ryokin_amt.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.tokushu_ryokin_amt.Value = "0"
        '
        'ryokin_unchin_amt
        '
        Me.ryokin_unchin_amt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.ryokin_unchin_amt.GuideText = Nothing
        Me.ryokin_unchin_amt.Location = New System.Drawing.Point(92, 46)
        Me.ryokin_unchin_amt.Name = "ryokin_unchin_amt"
        Me.ryokin_unchin_amt.Size = New System.Drawing.Size(63, 12)
        Me.ryokin_unchin_amt.TabIndex = 90
        Me.ryokin_unchin_amt.Text = "0"
        Me.ryokin_unchin_amt.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ryokin_unchin_amt.Value = "0"
        '
        'ucl420107H02P01V01_Value_09
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "料金／運賃情報"
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.pnlWari_kbn)
        Me.Controls.Add(Me.btnRyokinKeisan)
        Me.Controls.Add(Me.lblWari_kbn)
        Me.Controls.Add(Me.unchin_total_amt)
        Me.Controls.Add(Me.tokushu_ryokin_amt)
        Me.Controls.Add(Me.ryokin_unchin_amt)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_09"
        Me.Size = New System.Drawing.Size(480, 85)
        Me.Tag = "grp_unchin"
        Me.Controls.SetChildIndex(Me.ryokin_unchin_amt, 0)
        Me.Controls.SetChildIndex(Me.tokushu_ryokin_amt, 0)
        Me.Controls.SetChildIndex(Me.unchin_total_amt, 0)
        Me.Controls.SetChildIndex(Me.lblWari_kbn, 0)
        Me.Controls.SetChildIndex(Me.btnRyokinKeisan, 0)
        Me.Controls.SetChildIndex(Me.pnlWari_kbn, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        CType(Me.btnRyokinKeisan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWari_kbn.ResumeLayout(False)
        Me.pnlWari_kbn.PerformLayout()
        CType(Me.lblWari_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unchin_total_amt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tokushu_ryokin_amt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ryokin_unchin_amt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRyokinKeisan As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents pnlWari_kbn As System.Windows.Forms.Panel
    Friend WithEvents rdoYupack_fukusuwari_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoYupack_doitsuwari_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoWari_kbn0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lblWari_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents unchin_total_amt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents tokushu_ryokin_amt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents ryokin_unchin_amt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
End Class
