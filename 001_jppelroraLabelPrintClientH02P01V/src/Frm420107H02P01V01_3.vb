' Designer-generated part of an entry form that inherits BaseEntryForm and implements IEntryForm.
' It declares the form's child controls: labels, a template drop-down, a collapse panel with a set
' of value user controls, function buttons, a checkbox and a panel, plus private state fields.
' Declaring the controls Friend WithEvents lets Handles clauses in other parts of the class bind
' to their events. Dispose releases the designer's component container before handing off to the
' base form.
Option Explicit On 

Imports jp.co.pelrora.ButtonLib       'E=ボタン制御
Imports jp.co.pelrora.CheckInterface  'C=チェック(サーバーへの問い合わせをしない)
Imports jp.co.pelrora.MessageManager  'M=メッセージ
Imports jp.co.pelrora.ShareInterface  'S=共有
Imports jp.co.pelrora.CommonInterface 'T=共通
Imports jp.co.pelrora.CenterInterface 'C=センタークライアントと同じロジック
Imports jp.co.pelrora.DllCommon       'DllCommon
Imports System.Windows.Forms.Form
Imports jp.co.pelrora.LabelPrintClient.Z01I01V01
Imports jp.co.pelrora.LabelPrintClient.M08P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.P01P01V02
Imports jp.co.pelrora.LabelPrintClient.Z02I01V01
Imports jp.co.pelrora.LabelPrintClient.M11P01V01

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm420107H02P01V01_3
    Inherits BaseEntryForm
    Implements IEntryForm 'EnterキーでTABキー動作をコントロールするためのインターフェース

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose runs even if releasing the component
        ' container throws.
        Try
            ' The container is only released on an explicit Dispose call (disposing = True), not
            ' during finalization. It is skipped when no non-visual components were ever created
            ' and components is still Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal comes last so the inherited form can release its own resources and
            ' child controls after the designer container is gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each control field is Nothing until the designer's initialization code creates it, so event
    ''' handlers must not run before that.
    ''' </summary>
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents cmbTemplate As Z01I01V01.Controls.DropDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CollapsePanel1 As Z01I01V01.Controls.CollapsePanel
    ''' <summary>
    ''' Each value user control has its own distinct type, and each field holds exactly one instance
    ''' of that type.
    ''' </summary>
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
    Friend WithEvents btnClear As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnNext As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnPrevious As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnContinuous As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSubmit As Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblLogin_user_id As System.Windows.Forms.Label
    Friend WithEvents BtnModeChange As Z01I01V01.Controls.FunctionButton
    Friend WithEvents Ucl420107H02P01V01_Value_041 As ucl420107H02P01V01_Value_04
    Friend WithEvents Ucl420107H02P01V01_Value_051 As ucl420107H02P01V01_Value_05
    Friend WithEvents chkDefault As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents BtnTplSet As Z01I01V01.Controls.FunctionButton
    Friend WithEvents BtnTplClr As Z01I01V01.Controls.FunctionButton
    Friend WithEvents PanelEx1 As Z01I01V01.Controls.PanelEx

#Region "フィールド"

    '画面遷移制御用
    Private service As Svc420107H02P01V01_3
    ''' <summary>
    ''' Like service, this field is private and not WithEvents, so it cannot be used in Handles
    ''' clauses and is Nothing until assigned.
    ''' </summary>
    Private fnc As Fnc420107H02P01V01_3

    '前回値
    Private EntTemplate As EntT070DTplpcPlnTrxHer

    ''届け先顧客コード

    ''依頼人顧客コード

    ''エンターアクションフラグ
    Private IsEnterAction As Boolean

#End Region

End Class
