' Designer-generated half of a partial entry form that inherits BaseEntryForm and implements
' IEntryForm. It declares the labels, a collapse panel, a panel, the Ucl420107H02P01V01 value user
' controls, the function buttons and a template dropdown, each as a WithEvents field. It also
' holds private service, fnc and template-entity fields. Its Dispose override releases the
' designer's component container before the base form tears itself down.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm420107H02P01V01_6
    Inherits BaseEntryForm
    Implements IEntryForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when components.Dispose throws, so base
        ' cleanup is never skipped.
        Try
            ' Components are released only on an explicit dispose call (disposing True), and only
            ' when a container was created; components is Nothing when the designer added no
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As WithEvents fields, assigning a control here hooks any Handles-clause handlers, and
    ''' reassigning unhooks them from the previous instance.
    ''' </summary>
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CollapsePanel1 As Z01I01V01.Controls.CollapsePanel
    Friend WithEvents Ucl420107H02P01V01_Value_101 As Ucl420107H02P01V01_Value_10
    Friend WithEvents Ucl420107H02P01V01_Value_11_011 As Ucl420107H02P01V01_Value_11_01
    Friend WithEvents Ucl420107H02P01V01_Value_02_031 As Ucl420107H02P01V01_Value_02_03
    Friend WithEvents Ucl420107H02P01V01_Value_031 As Ucl420107H02P01V01_Value_03
    Friend WithEvents Ucl420107H02P01V01_Value_141 As Ucl420107H02P01V01_Value_14
    Friend WithEvents Ucl420107H02P01V01_Value_061 As Ucl420107H02P01V01_Value_06
    Friend WithEvents Ucl420107H02P01V01_Value_151 As Ucl420107H02P01V01_Value_15
    Friend WithEvents Ucl420107H02P01V01_Value_07_031 As Ucl420107H02P01V01_Value_07_03
    Friend WithEvents Ucl420107H02P01V01_Value_09_011 As Ucl420107H02P01V01_Value_09_01
    Friend WithEvents Ucl420107H02P01V01_Value_161 As Ucl420107H02P01V01_Value_16
    Friend WithEvents lblLogin_user_id As System.Windows.Forms.Label
    Friend WithEvents BtnModeChange As Z01I01V01.Controls.FunctionButton
    Friend WithEvents cmbTemplate As Z01I01V01.Controls.DropDown
    Friend WithEvents btnClear As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnNext As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnPrevious As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnContinuous As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSubmit As Z01I01V01.Controls.FunctionButton
    Friend WithEvents Ucl420107H02P01V01_Value_041 As Ucl420107H02P01V01_Value_04
    Friend WithEvents Ucl420107H02P01V01_Value_05_031 As Ucl420107H02P01V01_Value_05_03
    Friend WithEvents Ucl420107H02P01V01_Value_08_021 As Ucl420107H02P01V01_Value_08_02
    Friend WithEvents Ucl420107H02P01V01_Value_01_021 As Ucl420107H02P01V01_Value_01_02
    Friend WithEvents BtnTplClr As Z01I01V01.Controls.FunctionButton
    Friend WithEvents BtnTplSet As Z01I01V01.Controls.FunctionButton
    Friend WithEvents PanelEx1 As Z01I01V01.Controls.PanelEx

    ''' <summary>
    ''' These are not initialised in this declaration, so they stay Nothing until assigned.
    ''' </summary>
    Private service As Svc420107H02P01V01_6
    Private fnc As Fnc420107H02P01V01_6

    ''' <summary>
    ''' Holds a single EntT070DTplpcPlnTrxHer instance and starts as Nothing.
    ''' </summary>
    Private EntTemplate As EntT070DTplpcPlnTrxHer

End Class
