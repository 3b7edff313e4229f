' A user control that shows ten free-text remark fields, numbered 01 to 10, in text boxes. When it
' loads at run time, it registers each box in a name-keyed table and in an ordered list.
' SetInitData then copies the matching values from a record's Head into the boxes. The two
' routines do not depend on each other's order.
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Public Class ucl420107H02P01V01_Value_16

    ' define the default constructor
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' DesignMode is True while the control is hosted in the Visual Studio designer, so the
        ' registration runs only when the program is actually running.
        If Me.DesignMode = False Then


            ' A new Hashtable replaces any earlier one. Each key uses the same text as the
            ' matching Head property name and maps to a one-item list that holds its text box.
            m_hsControl = New Hashtable
            m_hsControl("free_biko01") = New List(Of Control) From {Me.txtFree_biko01}
            m_hsControl("free_biko02") = New List(Of Control) From {Me.txtFree_biko02}
            m_hsControl("free_biko03") = New List(Of Control) From {Me.txtFree_biko03}
            m_hsControl("free_biko04") = New List(Of Control) From {Me.txtFree_biko04}
            m_hsControl("free_biko05") = New List(Of Control) From {Me.txtFree_biko05}
            m_hsControl("free_biko06") = New List(Of Control) From {Me.txtFree_biko06}
            m_hsControl("free_biko07") = New List(Of Control) From {Me.txtFree_biko07}
            m_hsControl("free_biko08") = New List(Of Control) From {Me.txtFree_biko08}
            m_hsControl("free_biko09") = New List(Of Control) From {Me.txtFree_biko09}
            m_hsControl("free_biko10") = New List(Of Control) From {Me.txtFree_biko10}


            ' The boxes are appended in field order from 01 to 10, so the tenth box is the tenth
            ' item added here.
            m_Controls.Add(Me.txtFree_biko01)
            m_Controls.Add(Me.txtFree_biko02)
            m_Controls.Add(Me.txtFree_biko03)
            m_Controls.Add(Me.txtFree_biko04)
            m_Controls.Add(Me.txtFree_biko05)
            m_Controls.Add(Me.txtFree_biko06)
            m_Controls.Add(Me.txtFree_biko07)
            m_Controls.Add(Me.txtFree_biko08)
            m_Controls.Add(Me.txtFree_biko09)
            m_Controls.Add(Me.txtFree_biko10)

        End If

    End Sub

    ''' <summary>
    ''' Sets the initial data.
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <remarks></remarks>
    Public Sub SetInitData(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)

        ' argData and argData.Head must not be Nothing. A field that is Nothing leaves its box's
        ' current text unchanged rather than clearing it. For example, if free_biko01 is Nothing,
        ' txtFree_biko01 keeps whatever it already showed, while an empty string does clear it.
        If (argData.Head.free_biko01 IsNot Nothing) Then
            Me.txtFree_biko01.Text = argData.Head.free_biko01
        End If

        If (argData.Head.free_biko02 IsNot Nothing) Then
            Me.txtFree_biko02.Text = argData.Head.free_biko02
        End If

        If (argData.Head.free_biko03 IsNot Nothing) Then
            Me.txtFree_biko03.Text = argData.Head.free_biko03
        End If

        If (argData.Head.free_biko04 IsNot Nothing) Then
            Me.txtFree_biko04.Text = argData.Head.free_biko04
        End If

        If (argData.Head.free_biko05 IsNot Nothing) Then
            Me.txtFree_biko05.Text = argData.Head.free_biko05
        End If

        If (argData.Head.free_biko06 IsNot Nothing) Then
            Me.txtFree_biko06.Text = argData.Head.free_biko06
        End If

        If (argData.Head.free_biko07 IsNot Nothing) Then
            Me.txtFree_biko07.Text = argData.Head.free_biko07
        End If

        If (argData.Head.free_biko08 IsNot Nothing) Then
            Me.txtFree_biko08.Text = argData.Head.free_biko08
        End If

        If (argData.Head.free_biko09 IsNot Nothing) Then
            Me.txtFree_biko09.Text = argData.Head.free_biko09
        End If

        If (argData.Head.free_biko10 IsNot Nothing) Then
            Me.txtFree_biko10.Text = argData.Head.free_biko10
        End If


    End Sub

End Class
