<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_15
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
        Me.cmbSetshohin_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblSetshohin_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSetshohin_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSetshohin_nm = New System.Windows.Forms.Label()
        Me.btnSetshohin_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.txtSetshohin_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        CType(Me.lblSetshohin_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSetshohin_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSetshohin_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSetshohin_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbSetshohin_kbn
        '
        Me.cmbSetshohin_kbn.BackColor = System.Drawing.Color.White
        Me.cmbSetshohin_kbn.BgColor = System.Drawing.Color.White
        Me.cmbSetshohin_kbn.CanCustomilze = True
        Me.cmbSetshohin_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSetshohin_kbn.Enabled = False
        Me.cmbSetshohin_kbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSetshohin_kbn.FormattingEnabled = True
        Me.cmbSetshohin_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.cmbSetshohin_kbn.GuideText = Nothing
        Me.cmbSetshohin_kbn.IsRequired = False
        Me.cmbSetshohin_kbn.KBN_NAME = "セット商品名ラベル印字区分"
        Me.cmbSetshohin_kbn.Location = New System.Drawing.Point(791, 22)
        Me.cmbSetshohin_kbn.Name = "cmbSetshohin_kbn"
        Me.cmbSetshohin_kbn.Size = New System.Drawing.Size(128, 20)
        Me.cmbSetshohin_kbn.TabIndex = 3
        Me.cmbSetshohin_kbn.Value = ""
        Me.cmbSetshohin_kbn.Visible = False
        '
        'lblSetshohin_cd
        '
        Me.lblSetshohin_cd.AutoSize = True
        Me.lblSetshohin_cd.BackColor = System.Drawing.SystemColors.Control
        Me.lblSetshohin_cd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblSetshohin_cd.GuideText = Nothing
        Me.lblSetshohin_cd.Location = New System.Drawing.Point(10, 26)
        Me.lblSetshohin_cd.Name = "lblSetshohin_cd"
        Me.lblSetshohin_cd.Size = New System.Drawing.Size(81, 12)
        Me.lblSetshohin_cd.TabIndex = 39
        Me.lblSetshohin_cd.Tag = "setshohin_cd"
        Me.lblSetshohin_cd.Text = "セット商品コード"
        Me.lblSetshohin_cd.Value = "セット商品コード"
        '
        'lblSetshohin_kbn
        '
        Me.lblSetshohin_kbn.AutoSize = True
        Me.lblSetshohin_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblSetshohin_kbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblSetshohin_kbn.GuideText = Nothing
        Me.lblSetshohin_kbn.Location = New System.Drawing.Point(636, 26)
        Me.lblSetshohin_kbn.Name = "lblSetshohin_kbn"
        Me.lblSetshohin_kbn.Size = New System.Drawing.Size(142, 12)
        Me.lblSetshohin_kbn.TabIndex = 40
        Me.lblSetshohin_kbn.Tag = "setshohin_kbn"
        Me.lblSetshohin_kbn.Text = "セット商品名ラベル印字区分"
        Me.lblSetshohin_kbn.Value = "セット商品名ラベル印字区分"
        Me.lblSetshohin_kbn.Visible = False
        '
        'lblSetshohin_nm
        '
        Me.lblSetshohin_nm.Location = New System.Drawing.Point(268, 26)
        Me.lblSetshohin_nm.Name = "lblSetshohin_nm"
        Me.lblSetshohin_nm.Size = New System.Drawing.Size(333, 12)
        Me.lblSetshohin_nm.TabIndex = 41
        '
        'btnSetshohin_cd
        '
        Me.btnSetshohin_cd.Assembly = ""
        Me.btnSetshohin_cd.CanCustomilze = True
        Me.btnSetshohin_cd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnSetshohin_cd.GuideText = Nothing
        Me.btnSetshohin_cd.Location = New System.Drawing.Point(239, 22)
        Me.btnSetshohin_cd.Method = ""
        Me.btnSetshohin_cd.Name = "btnSetshohin_cd"
        Me.btnSetshohin_cd.Parameter = ""
        Me.btnSetshohin_cd.Size = New System.Drawing.Size(23, 23)
        Me.btnSetshohin_cd.TabIndex = 2
        Me.btnSetshohin_cd.TabStop = False
        Me.btnSetshohin_cd.Text = "▼"
        Me.btnSetshohin_cd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSetshohin_cd.UseVisualStyleBackColor = True
        Me.btnSetshohin_cd.Value = Nothing
        '
        'txtSetshohin_cd
        '
        Me.txtSetshohin_cd.AllowSpace = False
        Me.txtSetshohin_cd.BackColor = System.Drawing.Color.White
        Me.txtSetshohin_cd.BgColor = System.Drawing.Color.White
        Me.txtSetshohin_cd.CanCustomilze = True
        Me.txtSetshohin_cd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSetshohin_cd.Format = Nothing
        Me.txtSetshohin_cd.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtSetshohin_cd.GuideText = Nothing
        Me.txtSetshohin_cd.HighLightText = True
        Me.txtSetshohin_cd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSetshohin_cd.IsRequired = False
        Me.txtSetshohin_cd.LinkLabelControl = Nothing
        Me.txtSetshohin_cd.Location = New System.Drawing.Point(98, 22)
        Me.txtSetshohin_cd.MaxLength = 20
        Me.txtSetshohin_cd.Name = "txtSetshohin_cd"
        Me.txtSetshohin_cd.Size = New System.Drawing.Size(138, 19)
        Me.txtSetshohin_cd.TabIndex = 1
        Me.txtSetshohin_cd.Value = ""
        '
        'ucl420107H02P01V01_Value_15
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "セット商品情報"
        Me.Controls.Add(Me.btnSetshohin_cd)
        Me.Controls.Add(Me.txtSetshohin_cd)
        Me.Controls.Add(Me.lblSetshohin_nm)
        Me.Controls.Add(Me.lblSetshohin_kbn)
        Me.Controls.Add(Me.lblSetshohin_cd)
        Me.Controls.Add(Me.cmbSetshohin_kbn)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_15"
        Me.Size = New System.Drawing.Size(995, 52)
        Me.Tag = "grp_set_shohin"
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.cmbSetshohin_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblSetshohin_cd, 0)
        Me.Controls.SetChildIndex(Me.lblSetshohin_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblSetshohin_nm, 0)
        Me.Controls.SetChildIndex(Me.txtSetshohin_cd, 0)
        Me.Controls.SetChildIndex(Me.btnSetshohin_cd, 0)
        CType(Me.lblSetshohin_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSetshohin_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSetshohin_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSetshohin_cd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbSetshohin_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblSetshohin_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSetshohin_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSetshohin_nm As System.Windows.Forms.Label
    Friend WithEvents btnSetshohin_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtSetshohin_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText

End Class
