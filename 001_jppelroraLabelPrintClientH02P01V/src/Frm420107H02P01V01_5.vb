' Declares the fields of a designer-generated entry form that derives from BaseEntryForm and
' implements IEntryForm, plus the Dispose override that releases its designer components. The
' control fields are declared WithEvents, so Handles clauses in the class can bind to their
' events, and Friend, so code in the same assembly can reach them. The remaining fields hold
' form-level state. They start as Nothing or False until some code assigns them.
Option Strict Off
Option Explicit On
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z02I01V01
Imports jp.pelrora.LabelPrintClient.P01P01V02.Entities
Imports jp.pelrora.LabelPrintClient.P01P01V02.Consts
Imports jp.pelrora.LabelPrintClient.M11P01V01.Entities
Imports jp.pelrora.LabelPrintClient.M08P01V01.Entities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, reassigning any of these fields moves its Handles bindings to the new
    ''' control. The bindings come off the old instance.
    ''' </summary>
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CollapsePanel1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel
    ''' <summary>
    ''' Each numbered user-control field has its own control type. Replacing one means changing both
    ''' the declaration and the type.
    ''' </summary>
    Friend WithEvents Ucl420107H02P01V01_Value_101 As ucl420107H02P01V01_Value_10
    Friend WithEvents Ucl420107H02P01V01_Value_11_011 As ucl420107H02P01V01_Value_11_01
    Friend WithEvents Ucl420107H02P01V01_Value_01_011 As ucl420107H02P01V01_Value_01_01
    Friend WithEvents Ucl420107H02P01V01_Value_02_021 As ucl420107H02P01V01_Value_02_02
    Friend WithEvents Ucl420107H02P01V01_Value_031 As ucl420107H02P01V01_Value_03
    Friend WithEvents Ucl420107H02P01V01_Value_131 As ucl420107H02P01V01_Value_13
    Friend WithEvents Ucl420107H02P01V01_Value_141 As ucl420107H02P01V01_Value_14
    Friend WithEvents Ucl420107H02P01V01_Value_061 As ucl420107H02P01V01_Value_06
    Friend WithEvents Ucl420107H02P01V01_Value_151 As ucl420107H02P01V01_Value_15
    Friend WithEvents Ucl420107H02P01V01_Value_07_021 As ucl420107H02P01V01_Value_07_02
    Friend WithEvents Ucl420107H02P01V01_Value_171 As ucl420107H02P01V01_Value_17
    Friend WithEvents Ucl420107H02P01V01_Value_081 As ucl420107H02P01V01_Value_08
    Friend WithEvents Ucl420107H02P01V01_Value_091 As ucl420107H02P01V01_Value_09
    Friend WithEvents Ucl420107H02P01V01_Value_161 As ucl420107H02P01V01_Value_16
    ''' <summary>
    ''' These FunctionButton fields share one type, so a handler can be matched to a button only by
    ''' its Handles clause or by the sender.
    ''' </summary>
    Friend WithEvents btnClear As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnNext As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnPrevious As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnContinuous As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSubmit As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblLogin_user_id As System.Windows.Forms.Label
    Friend WithEvents BtnModeChange As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents cmbTemplate As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Ucl420107H02P01V01_Value_041 As ucl420107H02P01V01_Value_04
    Friend WithEvents Ucl420107H02P01V01_Value_051 As ucl420107H02P01V01_Value_05
    Friend WithEvents chkDefault As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents BtnTplClr As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents BtnTplSet As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents PanelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx

    ''' <summary>
    ''' At class level, Dim declares these two fields as Private. Both stay Nothing until they are
    ''' assigned, so any use before then raises a NullReferenceException.
    ''' </summary>
    Dim service As Svc420107H02P01V01_5 , fnc As Fnc420107H02P01V01_5

    '出力用テンプレート変数（共通項目のみ使用）
    Private EntTemplate As EntT070DTplpcPlnTrxHer

    '20110427　様式＋会員宛所ＣＤ整合性確認対応　ここから----------
    Public LastTodoke_kokyaku_key_cd As String

    '20111026　ラベル複数印刷　ここから----------
    Public LastGoirai_kokyaku_key_cd As String
    '20111026　ラベル複数印刷　ここまで----------

    '20110427　様式＋会員宛所ＣＤ整合性確認対応　ここまで----------

    Private IsEnterAction As Boolean

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base class still disposes even if disposing the components
        ' throws.
        Try
            ' Components are released only when disposing is True. A False value means a finalizer
            ' call, where managed objects must not be touched. The Nothing check covers a form
            ' whose components container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call runs last so that the form's own resources are released first.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
