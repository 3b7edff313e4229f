''' <summary>
''' A user control that, at run time on load, groups its date textbox and button, and its panel with
''' two radio buttons, into lists keyed in m_hsControl and adds only the input controls to
''' m_Controls; its button picks a date from a dialog.
''' </summary>
Public Class ucl420107H02P01V01_Value_01

    ''' <summary>
    ''' Set to True only when a date is taken from the calendar dialog; nothing here resets it.
    ''' </summary>
    Public IsTextChange As Boolean = False

    Private _UketsukeDate As String

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        UketsukeDate = String.Empty
    End Sub

    Public Property UketsukeDate() As String
        Get
            Return _UketsukeDate
        End Get
        Set(ByVal value As String)
            _UketsukeDate = value
        End Set
    End Property

    Private Sub goirai_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        '<Ctrl>=<Z01I01V01.Controls.Control>に対応する一覧を作成する。
        If (Me.DesignMode = False) Then
            m_hsControl = New Hashtable()

            Dim lstCtrl As List(Of Control)
            lstCtrl = New List(Of Control)
            lstCtrl.Add(Me.txtHaisoyoteidd_ymd)
            lstCtrl.Add(Me.btnHaisoyoteidd_ymd)
            m_hsControl("haisoyoteidd_ymd") = lstCtrl

            ' A new list is needed here; reusing the old one would add these controls under the
            ' first key as well.
            lstCtrl = New List(Of Control)
            lstCtrl.Add(Me.Panel1)
            lstCtrl.Add(Me.rdoHaisoyoteitime_kbn1)
            lstCtrl.Add(Me.rdoHaisoyoteitime_kbn2)
            m_hsControl("haisoyoteitime_kbn") = lstCtrl

            m_Controls.Add(Me.txtHaisoyoteidd_ymd)
            m_Controls.Add(Me.rdoHaisoyoteitime_kbn1)
            m_Controls.Add(Me.rdoHaisoyoteitime_kbn2)

        End If

    End Sub

    Private Sub btnHaisoyoteidd_ymd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHaisoyoteidd_ymd.Click
        '送り　予定日付　カレンダー
        Dim frm As New jp.pelrora.LabelPrintClient.Z01I01V01.SubDateForm()
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            IsTextChange = True
            Me.txtHaisoyoteidd_ymd.Value = frm.SelectDate
        End If
        ' Disposed whatever the result, because a form shown with ShowDialog is not disposed when
        ' it closes.
        frm.Dispose()

    End Sub

End Class
