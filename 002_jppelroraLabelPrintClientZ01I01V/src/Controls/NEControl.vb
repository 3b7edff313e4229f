Option Strict On
Imports System
Imports System.ComponentModel
Namespace Controls

    ''' <summary>
    ''' None marks a control that belongs to no group. The other members are Key for search keys and
    ''' conditions, Detail for result rows, and Command for action buttons.
    ''' </summary>
    Public Enum GroupKey
        None    'Groupほかをもたないコントロール
        Key     '検索キー項目（キーや検索条件など）
        Detail  '詳細項目（検索結果一覧など）
        Command '実行ボタン類（登録、更新、キャンセルなど）
    End Enum

    Public Interface IControlEx

        ReadOnly Property Id() As String

        Property Group() As GroupKey

        Property GuideText() As String

        ReadOnly Property CanGotFocus() As Boolean

        Function SetFocus() As Boolean

    End Interface

    ''' <summary>
    ''' Numbering starts at 2, so 0 and 1 are not members of this enum.
    ''' </summary>
    Public Enum NH_DateTimeFormat
        YYYYMMDD = 2
        YYMMDD = 3
        YYYYMM = 4
        YYMM = 5
    End Enum

End Namespace
