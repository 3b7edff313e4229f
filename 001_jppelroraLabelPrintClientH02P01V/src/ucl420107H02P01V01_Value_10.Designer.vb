<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ucl420107H02P01V01_Value_10
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMoto_commember_id = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.cmbMoto_commember_id = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        CType(Me.lblMoto_commember_id, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMoto_commember_id
        '
        Me.lblMoto_commember_id.AutoSize = True
        Me.lblMoto_commember_id.BackColor = System.Drawing.SystemColors.Control
        Me.lblMoto_commember_id.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.lblMoto_commember_id.GuideText = Nothing
        Me.lblMoto_commember_id.Location = New System.Drawing.Point(11, 28)
        Me.lblMoto_commember_id.Name = "lblMoto_commember_id"
        Me.lblMoto_commember_id.Size = New System.Drawing.Size(117, 12)
        Me.lblMoto_commember_id.TabIndex = 2
        Me.lblMoto_commember_id.Tag = "moto_commember_id"
        Me.lblMoto_commember_id.Text = "出荷元会員／ユーザー"
        Me.lblMoto_commember_id.Value = "出荷元会員／ユーザー"
        '
        'cmbMoto_commember_id
        '
        Me.cmbMoto_commember_id.BackColor = System.Drawing.Color.White
        Me.cmbMoto_commember_id.BgColor = System.Drawing.Color.White
        Me.cmbMoto_commember_id.CanCustomilze = True
        Me.cmbMoto_commember_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMoto_commember_id.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbMoto_commember_id.FormattingEnabled = True
        Me.cmbMoto_commember_id.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.cmbMoto_commember_id.GuideText = Nothing
        Me.cmbMoto_commember_id.IsRequired = False
        Me.cmbMoto_commember_id.KBN_NAME = Nothing
        Me.cmbMoto_commember_id.Location = New System.Drawing.Point(134, 25)
        Me.cmbMoto_commember_id.Name = "cmbMoto_commember_id"
        Me.cmbMoto_commember_id.Size = New System.Drawing.Size(609, 20)
        Me.cmbMoto_commember_id.TabIndex = 1
        Me.cmbMoto_commember_id.Value = ""
        '
        'ucl420107H02P01V01_Value_10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "出荷元会員情報"

        Me.Controls.Add(Me.cmbMoto_commember_id)
        Me.Controls.Add(Me.lblMoto_commember_id)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_10"
        Me.Size = New System.Drawing.Size(992, 56)
        Me.Tag = "grp_moto_member"
        Me.Controls.SetChildIndex(Me.lblMoto_commember_id, 0)
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.cmbMoto_commember_id, 0)
        CType(Me.lblMoto_commember_id, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()


    End Sub
    Friend WithEvents lblMoto_commember_id As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbMoto_commember_id As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown

End Class
