' Shared types for screen controls: GroupKey groups controls, IControlEx is what a control exposes
' (id, group, guide text, value, focus handling), and NH_DateTimeFormat numbers four date layouts
' from 2 to 5.
Option Strict On
Imports System
Imports System.ComponentModel
Namespace Controls

    Public Enum GroupKey
        None    'Groupほかをもたないコントロール
        Key     '検索キー項目（キーや検索条件など）
        Detail  '詳細項目（検索結果一覧など）
        Command '実行ボタン類（登録、更新、キャンセルなど）
        '以下は画面定義で使われている名前
        A
        F
        FirstGroup
        Group1
        Group2
        Key00
        Negative
        Number
        SubGroup
        tmplateGroup
        unknownGroup
    End Enum

    Public Interface IControlEx

        ReadOnly Property Id() As String

        Property Group() As GroupKey

        Property GuideText() As String

        Property Value() As Object

        ReadOnly Property CanGotFocus() As Boolean

        Function SetFocus() As Boolean

    End Interface

    Public Enum NH_DateTimeFormat
        YYYYMMDD = 2
        YYMMDD = 3
        YYYYMM = 4
        YYMM = 5
        '以下は画面定義で使われている名前（いずれも年月日）
        NH_yyyyMMdd = YYYYMMDD
        ''' <summary>
        ''' Every alias equals 2, so it compares equal to YYYYMMDD, and turning 2 into text may give
        ''' any of these names.
        ''' </summary>
        YearMonthDay = YYYYMMDD
        DateTime = YYYYMMDD
        DateFormat = YYYYMMDD
        Day = YYYYMMDD
        Type2 = YYYYMMDD
        DateType = YYYYMMDD
        YMD = YYYYMMDD
        yymd = YYYYMMDD
    End Enum

End Namespace
