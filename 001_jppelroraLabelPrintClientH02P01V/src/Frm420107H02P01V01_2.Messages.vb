' Shows the form's postal-code error dialogs: each shared routine fills a parameter array, looks
' up the text for a fixed message id through MessageManger.GetMessage, and waits on a modal OK
' dialog with the Hand icon.
Option Strict Off
Option Explicit On

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Frm420107H02P01V01_2
    Inherits BaseEntryForm
    Implements IEntryForm

    'V02：Input-Process-Outputモデルで新規作成生成

#Region " フィールド↓ "

#End Region

#Region " コンストラクタ↓ "

#End Region

#Region " 初期処理↓ "

#End Region

#Region " データ取得処理↓ "

#End Region

#Region " メッセージ表示↓ "

    Private Shared Sub ShowPostalCodeRequiredMessage()
        Dim messageId As String = "E0742019030"
        ' New String(0) makes a one-element array (upper bound 0), so the field name is the
        ' message's only parameter.
        Dim messageParams As String() = New String(0) {}
        messageParams(0) = "郵便番号"
        MessageBox.Show(MessageManger.GetMessage(messageId, messageParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    Private Shared Sub ShowPostalCodeLengthMessage()
        Dim messageId As String = "E0742019041"
        ' Upper bound 1 gives two parameters, the field name and the literal "3", in that order.
        Dim messageParams As String() = New String(1) {}
        messageParams(0) = "郵便番号"
        messageParams(1) = "3"
        MessageBox.Show(MessageManger.GetMessage(messageId, messageParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    ''' <summary>
    ''' Uses the same id and parameters as ShowPostalCodeLengthMessage, so both show identical text.
    ''' </summary>
    Private Shared Sub ShowPostalCodeLengthMessage2()
        Dim messageId As String = "E0742019041"
        Dim messageParams As String() = New String(1) {}
        messageParams(0) = "郵便番号"
        messageParams(1) = "3"
        MessageBox.Show(MessageManger.GetMessage(messageId, messageParams), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

#End Region

End Class
