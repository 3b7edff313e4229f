<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaseEntryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.lblProNm = New System.Windows.Forms.Label()
        Me.lblYuso_kosu_no = New System.Windows.Forms.Label()
        Me.lblNowPage = New System.Windows.Forms.Label()
        Me.lblYuso_kosu = New System.Windows.Forms.Label()
        Me.lblPage = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblProNm
        '
        Me.lblProNm.AutoSize = True
        Me.lblProNm.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lblProNm.Location = New System.Drawing.Point(18, 9)
        Me.lblProNm.Name = "lblProNm"
        Me.lblProNm.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblProNm.Size = New System.Drawing.Size(234, 17)
        Me.lblProNm.TabIndex = 95
        Me.lblProNm.Text = "ゆうパック用かんたん発送予定データ入力"
        '
        'lblYuso_kosu_no
        '
        Me.lblYuso_kosu_no.AutoSize = True
        Me.lblYuso_kosu_no.Font = New System.Drawing.Font("MS UI Gothic", 15.0!)
        Me.lblYuso_kosu_no.Location = New System.Drawing.Point(664, 3)
        Me.lblYuso_kosu_no.Name = "lblYuso_kosu_no"
        Me.lblYuso_kosu_no.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblYuso_kosu_no.Size = New System.Drawing.Size(42, 23)
        Me.lblYuso_kosu_no.TabIndex = 101
        Me.lblYuso_kosu_no.Text = "1/1"
        Me.lblYuso_kosu_no.Visible = False
        '
        'lblNowPage
        '
        Me.lblNowPage.AutoSize = True
        Me.lblNowPage.Font = New System.Drawing.Font("MS UI Gothic", 15.0!)
        Me.lblNowPage.Location = New System.Drawing.Point(923, 3)
        Me.lblNowPage.Name = "lblNowPage"
        Me.lblNowPage.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblNowPage.Size = New System.Drawing.Size(42, 23)
        Me.lblNowPage.TabIndex = 102
        Me.lblNowPage.Text = "1/1"
        Me.lblNowPage.Visible = False
        '
        'lblYuso_kosu
        '
        Me.lblYuso_kosu.AutoSize = True
        Me.lblYuso_kosu.Font = New System.Drawing.Font("MS UI Gothic", 15.0!)
        Me.lblYuso_kosu.Location = New System.Drawing.Point(720, 3)
        Me.lblYuso_kosu.Name = "lblYuso_kosu"
        Me.lblYuso_kosu.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblYuso_kosu.Size = New System.Drawing.Size(72, 23)
        Me.lblYuso_kosu.TabIndex = 99
        Me.lblYuso_kosu.Text = "個口目"
        Me.lblYuso_kosu.Visible = False
        '
        'lblPage
        '
        Me.lblPage.AutoSize = True
        Me.lblPage.Font = New System.Drawing.Font("MS UI Gothic", 15.0!)
        Me.lblPage.Location = New System.Drawing.Point(839, 3)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblPage.Size = New System.Drawing.Size(72, 23)
        Me.lblPage.TabIndex = 100
        Me.lblPage.Text = "選択中"
        Me.lblPage.Visible = False
        '
        'BaseEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 687)
        Me.Controls.Add(Me.lblYuso_kosu_no)
        Me.Controls.Add(Me.lblNowPage)
        Me.Controls.Add(Me.lblYuso_kosu)
        Me.Controls.Add(Me.lblPage)
        Me.Controls.Add(Me.lblProNm)
        Me.MaximizeBox = False
        Me.Name = "BaseEntryForm"
        Me.Text = "BaseEntryForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProNm As System.Windows.Forms.Label
    Friend WithEvents lblYuso_kosu_no As Label
    Friend WithEvents lblNowPage As Label
    Friend WithEvents lblYuso_kosu As Label
    Friend WithEvents lblPage As Label
End Class
