' Holds the input and output of a postal fee calculation. YubinUnchinParameter implements
' IUnchinParameter as auto-implemented properties: string codes, a dispatch date written as an
' eight-digit string, and Integer amounts. Nothing validates them, so an unset string stays
' Nothing and an unset number stays 0. YubinUnchinResult implements IUnchinResult and exposes the
' computed amounts and a weight figure. Only code in the same assembly can create or fill it, and
' Result stays False until that code sets it.
Namespace Utility
    ''' <summary>
    ''' 郵便料金計算パラメータ
    ''' </summary>
    Public Class YubinUnchinParameter
        Implements IUnchinParameter

        ''' <summary>
        ''' 発送予定日
        ''' </summary>
        ''' <remarks>YYYYMMDD</remarks>
        Public Property hassou_ymd() As String
        ''' <summary>
        ''' COM会員ID
        ''' </summary>
        Public Property com_member_id() As String
        ''' <summary>
        ''' COMPC識別ID
        ''' </summary>
        Public Property com_pc_id() As String
        ''' <summary>
        ''' ログイングループID
        ''' </summary>
        Public Property login_group_id() As String
        ''' <summary>
        ''' ログインユーザID
        ''' </summary>
        Public Property login_user_id() As String
        ''' <summary>
        ''' 郵便種別
        ''' </summary>
        Public Property yubin_sbt() As String
        ''' <summary>
        ''' ゆうメール指定区分
        ''' </summary>
        Public Property yumail_spsiyo_kbn() As String
        ''' <summary>
        ''' 書留セキュリティ種別
        ''' </summary>
        Public Property kakitome_security_sbt() As String
        ''' <summary>
        ''' 配達指定種別
        ''' </summary>
        Public Property haitatsushitei_sbt() As String
        ''' <summary>
        ''' 代引き種別
        ''' </summary>
        Public Property daibiki_sbt() As String
        ''' <summary>
        ''' 配達地域
        ''' </summary>
        Public Property haiten_area() As String
        ''' <summary>
        ''' 配達指定日選択区分
        ''' </summary>
        Public Property haitatsushitei_yobi_sbt() As String
        ''' <summary>
        ''' 事業所主差出（事業所私書箱区分）
        ''' </summary>
        Public Property jigyoshoshishobako_kbn() As String
        ''' <summary>
        ''' 損害要書額（円単位）
        ''' </summary>
        Public Property songaiyosyo_amn() As Integer
        ''' <summary>
        ''' 商品重量金額
        ''' </summary>
        Public Property shohin_jyuryo_amn() As Integer
        ''' <summary>
        ''' 代引き品代金額
        ''' </summary>
        Public Property daibiki_shinadai_kingaku() As Integer
        ''' <summary>
        ''' 厚さ種別（ゆうパケットのみ）
        ''' </summary>
        Public Property atsusa_sbt() As String
        ''' <summary>
        ''' 定形外規格外フラグ（1：規格外）
        ''' </summary>
        Public Property teikeigaikikakugai_flg() As String

    End Class


    ''' <summary>
    ''' 郵便料金計算結果
    ''' </summary>
    Public Class YubinUnchinResult
        Implements IUnchinResult

        ''' <summary>
        ''' These backing fields hold the read-only amount properties. Each starts at 0, so an
        ''' unfilled amount reports 0 rather than a missing value.
        ''' </summary>
        Private _unchin_amn As Integer
        Private _kihonryokin_amn As Integer
        Private _warimashi_amn As Integer
        Private _sokutatsushitei_amn As Integer
        Private _waribiki_amn As Integer
        Private _yuubinsyokei_amn As Integer
        Private _kakitome_amn As Integer
        Private _daibiki_hikikae_amn As Integer
        Private _sonota_amn As Integer
        Private _ryosyu_amn As Integer
        ''' <summary>
        ''' This field holds a weight, not a money amount, but it is stored and set exactly like the
        ''' amounts.
        ''' </summary>
        Private _sikichi_jyuryo_amn As Integer
        ''' <summary>
        ''' This holds the outcome flag behind Result, which is also reachable through
        ''' IUnchinResult.
        ''' </summary>
        Private _Result As Boolean

        ''' <summary>
        ''' The constructor is Friend, so only code inside this assembly can create a result for the
        ''' calculation to fill.
        ''' </summary>
        Friend Sub New()
            ' Setting False matches the Boolean default; it keeps the flag false until the code
            ' that fills the amounts marks the result.
            _Result = False
        End Sub
        '*************
        '結果情報
        '*************
        ''' <summary>
        ''' 郵便運賃額
        ''' </summary>
        Public Property unchin_amn As Integer
            Get
                ' The getter returns exactly what was stored; this class performs no arithmetic
                ' between the amounts.
                Return _unchin_amn
            End Get
            Friend Set(ByVal Value As Integer)
                ' The Friend setter lets code inside the assembly assign the value, while to
                ' everyone else the property is read-only. The same pattern repeats for every
                ' amount below. The setter has no range check, so any Integer, negative included,
                ' is kept.
                _unchin_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 郵便基本料金額
        ''' </summary>
        Public Property kihonryokin_amn As Integer
            Get
                Return _kihonryokin_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _kihonryokin_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 割増料金額
        ''' </summary>
        Public Property warimashi_amn As Integer
            Get
                Return _warimashi_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _warimashi_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 速達指定料額
        ''' </summary>
        Public Property sokutatsushitei_amn As Integer
            Get
                Return _sokutatsushitei_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _sokutatsushitei_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 割引額
        ''' </summary>
        Public Property waribiki_amn As Integer
            Get
                Return _waribiki_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _waribiki_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 郵便諸税額
        ''' </summary>
        Public Property yuubinsyokei_amn As Integer
            Get
                Return _yuubinsyokei_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _yuubinsyokei_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 書留料額
        ''' </summary>
        Public Property kakitome_amn As Integer
            Get
                Return _kakitome_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _kakitome_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 代引き引換額
        ''' </summary>
        Public Property daibiki_hikikae_amn As Integer
            Get
                Return _daibiki_hikikae_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _daibiki_hikikae_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' その他料額
        ''' </summary>
        Public Property sonota_amn As Integer
            Get
                Return _sonota_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _sonota_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 領収証金額
        ''' </summary>
        Public Property ryosyu_amn As Integer
            Get
                Return _ryosyu_amn
            End Get
            Friend Set(ByVal Value As Integer)
                ' ryosyu_amn is stored independently, so nothing here keeps it equal to a sum of
                ' the other amounts.
                _ryosyu_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 閾値重量（料金を決めた重量帯の上限：g）
        ''' </summary>
        Public Property sikichi_jyuryo_amn As Integer
            Get
                Return _sikichi_jyuryo_amn
            End Get
            Friend Set(ByVal Value As Integer)
                ' No unit conversion happens here; the value is stored exactly as the filling code
                ' supplies it.
                _sikichi_jyuryo_amn = Value
            End Set
        End Property

        ''' <summary>
        ''' Result implements IUnchinResult.Result, so interface-only callers can test success
        ''' without referring to this class.
        ''' </summary>
        Public Property Result() As Boolean Implements IUnchinResult.Result
            Get
                Return _Result
            End Get
            Protected Friend Set(ByVal value As Boolean)
                ' This is reached through a Protected Friend setter, so a derived class outside
                ' the assembly can set the flag, though it cannot set the amounts.
                _Result = value
            End Set
        End Property
    End Class

End Namespace
