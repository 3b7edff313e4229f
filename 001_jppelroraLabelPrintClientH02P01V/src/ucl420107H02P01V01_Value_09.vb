''' <summary>
''' On load at run time, records this control's radio buttons and amount fields in member
''' collections, with the three radio buttons and their panel grouped under one key.
''' </summary>
Public Class ucl420107H02P01V01_Value_09

    Private Sub otodoke_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode = False Then
            m_hsControl = New System.Collections.Hashtable
            ' The panel shares this key with the three radio buttons but, unlike them, is not
            ' added to m_Controls below.
            m_hsControl("yupack_doitsuwari_kbn") = New List(Of System.Windows.Forms.Control) From {rdoWari_kbn0, rdoYupack_doitsuwari_kbn, rdoYupack_fukusuwari_kbn, pnlWari_kbn}
            Me.m_Controls.Add(rdoWari_kbn0)
            Me.m_Controls.Add(rdoYupack_doitsuwari_kbn)
            Me.m_Controls.Add(rdoYupack_fukusuwari_kbn)
            Me.m_Controls.Add(ryokin_unchin_amt)
            Me.m_Controls.Add(tokushu_ryokin_amt)
            Me.m_Controls.Add(unchin_total_amt)
        End If
    End Sub

End Class
