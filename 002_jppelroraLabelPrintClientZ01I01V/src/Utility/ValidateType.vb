Namespace Utility

    ''' <summary>
    ''' Values follow fixed numeric codes, not declaration order; FullWidth is 5 although it is
    ''' listed first.
    ''' </summary>
    Public Enum ValidateType
        FullWidth = 5
        HalfKana = 1    '半角カタカナ
        Digit = 2       '数字
        UpLetter = 3    '英大文字
        LowLetter = 4   '英小文字
        Symbol = 6      '記号
        Zip = 7       '郵便番号
        Tel = 8         '電話番号
    End Enum
End Namespace
