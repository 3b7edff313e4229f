Public Class ucl420107H02P01V01_Value_09_01
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    ''' <summary>
    ''' Loadイベント　項目の初期設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub otodoke_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skipped in the designer, which also raises Load, so the fee, special-handling and total
        ' labels join m_Controls only at run time.
        If Me.DesignMode = False Then
            m_Controls.Add(ryokin_unchin_amt)
            m_Controls.Add(tokushu_ryokin_amt)
            m_Controls.Add(unchin_total_amt)
        End If
    End Sub
End Class
