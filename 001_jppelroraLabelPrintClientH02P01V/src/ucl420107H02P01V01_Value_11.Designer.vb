<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_11
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    'Windowsフォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windowsフォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSaki_com_member_id = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbSaki_com_member_id = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        CType(Me.lblSaki_com_member_id, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSaki_com_member_id
        '
        Me.lblSaki_com_member_id.AutoSize = True
        Me.lblSaki_com_member_id.BackColor = System.Drawing.SystemColors.Control
        Me.lblSaki_com_member_id.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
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
        Me.cmbSaki_com_member_id.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.cmbSaki_com_member_id.GuideText = Nothing
        Me.cmbSaki_com_member_id.IsRequired = True
        Me.cmbSaki_com_member_id.KBN_NAME = Nothing
        Me.cmbSaki_com_member_id.Location = New System.Drawing.Point(134, 25)
        Me.cmbSaki_com_member_id.Name = "cmbSaki_com_member_id"
        Me.cmbSaki_com_member_id.Size = New System.Drawing.Size(609, 20)
        Me.cmbSaki_com_member_id.TabIndex = 1
        Me.cmbSaki_com_member_id.Value = ""
        '
        'ucl420107H02P01V01_Value_11
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "出荷先発行指示連携"
        Me.Controls.Add(Me.cmbSaki_com_member_id)
        Me.Controls.Add(Me.lblSaki_com_member_id)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_11"
        Me.Size = New System.Drawing.Size(992, 56)
        Me.Tag = "grp_saki_renkei"
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.lblSaki_com_member_id, 0)
        Me.Controls.SetChildIndex(Me.cmbSaki_com_member_id, 0)
        CType(Me.lblSaki_com_member_id, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblSaki_com_member_id As Z01I01V01.Controls.LabelEx

    Friend WithEvents cmbSaki_com_member_id As Z01I01V01.Controls.DropDown
End Class
