' Handles UI events for a partial entry form that inherits from BaseEntryForm. When the form is
' shown, it may display an information message depending on a flag and a radio button. Changes to
' a checkbox and a combo box are passed to `service` check routines. Shared helpers look up error
' texts by message ID, supplying substitution values as string arrays, and show them in message
' boxes. The group-code check hands its textbox to CheckItem.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.[Interface]
Imports jp.pelrora.LabelPrintClient.Z01I01V01.[Interface].Business
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Rules
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Frm420107H02P01V01_4
    Inherits BaseEntryForm
    Implements IEntryForm

    '▼変数定義

    '有料メール企画外フラグ

    Private Sub Frm420107H02P01V01_2_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The message appears only when both conditions hold, and the flag is compared with the
        ' string "1", so any other value skips it.
        If YuuMailKikakugaiFlag = "1" AndAlso _
           Me.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked Then
            '情報メッセージ
            MessageBox.Show(GetMessage("I0742010050"), "情報",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' 指定場所チェックボックス制御関数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub chkShiteibasyo_FlgChanged(sender As Object, e As EventArgs)

        ' ShiteibasyoCheck runs on every change, whether the box was checked or cleared;
        ' cvs_hanbetsu_changed follows it only when the box ends up cleared.
        service.ShiteibasyoCheck()

        '指定場所以外選択時
        If Not Me.Ucl420107H02P01V01_Value_08_021.chkShiteibasyo_Flg.Checked Then
            service.cvs_hanbetsu_changed()
        End If

    End Sub
    ''' <summary>
    ''' 厚さ区分チェック制御関数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub cmbAtsusa_kbnChanged(sender As Object, e As EventArgs)

        service.AtsusaCheck()

    End Sub

    ''' <summary>
    ''' 郵便番号エラーメッセージ表示
    ''' </summary>
    Private Shared Sub ShowYubinBangoError()
        Dim o As String = "E0742019030"
        ' e(0) declares a one-element array; its entry fills the message's single placeholder with
        ' the field label.
        Dim e(0) As String
        e(0) = "郵便番号"
        MessageBox.Show(GetMessage(o, e), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' 郵便番号桁数エラーメッセージ表示
    ''' </summary>
    Private Shared Sub ShowYubinBangoKetaError()
        Dim o As String = "E0742019041"
        ' e(1) gives two elements, the field label and "3", filled into the message in that order.
        Dim e(1) As String
        e(0) = "郵便番号"
        e(1) = "3"
        MessageBox.Show(GetMessage(o, e), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' 郵便番号桁数エラーメッセージ表示
    ''' </summary>
    Private Shared Sub ShowYubinBangoKetaError2()
        ' Builds exactly the same message ID and arguments as ShowYubinBangoKetaError.
        Dim o As String = "E0742019041"
        Dim e(1) As String
        e(0) = "郵便番号"
        e(1) = "3"
        MessageBox.Show(GetMessage(o, e), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' 届出グループコードチェック
    ''' </summary>
    Private Sub CheckTodokeGroupCd()
        ' The textbox control itself, not its text, is passed to CheckItem.
        CheckItem(Me.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd)
    End Sub

End Class
