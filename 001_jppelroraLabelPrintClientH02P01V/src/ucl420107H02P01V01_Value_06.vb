' A user control with two article-name text boxes, each filled either by picking a row in a
' SubAtcMstForm dialog or from the header of a T070DpcPlnTrxData. At runtime, Load registers each
' text box and its picker button in m_hsControl under the field's key and adds both text boxes to
' m_Controls.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer

Public Class ucl420107H02P01V01_Value_06

    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Skipped in the designer, so the control maps are built only at runtime.
        If Me.DesignMode = False Then

            ' 停止する必要のあるコントロールを定義
            m_hsControl = New Hashtable
            ' Each key maps to the text box and picker button for that field.
            m_hsControl("kiji1_nm") = New List(Of Control) From {txtKiji1_nm, btnKiji1_nm}
            m_hsControl("kiji2_nm") = New List(Of Control) From {txtKiji2_nm, btnKiji2_nm}

            m_Controls.Add(txtKiji1_nm)
            m_Controls.Add(txtKiji2_nm)

        End If

    End Sub

#Region "記事名１ ボタンクリックのイベントハンドラ"
    ''' <summary>
    ''' 記事名１ ボタンクリックのイベントハンドラ
    ''' </summary>
    Private Sub btnKiji1_nm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnKiji1_nm.Click
        Using dia As SubAtcMstForm = New SubAtcMstForm()
        ' ret starts as Nothing and is read only after an OK result; any other result leaves the
        ' text box unchanged.
        Dim ret As T070AtcMst.ProductRow = Nothing
        If dia.showSubDialog(ret) = System.Windows.Forms.DialogResult.OK Then
            txtKiji1_nm.Text = ret.kiji_nm
        Else
            ' Leaving through Return still disposes the dialog, because it is inside the Using
            ' block.
            Return
        End If
        End Using
    End Sub
#End Region

#Region "記事名２ ボタンクリックのイベントハンドラ"
    ''' <summary>
    ''' 記事名２ ボタンクリックのイベントハンドラ
    ''' </summary>
    Private Sub btnKiji2_nm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnKiji2_nm.Click
        Using dia As SubAtcMstForm = New SubAtcMstForm()
        ' Same flow as the first button, but it fills the second article name.
        Dim ret As T070AtcMst.ProductRow = Nothing
        If dia.showSubDialog(ret) = System.Windows.Forms.DialogResult.OK Then
            txtKiji2_nm.Text = ret.kiji_nm
        Else
            Return
        End If
        End Using
    End Sub
#End Region

    ''' <summary>
    '''	入力項目初期化
    ''' </summary>
    Public Sub SetInitData(ByVal argData As T070DpcPlnTrxData)
        '-------------------------------------------------------------------------------------------------------
        '値が存在の場合、初期表示
        If argData.Head.kiji1_nm IsNot Nothing Then
            txtKiji1_nm.Text = argData.Head.kiji1_nm
        End If
        If argData.Head.kiji2_nm IsNot Nothing Then
            txtKiji2_nm.Text = argData.Head.kiji2_nm
        End If
        '-------------------------------------------------------------------------------------------------------
    End Sub

End Class
