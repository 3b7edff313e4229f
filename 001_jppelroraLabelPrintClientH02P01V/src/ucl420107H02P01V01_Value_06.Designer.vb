<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_06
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
        Me.lblKiji1_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblKiji2_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtKiji1_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.btnKiji1_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.txtKiji2_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.btnKiji2_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        CType(Me.lblKiji1_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblKiji2_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKiji1_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnKiji1_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKiji2_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnKiji2_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblKiji1_nm
        '
        Me.lblKiji1_nm.AutoSize = True
        Me.lblKiji1_nm.BackColor = System.Drawing.SystemColors.Control
        Me.lblKiji1_nm.Group = Nothing
        Me.lblKiji1_nm.GuideText = Nothing
        Me.lblKiji1_nm.Location = New System.Drawing.Point(10, 25)
        Me.lblKiji1_nm.Name = "lblKiji1_nm"
        Me.lblKiji1_nm.Size = New System.Drawing.Size(49, 12)
        Me.lblKiji1_nm.TabIndex = 39
        Me.lblKiji1_nm.Tag = "kiji1_nm"
        Me.lblKiji1_nm.Text = "記事名１"
        Me.lblKiji1_nm.Value = "記事名１"
        '
        'lblKiji2_nm
        '
        Me.lblKiji2_nm.AutoSize = True
        Me.lblKiji2_nm.BackColor = System.Drawing.SystemColors.Control
        Me.lblKiji2_nm.Group = Nothing
        Me.lblKiji2_nm.GuideText = Nothing
        Me.lblKiji2_nm.Location = New System.Drawing.Point(509, 25)
        Me.lblKiji2_nm.Name = "lblKiji2_nm"
        Me.lblKiji2_nm.Size = New System.Drawing.Size(49, 12)
        Me.lblKiji2_nm.TabIndex = 40
        Me.lblKiji2_nm.Tag = "kiji2_nm"
        Me.lblKiji2_nm.Text = "記事名２"
        Me.lblKiji2_nm.Value = "記事名２"
        '
        'txtKiji1_nm
        '
        Me.txtKiji1_nm.AllowSpace = False
        Me.txtKiji1_nm.BackColor = System.Drawing.Color.White
        Me.txtKiji1_nm.BgColor = System.Drawing.Color.White
        Me.txtKiji1_nm.CanCustomilze = True
        Me.txtKiji1_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtKiji1_nm.Format = Nothing
        Me.txtKiji1_nm.Group = Nothing
        Me.txtKiji1_nm.GuideText = Nothing
        Me.txtKiji1_nm.HighLightText = True
        Me.txtKiji1_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKiji1_nm.IsRequired = False
        Me.txtKiji1_nm.LinkLabelControl = Nothing
        Me.txtKiji1_nm.Location = New System.Drawing.Point(100, 21)
        Me.txtKiji1_nm.MaxLength = 50
        Me.txtKiji1_nm.Name = "txtKiji1_nm"
        Me.txtKiji1_nm.Size = New System.Drawing.Size(325, 19)
        Me.txtKiji1_nm.TabIndex = 0
        Me.txtKiji1_nm.Value = ""
        '
        'btnKiji1_nm
        '
        Me.btnKiji1_nm.Assembly = ""
        Me.btnKiji1_nm.CanCustomilze = True
        Me.btnKiji1_nm.Group = Nothing
        Me.btnKiji1_nm.GuideText = Nothing
        Me.btnKiji1_nm.Location = New System.Drawing.Point(431, 21)
        Me.btnKiji1_nm.Method = ""
        Me.btnKiji1_nm.Name = "btnKiji1_nm"
        Me.btnKiji1_nm.Parameter = ""
        Me.btnKiji1_nm.Size = New System.Drawing.Size(23, 23)
        Me.btnKiji1_nm.TabIndex = 1
        Me.btnKiji1_nm.TabStop = False
        Me.btnKiji1_nm.Text = "▼"
        Me.btnKiji1_nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKiji1_nm.UseVisualStyleBackColor = True
        Me.btnKiji1_nm.Value = Nothing
        '
        'txtKiji2_nm
        '
        Me.txtKiji2_nm.AllowSpace = False
        Me.txtKiji2_nm.BackColor = System.Drawing.Color.White
        Me.txtKiji2_nm.BgColor = System.Drawing.Color.White
        Me.txtKiji2_nm.CanCustomilze = True
        Me.txtKiji2_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtKiji2_nm.Format = Nothing
        Me.txtKiji2_nm.Group = Nothing
        Me.txtKiji2_nm.GuideText = Nothing
        Me.txtKiji2_nm.HighLightText = True
        Me.txtKiji2_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKiji2_nm.IsRequired = False
        Me.txtKiji2_nm.LinkLabelControl = Nothing
        Me.txtKiji2_nm.Location = New System.Drawing.Point(599, 21)
        Me.txtKiji2_nm.MaxLength = 50
        Me.txtKiji2_nm.Name = "txtKiji2_nm"
        Me.txtKiji2_nm.Size = New System.Drawing.Size(325, 19)
        Me.txtKiji2_nm.TabIndex = 2
        Me.txtKiji2_nm.Value = ""
        '
        'btnKiji2_nm
        '
        Me.btnKiji2_nm.Assembly = ""
        Me.btnKiji2_nm.CanCustomilze = True
        Me.btnKiji2_nm.Group = Nothing
        Me.btnKiji2_nm.GuideText = Nothing
        Me.btnKiji2_nm.Location = New System.Drawing.Point(930, 21)
        Me.btnKiji2_nm.Method = ""
        Me.btnKiji2_nm.Name = "btnKiji2_nm"
        Me.btnKiji2_nm.Parameter = ""
        Me.btnKiji2_nm.Size = New System.Drawing.Size(23, 23)
        Me.btnKiji2_nm.TabIndex = 3
        Me.btnKiji2_nm.TabStop = False
        Me.btnKiji2_nm.Text = "▼"
        Me.btnKiji2_nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKiji2_nm.UseVisualStyleBackColor = True
        Me.btnKiji2_nm.Value = Nothing
        '
        'ucl420107H02P01V01_Value_06
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "記事"
        Me.Controls.Add(Me.btnKiji2_nm)
        Me.Controls.Add(Me.btnKiji1_nm)
        Me.Controls.Add(Me.txtKiji2_nm)
        Me.Controls.Add(Me.txtKiji1_nm)
        Me.Controls.Add(Me.lblKiji2_nm)
        Me.Controls.Add(Me.lblKiji1_nm)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_06"
        Me.Size = New System.Drawing.Size(992, 48)
        Me.Tag = "grp_kiji"
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.lblKiji1_nm, 0)
        Me.Controls.SetChildIndex(Me.lblKiji2_nm, 0)
        Me.Controls.SetChildIndex(Me.txtKiji1_nm, 0)
        Me.Controls.SetChildIndex(Me.txtKiji2_nm, 0)
        Me.Controls.SetChildIndex(Me.btnKiji1_nm, 0)
        Me.Controls.SetChildIndex(Me.btnKiji2_nm, 0)
        CType(Me.lblKiji1_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblKiji2_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKiji1_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnKiji1_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKiji2_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnKiji2_nm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblKiji1_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblKiji2_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtKiji1_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents btnKiji1_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtKiji2_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents btnKiji2_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton

End Class
