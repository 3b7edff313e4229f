<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_09_01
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

    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはコンポーネント デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRyokinKeisan = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ryokin_unchin_amt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.tokushu_ryokin_amt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.unchin_total_amt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        CType(Me.btnRyokinKeisan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ryokin_unchin_amt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tokushu_ryokin_amt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unchin_total_amt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRyokinKeisan
        '
        Me.btnRyokinKeisan.Assembly = ""
        Me.btnRyokinKeisan.CanCustomilze = True
        Me.btnRyokinKeisan.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 82
        Me.Label2.Text = "料金／運賃"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(365, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "合計"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(185, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 84
        Me.Label5.Text = "特殊取扱料金"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 12)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "※割引金額は、運賃より差し引かれています。"
        Me.Label1.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(361, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 12)
        Me.Label3.TabIndex = 83
        Me.Label3.Text = "(税込)"
        '
        'ryokin_unchin_amt
        '
        Me.ryokin_unchin_amt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.ryokin_unchin_amt.GuideText = Nothing
        Me.ryokin_unchin_amt.Location = New System.Drawing.Point(92, 46)
        Me.ryokin_unchin_amt.Name = "ryokin_unchin_amt"
        Me.ryokin_unchin_amt.Size = New System.Drawing.Size(63, 12)
        Me.ryokin_unchin_amt.TabIndex = 88
        Me.ryokin_unchin_amt.Text = "0"
        Me.ryokin_unchin_amt.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ryokin_unchin_amt.Value = "0"
        '
        'tokushu_ryokin_amt
        '
        Me.tokushu_ryokin_amt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.tokushu_ryokin_amt.GuideText = Nothing
        Me.tokushu_ryokin_amt.Location = New System.Drawing.Point(264, 47)
        Me.tokushu_ryokin_amt.Name = "tokushu_ryokin_amt"
        Me.tokushu_ryokin_amt.Size = New System.Drawing.Size(63, 12)
        Me.tokushu_ryokin_amt.TabIndex = 88
        Me.tokushu_ryokin_amt.Text = "0"
        Me.tokushu_ryokin_amt.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.tokushu_ryokin_amt.Value = "0"
        '
        'unchin_total_amt
        '
        Me.unchin_total_amt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.unchin_total_amt.GuideText = Nothing
        Me.unchin_total_amt.Location = New System.Drawing.Point(405, 47)
        Me.unchin_total_amt.Name = "unchin_total_amt"
        Me.unchin_total_amt.Size = New System.Drawing.Size(63, 12)
        Me.unchin_total_amt.TabIndex = 88
        Me.unchin_total_amt.Text = "0"
        Me.unchin_total_amt.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.unchin_total_amt.Value = "0"
        '
        'ucl420107H02P01V01_Value_09_01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "料金／運賃情報"
        Me.Controls.Add(Me.unchin_total_amt)
        Me.Controls.Add(Me.tokushu_ryokin_amt)
        Me.Controls.Add(Me.ryokin_unchin_amt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnRyokinKeisan)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_09_01"
        Me.Size = New System.Drawing.Size(480, 85)
        Me.Tag = "grp_unchin"
        Me.Controls.SetChildIndex(Me.btnRyokinKeisan, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.ryokin_unchin_amt, 0)
        Me.Controls.SetChildIndex(Me.tokushu_ryokin_amt, 0)
        Me.Controls.SetChildIndex(Me.unchin_total_amt, 0)
        CType(Me.btnRyokinKeisan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ryokin_unchin_amt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tokushu_ryokin_amt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unchin_total_amt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRyokinKeisan As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ryokin_unchin_amt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents tokushu_ryokin_amt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents unchin_total_amt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx

End Class
