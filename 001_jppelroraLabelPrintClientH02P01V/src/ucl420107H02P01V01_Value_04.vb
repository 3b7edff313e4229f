' Declares the designer-generated half of a collapsible group box for entering a delivery
' destination (届け先). It holds text boxes, a masked postal-code box, a dropdown, a check box,
' paired radio buttons and function buttons, along with plain labels. Public string fields carry
' values that have no input control of their own, and a Boolean selects a batch-issue mode. The
' only logic here is disposal, which releases the designer's component container before the base
' group box tears itself down.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.P01P01V02
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.P01P01V02.Utility

''' <summary>
''' 届け先項目部品
''' </summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucl420107H02P01V01_Value_04
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    'ucl420107H02P01V01_Value_04 は Component を上書きし、破棄を実行します。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class is still disposed if releasing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose, where disposing is True, and
            ' not during finalization. The Nothing check covers forms where the designer never
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal runs last, so the CollapseGroupBox and its child controls outlive the
            ' container cleanup.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナに必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses. Reassigning a
    ''' field moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents lblTodoke_saihaitatsumail_kbn As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_haitatsumail_kbn As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_kyokudome_zip As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_kyokudome_kbn As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_mail1_adr As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_kokyaku_tel As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_kokyaku_key_cd As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_kokyaku_nm As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_kokyaku_adr As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTodoke_kokyaku_zip As Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbTodoke_keisho_kbn As Z01I01V01.Controls.DropDown
    ''' <summary>
    ''' Each yes/no radio pair sits in its own Panel because WinForms radio buttons are mutually
    ''' exclusive per container. Without the panels, choosing one mail option would clear the
    ''' others.
    ''' </summary>
    Friend WithEvents pnlTodoke_saihaitatsumail_kbn As System.Windows.Forms.Panel
    Friend WithEvents rdoTodoke_saihaitatsumail_kbn1 As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTodoke_saihaitatsumail_kbn0 As Z01I01V01.Controls.RadioButtonEx
    ''' <summary>
    ''' Same separate-container rule as the redelivery-mail pair, so this pair toggles
    ''' independently.
    ''' </summary>
    Friend WithEvents pnlTodoke_haitatsumail_kbn As System.Windows.Forms.Panel
    Friend WithEvents rdoTodoke_haitatsumail_kbn1 As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTodoke_haitatsumail_kbn0 As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents chkTodoke_kyokudome_kbn As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents txtTodoke_mail1_adr As Z01I01V01.Controls.EditText
    Friend WithEvents txtTodoke_kokyaku_key_cd As Z01I01V01.Controls.EditText
    Friend WithEvents txtTodoke_kokyaku_tel As Z01I01V01.Controls.EditText
    Friend WithEvents lblTodoke_kyokudome As System.Windows.Forms.Label
    Friend WithEvents btnTodoke_kokyaku As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnRireki As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSearch As Z01I01V01.Controls.FunctionButton
    ''' <summary>
    ''' This postal code is a plain EditText, unlike the customer postal code, which uses a
    ''' MaskedEditText.
    ''' </summary>
    Friend WithEvents txtTodoke_kyokudome_zip As Z01I01V01.Controls.EditText
    Friend WithEvents btnAdrToZip As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnTodoke_kokyaku_adr As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnZipToAdr As Z01I01V01.Controls.FunctionButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The address is split across three edit boxes inside Panel2. The declaration order here does
    ''' not set the on-screen order.
    ''' </summary>
    Friend WithEvents txtTodoke_kokyaku_adr2 As Z01I01V01.Controls.EditText
    Friend WithEvents txtTodoke_kokyaku_adr3 As Z01I01V01.Controls.EditText
    Friend WithEvents txtTodoke_kokyaku_adr1 As Z01I01V01.Controls.EditText
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The name is split across two edit boxes grouped in Panel4.
    ''' </summary>
    Friend WithEvents txtTodoke_kokyaku2_nm As Z01I01V01.Controls.EditText
    Friend WithEvents txtTodoke_kokyaku1_nm As Z01I01V01.Controls.EditText
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' This third radio pair also gets its own panel, keeping it independent of the delivery and
    ''' redelivery mail choices.
    ''' </summary>
    Friend WithEvents pnlTodoke_kyokudomemail_kbn As System.Windows.Forms.Panel
    Friend WithEvents rdoTodoke_kyokudomemail_kbn1 As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTodoke_kyokudomemail_kbn0 As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lblTodoke_kyokudomemail_kbn As Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' A masked editor constrains the customer postal-code format as it is typed.
    ''' </summary>
    Friend WithEvents txtTodoke_kokyaku_zip As Z01I01V01.Controls.MaskedEditText
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblShiwake_no_barcode As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblHaitatsuten_nm As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>局留郵便番号</summary>
    Public todoke_kyokudome_zip As String

    ''' <summary>局留住所</summary>
    Public todoke_kyokudome_adr As String

    ''' <summary>仕訳番号（イメージシステムに連携するバーコード）</summary>
    Public shiwake_no As String

    ''' <summary>配達店コード</summary>
    Public haiten_cd As String

    ''' <summary>ゆうメールまとめ発行モード</summary>
    Public YuMailMatomeMode As Boolean

End Class
