' Declares the controls and working fields of an entry form that derives from BaseEntryForm and
' implements IEntryForm. Each control reference is declared WithEvents, so any handler on this
' class that uses a Handles clause is bound to whatever instance the field currently holds. The
' service and fnc fields hold the form's helper objects, and IsEnterAction is a flag for an Enter
' key press. Dispose releases the component container before passing disposal on to the base form.
Imports System.Windows.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01  'New ADDED For V02 420107
Imports jp.pelrora.LabelPrintClient.H02P01V01.Svc420107H02P01V01_4
Imports C1.Win.C1FlexGrid
''' <summary>
''' 「[420107H02P01]送り状種類マスタ一覧画面」クラス
''' 一括登録済の情報は登録・直接入力不可としてグレーアウト表示
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm420107H02P01V01_4
    Inherits BaseEntryForm
    Implements IEntryForm

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves its Handles-bound
    ''' handlers from the old instance to the new one, and setting one to Nothing leaves those
    ''' handlers bound to nothing.
    ''' </summary>
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CollapsePanel1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel
    Friend WithEvents Ucl420107H02P01V01_Value_02_031 As ucl420107H02P01V01_Value_02_03
    Friend WithEvents Ucl420107H02P01V01_Value_031 As ucl420107H02P01V01_Value_03
    Friend WithEvents Ucl420107H02P01V01_Value_141 As ucl420107H02P01V01_Value_14
    Friend WithEvents Ucl420107H02P01V01_Value_061 As ucl420107H02P01V01_Value_06
    Friend WithEvents Ucl420107H02P01V01_Value_151 As ucl420107H02P01V01_Value_15
    Friend WithEvents Ucl420107H02P01V01_Value_07_031 As ucl420107H02P01V01_Value_07_03
    Friend WithEvents Ucl420107H02P01V01_Value_09_011 As ucl420107H02P01V01_Value_09_01
    Friend WithEvents Ucl420107H02P01V01_Value_161 As ucl420107H02P01V01_Value_16
    Friend WithEvents btnClear As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnNext As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnPrevious As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnContinuous As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSubmit As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblLogin_user_id As System.Windows.Forms.Label
    Friend WithEvents BtnModeChange As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents cmbTemplate As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Ucl420107H02P01V01_Value_05_031 As ucl420107H02P01V01_Value_05_03
    Friend WithEvents Ucl420107H02P01V01_Value_08_021 As ucl420107H02P01V01_Value_08_02
    Friend WithEvents Ucl420107H02P01V01_Value_01_021 As ucl420107H02P01V01_Value_01_02
    Friend WithEvents chkDefault As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents Ucl420107H02P01V01_Value_041 As ucl420107H02P01V01_Value_04_02
    Friend WithEvents BtnTplClr As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents BtnTplSet As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents PanelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx

#Region " フィールド "

    ''' <summary>
    '''  「採番テーブルサービス」クラスのフィールド
    ''' </summary>
    ''' <remarks></remarks>
    Dim service As Svc420107H02P01V01_4

    ''' <summary>
    '''  「無し」クラスのフィールド
    ''' </summary>
    ''' <remarks></remarks>
    Dim fnc As Fnc420107H02P01V01_4


    ''' <summary>
    ''' Holds an EntT070DTplpcPlnTrxHer entity; it stays Nothing until something assigns it, so any
    ''' code reading it must allow for that.
    ''' </summary>
    Private EntTemplate As EntT070DTplpcPlnTrxHer


    '[20120929]

    '2018/06/26 郵便追跡 新規追加 START
    ''' <summary>
    ''' Enterキー押下フラグ
    ''' </summary>
    Private IsEnterAction As Boolean

    '2018/06/26 郵便追跡 新規追加 END

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' The container is released only on an explicit Dispose call, where disposing is True,
            ' and only if one was ever created; when disposing is False, no managed objects are
            ' touched here.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same disposing flag is passed on, so the base form makes the same choice between
            ' a full release and an unmanaged-only release.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
