<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_11_01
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSaki_com_member_id = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbSaki_com_member_id = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblSyuka_kibou_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkSyuka_kibou_kbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.txtSyuka_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.lblSyuka_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.PnlSyuka_zon_kbn = New System.Windows.Forms.Panel()
        Me.rdoSyuka_zon_kbn2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.rdoSyuka_zon_kbn1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.btnSyuka_ymd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        CType(Me.lblSaki_com_member_id, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuka_kibou_kbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyuka_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuka_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlSyuka_zon_kbn.SuspendLayout()
        CType(Me.btnSyuka_ymd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSaki_com_member_id
        '
        Me.lblSaki_com_member_id.AutoSize = True
        Me.lblSaki_com_member_id.BackColor = System.Drawing.SystemColors.Control
        Me.lblSaki_com_member_id.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSaki_com_member_id.GuideText = Nothing
        Me.lblSaki_com_member_id.Location = New System.Drawing.Point(11, 28)
        Me.lblSaki_com_member_id.Name = "lblSaki_com_member_id"
        Me.lblSaki_com_member_id.Size = New System.Drawing.Size(117, 12)
        Me.lblSaki_com_member_id.TabIndex = 76
        Me.lblSaki_com_member_id.Tag = "saki_com_member_id"
        Me.lblSaki_com_member_id.Text = "出荷先会員／ユーザー"
        Me.lblSaki_com_member_id.Value = "出荷先会員／ユーザー"
        '
        'cmbSaki_com_member_id
        '
        Me.cmbSaki_com_member_id.BackColor = System.Drawing.Color.Yellow
        Me.cmbSaki_com_member_id.BgColor = System.Drawing.Color.Yellow
        Me.cmbSaki_com_member_id.CanCustomilze = True
        Me.cmbSaki_com_member_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSaki_com_member_id.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSaki_com_member_id.FormattingEnabled = True
        Me.cmbSaki_com_member_id.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbSaki_com_member_id.GuideText = Nothing
        Me.cmbSaki_com_member_id.IsRequired = True
        Me.cmbSaki_com_member_id.KBN_NAME = Nothing
        Me.cmbSaki_com_member_id.Location = New System.Drawing.Point(134, 25)
        Me.cmbSaki_com_member_id.Name = "cmbSaki_com_member_id"
        Me.cmbSaki_com_member_id.Size = New System.Drawing.Size(609, 20)
        Me.cmbSaki_com_member_id.TabIndex = 1
        Me.cmbSaki_com_member_id.Value = ""
        '
        'lblSyuka_kibou_kbn
        '
        Me.lblSyuka_kibou_kbn.AutoSize = True
        Me.lblSyuka_kibou_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_kibou_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_kibou_kbn.GuideText = Nothing
        Me.lblSyuka_kibou_kbn.Location = New System.Drawing.Point(11, 55)
        Me.lblSyuka_kibou_kbn.Name = "lblSyuka_kibou_kbn"
        Me.lblSyuka_kibou_kbn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblSyuka_kibou_kbn.Size = New System.Drawing.Size(72, 12)
        Me.lblSyuka_kibou_kbn.TabIndex = 84
        Me.lblSyuka_kibou_kbn.Tag = "syuka_kibou_kbn"
        Me.lblSyuka_kibou_kbn.Text = "集荷依頼する"
        Me.lblSyuka_kibou_kbn.Value = "集荷依頼する"
        Me.lblSyuka_kibou_kbn.Visible = False
        '
        'chkSyuka_kibou_kbn
        '
        Me.chkSyuka_kibou_kbn.AutoSize = True
        Me.chkSyuka_kibou_kbn.CanCustomilze = True
        Me.chkSyuka_kibou_kbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkSyuka_kibou_kbn.GuideText = Nothing
        Me.chkSyuka_kibou_kbn.Location = New System.Drawing.Point(88, 54)
        Me.chkSyuka_kibou_kbn.Name = "chkSyuka_kibou_kbn"
        Me.chkSyuka_kibou_kbn.Size = New System.Drawing.Size(15, 14)
        Me.chkSyuka_kibou_kbn.TabIndex = 2
        Me.chkSyuka_kibou_kbn.UseVisualStyleBackColor = True
        Me.chkSyuka_kibou_kbn.Value = False
        Me.chkSyuka_kibou_kbn.Visible = False
        '
        'txtSyuka_ymd
        '
        Me.txtSyuka_ymd.BackColor = System.Drawing.Color.White
        Me.txtSyuka_ymd.BgColor = System.Drawing.Color.White
        Me.txtSyuka_ymd.CanCustomilze = True
        Me.txtSyuka_ymd.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtSyuka_ymd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyuka_ymd.Format = Nothing
        Me.txtSyuka_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtSyuka_ymd.GuideText = Nothing
        Me.txtSyuka_ymd.HighLightText = True
        Me.txtSyuka_ymd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyuka_ymd.IsRequired = False
        Me.txtSyuka_ymd.LinkLabelControl = Nothing
        Me.txtSyuka_ymd.Location = New System.Drawing.Point(203, 52)
        Me.txtSyuka_ymd.MaxLength = 8
        Me.txtSyuka_ymd.Name = "txtSyuka_ymd"
        Me.txtSyuka_ymd.Size = New System.Drawing.Size(71, 19)
        Me.txtSyuka_ymd.TabIndex = 3
        Me.txtSyuka_ymd.Value = ""
        Me.txtSyuka_ymd.Visible = False
        '
        'lblSyuka_ymd
        '
        Me.lblSyuka_ymd.AutoSize = True
        Me.lblSyuka_ymd.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuka_ymd.GuideText = Nothing
        Me.lblSyuka_ymd.Location = New System.Drawing.Point(122, 55)
        Me.lblSyuka_ymd.Name = "lblSyuka_ymd"
        Me.lblSyuka_ymd.Size = New System.Drawing.Size(77, 12)
        Me.lblSyuka_ymd.TabIndex = 89
        Me.lblSyuka_ymd.Tag = "syuka_ymd"
        Me.lblSyuka_ymd.Text = "集荷希望日時"
        Me.lblSyuka_ymd.Value = "集荷希望日時"
        Me.lblSyuka_ymd.Visible = False
        '
        'PnlSyuka_zon_kbn
        '
        Me.PnlSyuka_zon_kbn.BackColor = System.Drawing.Color.Transparent
        Me.PnlSyuka_zon_kbn.Controls.Add(Me.rdoSyuka_zon_kbn2)
        Me.PnlSyuka_zon_kbn.Controls.Add(Me.rdoSyuka_zon_kbn1)
        Me.PnlSyuka_zon_kbn.Location = New System.Drawing.Point(307, 51)
        Me.PnlSyuka_zon_kbn.Name = "PnlSyuka_zon_kbn"
        Me.PnlSyuka_zon_kbn.Size = New System.Drawing.Size(140, 20)
        Me.PnlSyuka_zon_kbn.TabIndex = 5
        Me.PnlSyuka_zon_kbn.Visible = False
        '
        'rdoSyuka_zon_kbn2
        '
        Me.rdoSyuka_zon_kbn2.AutoSize = True
        Me.rdoSyuka_zon_kbn2.CanCustomilze = True
        Me.rdoSyuka_zon_kbn2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSyuka_zon_kbn2.GuideText = Nothing
        Me.rdoSyuka_zon_kbn2.Location = New System.Drawing.Point(78, 2)
        Me.rdoSyuka_zon_kbn2.Name = "rdoSyuka_zon_kbn2"
        Me.rdoSyuka_zon_kbn2.Size = New System.Drawing.Size(47, 16)
        Me.rdoSyuka_zon_kbn2.TabIndex = 2
        Me.rdoSyuka_zon_kbn2.Text = "午後"
        Me.rdoSyuka_zon_kbn2.UseVisualStyleBackColor = True
        Me.rdoSyuka_zon_kbn2.Value = False
        '
        'rdoSyuka_zon_kbn1
        '
        Me.rdoSyuka_zon_kbn1.AutoSize = True
        Me.rdoSyuka_zon_kbn1.CanCustomilze = True
        Me.rdoSyuka_zon_kbn1.Checked = True
        Me.rdoSyuka_zon_kbn1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSyuka_zon_kbn1.GuideText = Nothing
        Me.rdoSyuka_zon_kbn1.Location = New System.Drawing.Point(11, 2)
        Me.rdoSyuka_zon_kbn1.Name = "rdoSyuka_zon_kbn1"
        Me.rdoSyuka_zon_kbn1.Size = New System.Drawing.Size(47, 16)
        Me.rdoSyuka_zon_kbn1.TabIndex = 1
        Me.rdoSyuka_zon_kbn1.TabStop = True
        Me.rdoSyuka_zon_kbn1.Text = "午前"
        Me.rdoSyuka_zon_kbn1.UseVisualStyleBackColor = True
        Me.rdoSyuka_zon_kbn1.Value = True
        '
        'btnSyuka_ymd
        '
        Me.btnSyuka_ymd.Assembly = ""
        Me.btnSyuka_ymd.CanCustomilze = True
        Me.btnSyuka_ymd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSyuka_ymd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnSyuka_ymd.GuideText = Nothing
        Me.btnSyuka_ymd.Location = New System.Drawing.Point(278, 51)
        Me.btnSyuka_ymd.Method = ""
        Me.btnSyuka_ymd.Name = "btnSyuka_ymd"
        Me.btnSyuka_ymd.Parameter = ""
        Me.btnSyuka_ymd.Size = New System.Drawing.Size(23, 23)
        Me.btnSyuka_ymd.TabIndex = 4
        Me.btnSyuka_ymd.TabStop = False
        Me.btnSyuka_ymd.Text = "▼"
        Me.btnSyuka_ymd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSyuka_ymd.UseVisualStyleBackColor = True
        Me.btnSyuka_ymd.Value = Nothing
        Me.btnSyuka_ymd.Visible = False
        '
        'ucl420107H02P01V01_Value_11_01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "出荷先発行指示連携"
        Me.Controls.Add(Me.txtSyuka_ymd)
        Me.Controls.Add(Me.lblSyuka_ymd)
        Me.Controls.Add(Me.PnlSyuka_zon_kbn)
        Me.Controls.Add(Me.btnSyuka_ymd)
        Me.Controls.Add(Me.lblSyuka_kibou_kbn)
        Me.Controls.Add(Me.chkSyuka_kibou_kbn)
        Me.Controls.Add(Me.cmbSaki_com_member_id)
        Me.Controls.Add(Me.lblSaki_com_member_id)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_11_01"
        Me.Size = New System.Drawing.Size(992, 82)
        Me.Tag = "grp_saki_renkei"
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.lblSaki_com_member_id, 0)
        Me.Controls.SetChildIndex(Me.cmbSaki_com_member_id, 0)
        Me.Controls.SetChildIndex(Me.chkSyuka_kibou_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblSyuka_kibou_kbn, 0)
        Me.Controls.SetChildIndex(Me.btnSyuka_ymd, 0)
        Me.Controls.SetChildIndex(Me.PnlSyuka_zon_kbn, 0)
        Me.Controls.SetChildIndex(Me.lblSyuka_ymd, 0)
        Me.Controls.SetChildIndex(Me.txtSyuka_ymd, 0)
        CType(Me.lblSaki_com_member_id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuka_kibou_kbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyuka_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuka_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlSyuka_zon_kbn.ResumeLayout(False)
        Me.PnlSyuka_zon_kbn.PerformLayout()
        CType(Me.btnSyuka_ymd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSaki_com_member_id As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbSaki_com_member_id As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblSyuka_kibou_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents chkSyuka_kibou_kbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblSyuka_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents PnlSyuka_zon_kbn As System.Windows.Forms.Panel
    Friend WithEvents rdoSyuka_zon_kbn2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoSyuka_zon_kbn1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents btnSyuka_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Public WithEvents txtSyuka_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
End Class
