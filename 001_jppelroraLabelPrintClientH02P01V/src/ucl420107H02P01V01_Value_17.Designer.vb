<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucl420107H02P01V01_Value_17
    Inherits Z01I01V01.Controls.CollapseGroupBox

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucl420107H02P01V01_Value_17))
        Me.frgGrid = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FlexGridEx()
        Me.chkSelectAll = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.btnDeleteRow = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        CType(Me.frgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDeleteRow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frgGrid
        '
        Me.frgGrid.AllCheckBox = Nothing
        Me.frgGrid.AllowAddNew = True
        Me.frgGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.frgGrid.AutoGenerateColumns = False
        Me.frgGrid.ColumnInfo = resources.GetString("frgGrid.ColumnInfo")
        Me.frgGrid.Group = Nothing
        Me.frgGrid.GuideText = Nothing
        Me.frgGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcrossOut
        Me.frgGrid.Location = New System.Drawing.Point(12, 44)
        Me.frgGrid.Name = "frgGrid"
        Me.frgGrid.Rows.Count = 1
        Me.frgGrid.Rows.DefaultSize = 18
        Me.frgGrid.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.frgGrid.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.frgGrid.Size = New System.Drawing.Size(587, 147)
        Me.frgGrid.StyleInfo = resources.GetString("frgGrid.StyleInfo")
        Me.frgGrid.TabIndex = 3
        Me.frgGrid.Value = Nothing
        '
        'chkSelectAll
        '
        Me.chkSelectAll.AutoSize = True
        Me.chkSelectAll.CanCustomilze = True
        Me.chkSelectAll.Group = Nothing
        Me.chkSelectAll.GuideText = Nothing
        Me.chkSelectAll.Location = New System.Drawing.Point(22, 26)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(116, 16)
        Me.chkSelectAll.TabIndex = 1
        Me.chkSelectAll.Text = "すべて選択する (A)"
        Me.chkSelectAll.UseVisualStyleBackColor = True
        Me.chkSelectAll.Value = False
        '
        'btnDeleteRow
        '
        Me.btnDeleteRow.Assembly = ""
        Me.btnDeleteRow.CanCustomilze = True
        Me.btnDeleteRow.Group = Nothing
        Me.btnDeleteRow.GuideText = Nothing
        Me.btnDeleteRow.Location = New System.Drawing.Point(518, 22)
        Me.btnDeleteRow.Method = ""
        Me.btnDeleteRow.Name = "btnDeleteRow"
        Me.btnDeleteRow.Parameter = ""
        Me.btnDeleteRow.Size = New System.Drawing.Size(81, 23)
        Me.btnDeleteRow.TabIndex = 2
        Me.btnDeleteRow.Text = "削除"
        Me.btnDeleteRow.UseVisualStyleBackColor = True
        Me.btnDeleteRow.Value = Nothing
        '
        'ucl420107H02P01V01_Value_17
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "明細"
        Me.Controls.Add(Me.btnDeleteRow)
        Me.Controls.Add(Me.chkSelectAll)
        Me.Controls.Add(Me.frgGrid)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "ucl420107H02P01V01_Value_17"
        Me.Size = New System.Drawing.Size(610, 207)
        Me.Tag = "grp_body"
        Me.Controls.SetChildIndex(Me.collapseBox, 0)
        Me.Controls.SetChildIndex(Me.frgGrid, 0)
        Me.Controls.SetChildIndex(Me.chkSelectAll, 0)
        Me.Controls.SetChildIndex(Me.btnDeleteRow, 0)
        CType(Me.frgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDeleteRow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents frgGrid As Z01I01V01.Controls.FlexGridEx
    Friend WithEvents chkSelectAll As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents btnDeleteRow As Z01I01V01.Controls.FunctionButton
End Class
