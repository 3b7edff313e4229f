' Holds the designer-managed half of a partial Windows Forms entry form that inherits
' BaseEntryForm and implements IEntryForm. Dispose releases the designer's component container
' first and the base form last. The WithEvents fields hold the form's labels, panels, value user
' controls, function buttons, drop-down and check box, so Handles clauses in the form's other
' partial parts can bind to their events. The instance region adds the form's shared state:
' service and function objects, a template entity, an Enter-action flag and a data row. Option
' Strict Off permits late binding and implicit narrowing conversions throughout the class.
Option Strict Off
Imports jp.pelrora.LabelPrintClient.CenterIF.CenterIF420107
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.H02P01V01.Svc420107H02P01V01
Imports jp.pelrora.LabelPrintClient.H02P01V01.Fnc420107H02P01V01
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm
    Implements IEntryForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form is disposed even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose call, when disposing is True.
            ' It stays Nothing if the designer never created one, so the null check avoids an
            ' exception.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base release runs last, after the form's own components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields start as Nothing until the designer initialisation assigns them.
    ''' Reassigning one moves any Handles bindings to the new instance.
    ''' </summary>
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CollapsePanel1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel
    Friend WithEvents Ucl420107H02P01V01_Value_121 As ucl420107H02P01V01_Value_12
    Friend WithEvents Ucl420107H02P01V01_Value_01_011 As ucl420107H02P01V01_Value_01_01
    Friend WithEvents Ucl420107H02P01V01_Value_02_021 As ucl420107H02P01V01_Value_02_02
    Friend WithEvents Ucl420107H02P01V01_Value_031 As ucl420107H02P01V01_Value_03
    Friend WithEvents Ucl420107H02P01V01_Value_131 As ucl420107H02P01V01_Value_13
    Friend WithEvents Ucl420107H02P01V01_Value_141 As ucl420107H02P01V01_Value_14
    Friend WithEvents Ucl420107H02P01V01_Value_05_021 As ucl420107H02P01V01_Value_05_02
    Friend WithEvents Ucl420107H02P01V01_Value_151 As ucl420107H02P01V01_Value_15
    Friend WithEvents Ucl420107H02P01V01_Value_07_021 As ucl420107H02P01V01_Value_07_02
    Friend WithEvents Ucl420107H02P01V01_Value_171 As ucl420107H02P01V01_Value_17
    Friend WithEvents Ucl420107H02P01V01_Value_081 As ucl420107H02P01V01_Value_08
    Friend WithEvents Ucl420107H02P01V01_Value_091 As ucl420107H02P01V01_Value_09
    Friend WithEvents btnClear As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnNext As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnPrevious As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnContinuous As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSubmit As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblLogin_user_id As System.Windows.Forms.Label
    Friend WithEvents BtnModeChange As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents cmbTemplate As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Ucl420107H02P01V01_Value_041 As jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_04
    Friend WithEvents chkDefault As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents BtnTplClr As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents BtnTplSet As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton

    Friend WithEvents PanelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx
    Friend WithEvents Ucl420107H02P01V01_Value_161 As jp.pelrora.LabelPrintClient.H02P01V01.ucl420107H02P01V01_Value_16

    Friend WithEvents Ucl420107H02P01V01_Value_061 As ucl420107H02P01V01_Value_06

#Region "インスタンス変数"

    ''' <summary>
    ''' A class-level Dim is Private. Both objects stay Nothing until assigned, so any member that
    ''' uses them depends on that assignment happening first.
    ''' </summary>
    Dim service As Svc420107H02P01V01_7
    Dim fnc As Fnc420107H02P01V01_7

    ''' <summary>
    ''' The template entity stays Nothing until a template is loaded, so readers must allow for
    ''' Nothing.
    ''' </summary>
    Private EntTemplate As EntT070DTplpcPlnTrxHer

    '20130128 No.15358 UPDATE START
    '20130128 No.15358 UPDATE END

    '20130802 VS連携 SIT2①-139 Start
    Private IsEnterAction As Boolean
    '20130802 VS連携 SIT2①-139 End

    '20130128 No.15358 ADD START
    ''' <summary>
    ''' 窓口連携区分、拠点連携を保持するテーブル行
    ''' </summary>
    Private m_RpsSitenrenkei As System.Data.DataRow
    '20130128 No.15358 ADD END

#End Region

End Class
