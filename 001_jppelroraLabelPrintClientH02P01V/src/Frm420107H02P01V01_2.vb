' Designer half of a Windows Forms entry form that derives from BaseEntryForm and implements
' IEntryForm: it declares the form's labels, buttons, template drop-down, collapse panel and
' several value user controls as fields, plus service, function and template-entity fields. It
' also releases the component container when the form is disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm420107H02P01V01_2
    Inherits BaseEntryForm
    Implements IEntryForm

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses bind to their events, and assigning a new
    ''' control to a field moves those bindings to it.
    ''' </summary>
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents cmbTemplate As Z01I01V01.Controls.DropDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnModeChange As Z01I01V01.Controls.FunctionButton
    Friend WithEvents CollapsePanel1 As Z01I01V01.Controls.CollapsePanel
    Friend WithEvents Ucl420107H02P01V01_Value_011 As ucl420107H02P01V01_Value_01
    Friend WithEvents Ucl420107H02P01V01_Value_02_011 As ucl420107H02P01V01_Value_02_01
    Friend WithEvents Ucl420107H02P01V01_Value_031 As ucl420107H02P01V01_Value_03
    Friend WithEvents Ucl420107H02P01V01_Value_04_011 As ucl420107H02P01V01_Value_04_02
    Friend WithEvents Ucl420107H02P01V01_Value_05_011 As ucl420107H02P01V01_Value_05_01
    Friend WithEvents Ucl420107H02P01V01_Value_07_011 As ucl420107H02P01V01_Value_07_01
    Friend WithEvents Ucl420107H02P01V01_Value_08_011 As ucl420107H02P01V01_Value_08_01
    Friend WithEvents Ucl420107H02P01V01_Value_09_011 As ucl420107H02P01V01_Value_09_01
    Friend WithEvents btnClear As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnNext As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnPrevious As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnContinuous As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSubmit As Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblLogin_user_id As System.Windows.Forms.Label
    Friend WithEvents chkDefault As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents BtnTplClr As Z01I01V01.Controls.FunctionButton
    Friend WithEvents BtnTplSet As Z01I01V01.Controls.FunctionButton
    Friend WithEvents PanelEx1 As Z01I01V01.Controls.PanelEx

    ''' <summary>
    ''' These three are plain fields, not WithEvents, so Handles clauses cannot bind to their
    ''' events; each starts as Nothing.
    ''' </summary>
    Private service As Svc420107H02P01V01_2
    Private fnc As Fnc420107H02P01V01_2
    Private EntTemplate As EntT070DTplpcPlnTrxHer

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if components.Dispose throws.
        Try
            ' Managed components are released only on an explicit dispose (disposing True), and
            ' only if a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
