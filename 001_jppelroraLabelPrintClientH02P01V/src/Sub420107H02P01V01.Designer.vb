<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sub420107H02P01V01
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
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTax_kbn = New System.Windows.Forms.Label
        Me.lblTax_calc_kbn = New System.Windows.Forms.Label
        Me.lblDaibiki_sokin_kbn = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblKanyusya_nm = New System.Windows.Forms.Label
        Me.lblFurikae_account = New System.Windows.Forms.Label
        Me.lblSogo_account = New System.Windows.Forms.Label
        Me.lbl = New System.Windows.Forms.Label
        Me.lblTaxRate = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblSOKINKBN = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblKANYUSYA_KN = New System.Windows.Forms.Label
        Me.lblBANK_ACCOUNT = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.lblBANK_ACCOUNT_SBT = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.lblSHITEN_NM = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblKINYUKIKAN_NM = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.lblKINYUKIKAN_CD = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblKINYUKIKAN_SBT = New System.Windows.Forms.Label
        Me.lblSHITEN_CD = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblSOKINKBN1 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblKANYUSYA_KN1 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblKanyusya_nm1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(99, 15)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = "代引まとめの利用："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(25, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label11.Size = New System.Drawing.Size(132, 15)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "口座の加入者名（漢字）："
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(71, 95)
        Me.Label13.Name = "Label13"
        Me.Label13.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label13.Size = New System.Drawing.Size(86, 15)
        Me.Label13.TabIndex = 66
        Me.Label13.Text = "振替口座番号："
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(71, 115)
        Me.Label15.Name = "Label15"
        Me.Label15.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label15.Size = New System.Drawing.Size(86, 15)
        Me.Label15.TabIndex = 67
        Me.Label15.Text = "総合口座番号："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(47, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(74, 15)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "消費税課税："
        '
        'lblTax_kbn
        '
        Me.lblTax_kbn.AutoSize = True
        Me.lblTax_kbn.BackColor = System.Drawing.SystemColors.Control
        Me.lblTax_kbn.Location = New System.Drawing.Point(300, 22)
        Me.lblTax_kbn.Name = "lblTax_kbn"
        Me.lblTax_kbn.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblTax_kbn.Size = New System.Drawing.Size(32, 15)
        Me.lblTax_kbn.TabIndex = 73
        Me.lblTax_kbn.Text = "課税"
        Me.lblTax_kbn.Visible = False
        '
        'lblTax_calc_kbn
        '
        Me.lblTax_calc_kbn.AutoSize = True
        Me.lblTax_calc_kbn.Location = New System.Drawing.Point(126, 45)
        Me.lblTax_calc_kbn.Name = "lblTax_calc_kbn"
        Me.lblTax_calc_kbn.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblTax_calc_kbn.Size = New System.Drawing.Size(41, 15)
        Me.lblTax_calc_kbn.TabIndex = 70
        Me.lblTax_calc_kbn.Text = "切捨て"
        '
        'lblDaibiki_sokin_kbn
        '
        Me.lblDaibiki_sokin_kbn.AutoSize = True
        Me.lblDaibiki_sokin_kbn.Location = New System.Drawing.Point(158, 75)
        Me.lblDaibiki_sokin_kbn.Name = "lblDaibiki_sokin_kbn"
        Me.lblDaibiki_sokin_kbn.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblDaibiki_sokin_kbn.Size = New System.Drawing.Size(86, 15)
        Me.lblDaibiki_sokin_kbn.TabIndex = 71
        Me.lblDaibiki_sokin_kbn.Text = "為替・通常為替"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(336, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(50, 15)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "課税率："
        Me.Label3.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(108, 15)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "消費税の端数処理："
        '
        'lblKanyusya_nm
        '
        Me.lblKanyusya_nm.AutoSize = True
        Me.lblKanyusya_nm.Location = New System.Drawing.Point(158, 15)
        Me.lblKanyusya_nm.Name = "lblKanyusya_nm"
        Me.lblKanyusya_nm.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblKanyusya_nm.Size = New System.Drawing.Size(80, 15)
        Me.lblKanyusya_nm.TabIndex = 58
        Me.lblKanyusya_nm.Text = "NNNNNNNNN"
        '
        'lblFurikae_account
        '
        Me.lblFurikae_account.AutoSize = True
        Me.lblFurikae_account.Location = New System.Drawing.Point(158, 95)
        Me.lblFurikae_account.Name = "lblFurikae_account"
        Me.lblFurikae_account.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblFurikae_account.Size = New System.Drawing.Size(98, 15)
        Me.lblFurikae_account.TabIndex = 59
        Me.lblFurikae_account.Text = "12345-6-7890000"
        '
        'lblSogo_account
        '
        Me.lblSogo_account.AutoSize = True
        Me.lblSogo_account.Location = New System.Drawing.Point(158, 115)
        Me.lblSogo_account.Name = "lblSogo_account"
        Me.lblSogo_account.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblSogo_account.Size = New System.Drawing.Size(98, 15)
        Me.lblSogo_account.TabIndex = 64
        Me.lblSogo_account.Text = "12345-6-7890000"
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(119, 20)
        Me.lbl.Name = "lbl"
        Me.lbl.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lbl.Size = New System.Drawing.Size(27, 15)
        Me.lbl.TabIndex = 65
        Me.lbl.Text = "する"
        '
        'lblTaxRate
        '
        Me.lblTaxRate.AutoSize = True
        Me.lblTaxRate.Location = New System.Drawing.Point(126, 22)
        Me.lblTaxRate.Name = "lblTaxRate"
        Me.lblTaxRate.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblTaxRate.Size = New System.Drawing.Size(26, 15)
        Me.lblTaxRate.TabIndex = 62
        Me.lblTaxRate.Text = "0%"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(49, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(108, 15)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "引換金の送金方法："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTax_calc_kbn)
        Me.GroupBox1.Controls.Add(Me.lblTaxRate)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblTax_kbn)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 78)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(395, 73)
        Me.GroupBox1.TabIndex = 74
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "消費税の計算方法"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.lblSOKINKBN)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lblKANYUSYA_KN)
        Me.GroupBox2.Controls.Add(Me.lblDaibiki_sokin_kbn)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lblSogo_account)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.lblFurikae_account)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.lblKanyusya_nm)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 172)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(393, 151)
        Me.GroupBox2.TabIndex = 75
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "送金設定"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(107, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label8.Size = New System.Drawing.Size(50, 15)
        Me.Label8.TabIndex = 75
        Me.Label8.Text = "送金先："
        '
        'lblSOKINKBN
        '
        Me.lblSOKINKBN.AutoSize = True
        Me.lblSOKINKBN.Location = New System.Drawing.Point(158, 55)
        Me.lblSOKINKBN.Name = "lblSOKINKBN"
        Me.lblSOKINKBN.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblSOKINKBN.Size = New System.Drawing.Size(80, 15)
        Me.lblSOKINKBN.TabIndex = 74
        Me.lblSOKINKBN.Text = "NNNNNNNNN"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(147, 15)
        Me.Label6.TabIndex = 73
        Me.Label6.Text = "口座の加入者名（半角ｶﾅ）："
        '
        'lblKANYUSYA_KN
        '
        Me.lblKANYUSYA_KN.AutoSize = True
        Me.lblKANYUSYA_KN.Location = New System.Drawing.Point(158, 35)
        Me.lblKANYUSYA_KN.Name = "lblKANYUSYA_KN"
        Me.lblKANYUSYA_KN.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblKANYUSYA_KN.Size = New System.Drawing.Size(80, 15)
        Me.lblKANYUSYA_KN.TabIndex = 72
        Me.lblKANYUSYA_KN.Text = "NNNNNNNNN"
        '
        'lblBANK_ACCOUNT
        '
        Me.lblBANK_ACCOUNT.AutoSize = True
        Me.lblBANK_ACCOUNT.Location = New System.Drawing.Point(338, 119)
        Me.lblBANK_ACCOUNT.Name = "lblBANK_ACCOUNT"
        Me.lblBANK_ACCOUNT.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblBANK_ACCOUNT.Size = New System.Drawing.Size(50, 15)
        Me.lblBANK_ACCOUNT.TabIndex = 82
        Me.lblBANK_ACCOUNT.Text = "1234567"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(276, 119)
        Me.Label32.Name = "Label32"
        Me.Label32.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label32.Size = New System.Drawing.Size(62, 15)
        Me.Label32.TabIndex = 83
        Me.Label32.Text = "口座番号："
        '
        'lblBANK_ACCOUNT_SBT
        '
        Me.lblBANK_ACCOUNT_SBT.AutoSize = True
        Me.lblBANK_ACCOUNT_SBT.Location = New System.Drawing.Point(220, 119)
        Me.lblBANK_ACCOUNT_SBT.Name = "lblBANK_ACCOUNT_SBT"
        Me.lblBANK_ACCOUNT_SBT.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblBANK_ACCOUNT_SBT.Size = New System.Drawing.Size(32, 15)
        Me.lblBANK_ACCOUNT_SBT.TabIndex = 80
        Me.lblBANK_ACCOUNT_SBT.Text = "普通"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(156, 119)
        Me.Label30.Name = "Label30"
        Me.Label30.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label30.Size = New System.Drawing.Size(62, 15)
        Me.Label30.TabIndex = 81
        Me.Label30.Text = "口座種別："
        '
        'lblSHITEN_NM
        '
        Me.lblSHITEN_NM.AutoSize = True
        Me.lblSHITEN_NM.Location = New System.Drawing.Point(220, 98)
        Me.lblSHITEN_NM.Name = "lblSHITEN_NM"
        Me.lblSHITEN_NM.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblSHITEN_NM.Size = New System.Drawing.Size(56, 15)
        Me.lblSHITEN_NM.TabIndex = 78
        Me.lblSHITEN_NM.Text = "浅草支店"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(168, 98)
        Me.Label28.Name = "Label28"
        Me.Label28.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label28.Size = New System.Drawing.Size(50, 15)
        Me.Label28.TabIndex = 79
        Me.Label28.Text = "支店名："
        '
        'lblKINYUKIKAN_NM
        '
        Me.lblKINYUKIKAN_NM.AutoSize = True
        Me.lblKINYUKIKAN_NM.Location = New System.Drawing.Point(220, 77)
        Me.lblKINYUKIKAN_NM.Name = "lblKINYUKIKAN_NM"
        Me.lblKINYUKIKAN_NM.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblKINYUKIKAN_NM.Size = New System.Drawing.Size(56, 15)
        Me.lblKINYUKIKAN_NM.TabIndex = 77
        Me.lblKINYUKIKAN_NM.Text = "浅草銀行"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(145, 77)
        Me.Label26.Name = "Label26"
        Me.Label26.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label26.Size = New System.Drawing.Size(74, 15)
        Me.Label26.TabIndex = 76
        Me.Label26.Text = "金融機関名："
        '
        'lblKINYUKIKAN_CD
        '
        Me.lblKINYUKIKAN_CD.AutoSize = True
        Me.lblKINYUKIKAN_CD.Location = New System.Drawing.Point(99, 77)
        Me.lblKINYUKIKAN_CD.Name = "lblKINYUKIKAN_CD"
        Me.lblKINYUKIKAN_CD.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblKINYUKIKAN_CD.Size = New System.Drawing.Size(14, 15)
        Me.lblKINYUKIKAN_CD.TabIndex = 71
        Me.lblKINYUKIKAN_CD.Text = "1"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 77)
        Me.Label18.Name = "Label18"
        Me.Label18.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label18.Size = New System.Drawing.Size(89, 15)
        Me.Label18.TabIndex = 63
        Me.Label18.Text = "金融機関コード："
        '
        'lblKINYUKIKAN_SBT
        '
        Me.lblKINYUKIKAN_SBT.AutoSize = True
        Me.lblKINYUKIKAN_SBT.Location = New System.Drawing.Point(99, 119)
        Me.lblKINYUKIKAN_SBT.Name = "lblKINYUKIKAN_SBT"
        Me.lblKINYUKIKAN_SBT.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblKINYUKIKAN_SBT.Size = New System.Drawing.Size(32, 15)
        Me.lblKINYUKIKAN_SBT.TabIndex = 64
        Me.lblKINYUKIKAN_SBT.Text = "銀行"
        '
        'lblSHITEN_CD
        '
        Me.lblSHITEN_CD.AutoSize = True
        Me.lblSHITEN_CD.Location = New System.Drawing.Point(99, 98)
        Me.lblSHITEN_CD.Name = "lblSHITEN_CD"
        Me.lblSHITEN_CD.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblSHITEN_CD.Size = New System.Drawing.Size(26, 15)
        Me.lblSHITEN_CD.TabIndex = 59
        Me.lblSHITEN_CD.Text = "333" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(33, 98)
        Me.Label22.Name = "Label22"
        Me.Label22.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label22.Size = New System.Drawing.Size(65, 15)
        Me.Label22.TabIndex = 66
        Me.Label22.Text = "支店コード："
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(12, 119)
        Me.Label24.Name = "Label24"
        Me.Label24.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label24.Size = New System.Drawing.Size(86, 15)
        Me.Label24.TabIndex = 67
        Me.Label24.Text = "金融機関種別："
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lbl)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 18)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(395, 47)
        Me.GroupBox3.TabIndex = 76
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "代引まとめの利用"
        '
        'btnCancel
        '
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(328, 332)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(80, 28)
        Me.btnCancel.TabIndex = 78
        Me.btnCancel.Text = "閉じる"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.lblSOKINKBN1)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.lblKANYUSYA_KN1)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.lblKanyusya_nm1)
        Me.GroupBox4.Controls.Add(Me.lblBANK_ACCOUNT)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.lblBANK_ACCOUNT_SBT)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Controls.Add(Me.lblSHITEN_NM)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.lblKINYUKIKAN_NM)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.lblKINYUKIKAN_CD)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.lblKINYUKIKAN_SBT)
        Me.GroupBox4.Controls.Add(Me.lblSHITEN_CD)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 172)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(395, 151)
        Me.GroupBox4.TabIndex = 76
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "送金設定"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(110, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label7.Size = New System.Drawing.Size(50, 15)
        Me.Label7.TabIndex = 89
        Me.Label7.Text = "送金先："
        '
        'lblSOKINKBN1
        '
        Me.lblSOKINKBN1.AutoSize = True
        Me.lblSOKINKBN1.Location = New System.Drawing.Point(161, 57)
        Me.lblSOKINKBN1.Name = "lblSOKINKBN1"
        Me.lblSOKINKBN1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblSOKINKBN1.Size = New System.Drawing.Size(80, 15)
        Me.lblSOKINKBN1.TabIndex = 88
        Me.lblSOKINKBN1.Text = "NNNNNNNNN"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(147, 15)
        Me.Label10.TabIndex = 87
        Me.Label10.Text = "口座の加入者名（半角ｶﾅ）："
        '
        'lblKANYUSYA_KN1
        '
        Me.lblKANYUSYA_KN1.AutoSize = True
        Me.lblKANYUSYA_KN1.Location = New System.Drawing.Point(161, 37)
        Me.lblKANYUSYA_KN1.Name = "lblKANYUSYA_KN1"
        Me.lblKANYUSYA_KN1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblKANYUSYA_KN1.Size = New System.Drawing.Size(80, 15)
        Me.lblKANYUSYA_KN1.TabIndex = 86
        Me.lblKANYUSYA_KN1.Text = "NNNNNNNNN"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(27, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label14.Size = New System.Drawing.Size(132, 15)
        Me.Label14.TabIndex = 85
        Me.Label14.Text = "口座の加入者名（漢字）："
        '
        'lblKanyusya_nm1
        '
        Me.lblKanyusya_nm1.AutoSize = True
        Me.lblKanyusya_nm1.Location = New System.Drawing.Point(161, 17)
        Me.lblKanyusya_nm1.Name = "lblKanyusya_nm1"
        Me.lblKanyusya_nm1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblKanyusya_nm1.Size = New System.Drawing.Size(80, 15)
        Me.lblKanyusya_nm1.TabIndex = 84
        Me.lblKanyusya_nm1.Text = "NNNNNNNNN"
        '
        'Sub420107H02P01V01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 372)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sub420107H02P01V01"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "代引設定情報"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTax_kbn As System.Windows.Forms.Label
    Friend WithEvents lblTax_calc_kbn As System.Windows.Forms.Label
    Friend WithEvents lblDaibiki_sokin_kbn As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblKanyusya_nm As System.Windows.Forms.Label
    Friend WithEvents lblFurikae_account As System.Windows.Forms.Label
    Friend WithEvents lblSogo_account As System.Windows.Forms.Label
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents lblTaxRate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblSOKINKBN As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblKANYUSYA_KN As System.Windows.Forms.Label
    Friend WithEvents lblKINYUKIKAN_CD As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblKINYUKIKAN_SBT As System.Windows.Forms.Label
    Friend WithEvents lblSHITEN_CD As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblBANK_ACCOUNT As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblBANK_ACCOUNT_SBT As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblSHITEN_NM As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblKINYUKIKAN_NM As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblSOKINKBN1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblKANYUSYA_KN1 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblKanyusya_nm1 As System.Windows.Forms.Label
End Class
