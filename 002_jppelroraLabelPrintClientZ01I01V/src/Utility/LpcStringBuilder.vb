Imports System.Text

Namespace Utility

    ''' <summary>
    ''' バイト位置で部分文字列を取り出せる文字列ビルダー
    ''' </summary>
    ''' <remarks>バイト数は生成時に指定したエンコーディングで数える。</remarks>
    Public Class LpcStringBuilder

        Private ReadOnly m_Encoding As Encoding
        Private ReadOnly m_Builder As New StringBuilder

        ''' <param name="encoding">バイト数を数えるエンコーディング</param>
        Public Sub New(ByVal encoding As Encoding)
            ' The encoding is used only in substringB; Append stores text unchanged.
            m_Encoding = encoding
        End Sub

        ''' <summary>
        ''' 文字列を末尾に追加する
        ''' </summary>
        Public Sub Append(ByVal value As String)
            m_Builder.Append(value)
        End Sub

        ''' <summary>
        ''' 開始バイト位置から指定バイト数の範囲の文字を取り出す
        ''' </summary>
        ''' <param name="startIndexB">開始バイト位置（0 始まり）</param>
        ''' <param name="lengthB">バイト数</param>
        ''' <returns>最後のバイトが範囲内にある文字をつないだ文字列（範囲外なら空文字）。
        ''' 範囲の末尾をまたぐ文字は次の範囲に回すので、続けて切り出しても文字は欠けない（先頭をまたいで入った文字の分だけ指定バイト数を超えることがある）。</returns>
        Public Function substringB(ByVal startIndexB As Integer, ByVal lengthB As Integer) As String
            Dim result As New StringBuilder
            Dim endIndexB As Integer = startIndexB + lengthB
            Dim position As Integer = 0
            ' Each call scans the whole text from its start.
            For Each c As Char In m_Builder.ToString()
                ' For example, in Shift_JIS the text "AあB" ends its characters at bytes 1, 3 and
                ' 4.
                position += m_Encoding.GetByteCount(New Char() {c})
                ' Continuing that example, substringB(0, 2) stops at "あ", whose last byte is 3,
                ' and returns "A".
                If position > endIndexB Then
                    Exit For
                End If
                ' substringB(2, 2) returns "あB", 3 bytes, because "あ" starts before byte 2 but
                ' ends inside the range.
                If position > startIndexB Then
                    result.Append(c)
                End If
            Next
            Return result.ToString()
        End Function

    End Class

End Namespace
