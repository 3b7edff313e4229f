' Declares the designer-managed half of a partial entry form that derives from BaseEntryForm and
' implements IEntryForm. It holds the Dispose override, the component container, the control
' fields declared WithEvents, and private fields for a service object, a logic object and a
' template entity. The control fields are only declared here, and the three private fields start
' as Nothing.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Others
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Parameters
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entities
Imports jp.pelrora.LabelPrintClient.lib

''' <summary>Frm420107H02P01V01_1 の概要の説明です。</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm420107H02P01V01_1
    Inherits BaseEntryForm
    Implements IEntryForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing is True), not
            ' during finalization. The Nothing check is needed because the container may never
            ' have been created, and calling Dispose on it would then throw a
            ' NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on these fields receive their events, and
    ''' assigning a new control to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSubmit As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnPrevious As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnNext As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents CollapsePanel1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel
    Friend WithEvents Ucl420107H02P01V01_Value_041 As ucl420107H02P01V01_Value_04
    Friend WithEvents Ucl420107H02P01V01_Value_051 As ucl420107H02P01V01_Value_05
    Friend WithEvents Ucl420107H02P01V01_Value_061 As ucl420107H02P01V01_Value_06
    Friend WithEvents Ucl420107H02P01V01_Value_071 As ucl420107H02P01V01_Value_07
    Friend WithEvents Ucl420107H02P01V01_Value_081 As ucl420107H02P01V01_Value_08
    Friend WithEvents Ucl420107H02P01V01_Value_091 As ucl420107H02P01V01_Value_09
    Friend WithEvents btnContinuous As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnClear As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents Ucl420107H02P01V01_Value_031 As ucl420107H02P01V01_Value_03
    Friend WithEvents Ucl420107H02P01V01_Value_021 As ucl420107H02P01V01_Value_02
    Friend WithEvents Ucl420107H02P01V01_Value_011 As ucl420107H02P01V01_Value_01
    Friend WithEvents cmbTemplate As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents BtnModeChange As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLogin_user_id As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkDefault As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents BtnTplClr As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents BtnTplSet As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    ''' <summary>
    ''' Like every control field here, this one is Friend, so any code in the same assembly can read
    ''' or replace it.
    ''' </summary>
    Friend WithEvents PanelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx

#Region "変数"
    'サービス
    Private service As Svc420107H02P01V01_1

    'ロジック
    Private fnc As Fnc420107H02P01V01_1

    'EntT070DTplpcPlnTrxHerオブジェクト
    Private EntTemplate As EntT070DTplpcPlnTrxHer

#End Region

End Class
