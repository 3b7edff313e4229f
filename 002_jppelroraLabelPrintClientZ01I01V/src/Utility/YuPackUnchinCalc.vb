' Holds the input and output of a YuPack fare calculation. YuPackUnchinParameter implements
' IUnchinParameter as plain auto-implemented properties: mostly coded values kept as strings, with
' counts and amounts as Integer. Nothing here validates or defaults them, so an unset string stays
' Nothing and an unset number stays 0. YuPackUnchinResult implements IUnchinResult and carries the
' computed amounts. Only code in the same assembly can create it or fill it; code outside can only
' read it, and its Result flag starts False until that code sets it.
Namespace Utility
    ''' <summary>
    ''' ゆうぱっく運賃計算パラメータ
    ''' </summary>
    Public Class YuPackUnchinParameter
        Implements IUnchinParameter

        '************
        '基本情報
        '************
        ''' <summary>
        ''' 発送日時
        ''' </summary>
        Public Property hassou_ymd() As String
        ''' <summary>
        ''' 事業者コード
        ''' </summary>
        Public Property EntCod() As String
        ''' <summary>
        ''' 事業所コード
        ''' </summary>
        Public Property BEsCod() As String
        ''' <summary>
        ''' 発行元支社コード
        ''' </summary>
        Public Property Dep001Cod() As String
        ''' <summary>
        ''' 発行元局所コード
        ''' </summary>
        Public Property Dep002Cod() As String
        ''' <summary>
        ''' 差出地務所（都道府県）
        ''' </summary>
        ''' <remarks>JISコード</remarks>
        Public Property sashidashi_ken_jis() As String
        ''' <summary>
        ''' 差出地務所（市区郡）
        ''' </summary>
        ''' <remarks>JISコード</remarks>
        Public Property sashidashi_shiku_jis() As String
        ''' <summary>
        ''' 郵便宛先市区町村コード（JIS）
        ''' </summary>
        ''' <remarks>配達宛先の市区町村の郵政定義コード</remarks>
        Public Property todoke_jis_cd() As String
        ''' <summary>
        ''' 郵便小包等価品区分
        ''' </summary>
        ''' <remarks>郵便小包等価品区分</remarks>
        Public Property kamotsushohin_cd() As String
        ''' <summary>
        ''' 料金種別
        ''' </summary>
        ''' <remarks>07:局内　08：局間</remarks>
        Public Property motochaku_sbt() As String
        ''' <summary>
        ''' 往復種別
        ''' </summary>
        ''' <remarks>11：片道 21：往路 22：復路</remarks>
        Public Property oufuku_sbt() As String
        ''' <summary>
        ''' 代引き種別
        ''' </summary>
        ''' <remarks>00:なし 11～39 代引き</remarks>
        Public Property daibiki_sbt() As String
        ''' <summary>
        ''' 通読代種別
        ''' </summary>
        ''' <remarks>00：ナシ　10：わがまま入荷　20：ふくさわがまま　おまかせパックなど</remarks>
        Public Property tudodai_sbt() As String
        ''' <summary>
        ''' 保冷種別
        ''' </summary>
        ''' <remarks>00：なし 11～13：おまかせパックeクール 30：おまかせパック冷蔵 40：おまかせパック冷凍</remarks>
        Public Property horei_sbt() As String
        ''' <summary>
        ''' 特殊料金等の不要区分
        ''' </summary>
        ''' <remarks>0:要 1:不要</remarks>
        Public Property kukoriyo_kbn() As String
        ''' <summary>
        ''' レジャー券区分
        ''' </summary>
        ''' <remarks>0:要 1:不要</remarks>
        Public Property leisure_kbn() As String
        ''' <summary>
        ''' 書留セキュリティ種別
        ''' </summary>
        ''' <remarks>00：なし 11：証書不要 12：証書あり</remarks>
        Public Property kakitome_security_sbt() As String
        ''' <summary>
        ''' 本人受取種別
        ''' </summary>
        Public Property honnin_sbt() As String
        ''' <summary>
        ''' 25kg以上区分
        ''' </summary>
        Public Property over_25kg_kbn() As String
        ''' <summary>
        ''' サイズ区分
        ''' </summary>
        Public Property size_kbn() As String
        ''' <summary>
        ''' 郵送個数
        ''' </summary>
        Public Property yuso_kosu() As Integer
        ''' <summary>
        ''' 代引き品代額
        ''' </summary>
        Public Property daibiki_shinadai_kingaku() As Integer
        ''' <summary>
        ''' 代引き品消費税額
        ''' </summary>
        Public Property daibiki_shinashohizei_kingaku() As Integer
        ''' <summary>
        ''' ゆうパック差出区分
        ''' </summary>
        Public Property sashidashi_kbn() As String
        ''' <summary>
        ''' YuPack包複割区分
        ''' </summary>
        Public Property yupack_oufukuwari_kbn() As String
        ''' <summary>
        ''' YuPack数量割区分
        ''' </summary>
        Public Property yupack_suryowari_kbn() As String
        ''' <summary>
        ''' YuPack複数割区分
        ''' </summary>
        Public Property yupack_fukusuwari_kbn() As String
        ''' <summary>
        ''' YuPack同一割区分
        ''' </summary>
        Public Property yupack_doitsuwari_kbn() As String
        ''' <summary>
        ''' YuPack作成割区分
        ''' </summary>
        Public Property yupack_seisakuwari_kbn() As String
    End Class

    ''' <summary>
    ''' YuPack運賃計算結果
    ''' </summary>
    Public Class YuPackUnchinResult
        Implements IUnchinResult

        ''' <summary>
        ''' These backing fields hold the amount properties below. Each is an Integer that starts at
        ''' 0, so an amount read before it is filled reports 0, which looks the same as a real zero.
        ''' </summary>
        Private _Unchin_amn As Integer
        Private _fukurounchin_amn As Integer
        Private _Kihonryokin_amn As Integer
        Private _Warimashi_amn As Integer
        Private _horei_amn As Integer
        Private _Waribiki_amn As Integer
        Private _Yuubinsyokei_amn As Integer
        Private _Daibiki_hikikae_amn As Integer
        Private _chosei_amn As Integer
        Private _Sonota_amn As Integer
        Private _unchinshohizei_amn As Integer
        Private _Ryosyu_amn As Integer
        ''' <summary>
        ''' This holds the outcome flag behind Result. Callers that hold only the IUnchinResult
        ''' interface can read it too.
        ''' </summary>
        Private _Result As Boolean

        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly can create a result; outside
        ''' callers receive finished instances instead of building their own.
        ''' </summary>
        Friend Sub New()
            ' False is also the Boolean default, so Result reads False until the filling code sets
            ' it.
            _Result = False
        End Sub

        '*************
        '結果情報
        '*************
        ''' <summary>
        ''' 運賃額
        ''' </summary>
        Public Property Unchin_amn As Integer
            Get
                ' The getter returns the stored value as is; no amount is derived inside this
                ' class.
                Return _Unchin_amn
            End Get
            Friend Set(ByVal Value As Integer)
                ' The Friend setter lets this assembly assign the value, while outside it the
                ' property is read-only. Every amount property here follows this pattern. The
                ' setter has no range check, so a negative amount is stored as given.
                _Unchin_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 復路運賃額
        ''' </summary>
        Public Property fukurounchin_amn As Integer
            Get
                Return _fukurounchin_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _fukurounchin_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 基本料額
        ''' </summary>
        Public Property Kihonryokin_amn As Integer
            Get
                Return _Kihonryokin_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _Kihonryokin_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 割増料額
        ''' </summary>
        Public Property Warimashi_amn As Integer
            Get
                Return _Warimashi_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _Warimashi_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 保冷利料額
        ''' </summary>
        Public Property horei_amn As Integer
            Get
                Return _horei_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _horei_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 割引額
        ''' </summary>
        Public Property Waribiki_amn As Integer
            Get
                Return _Waribiki_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _Waribiki_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 郵便諸税額
        ''' </summary>
        ''' <remarks>一部地域の運賃料金に集荷料金を含めた料額</remarks>
        Public Property Yuubinsyokei_amn As Integer
            Get
                ' Like the other amounts, this is only stored here; nothing in this class adds it
                ' into or checks it against other totals.
                Return _Yuubinsyokei_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _Yuubinsyokei_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 代引き引換額
        ''' </summary>
        Public Property Daibiki_hikikae_amn As Integer
            Get
                Return _Daibiki_hikikae_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _Daibiki_hikikae_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 調整額
        ''' </summary>
        Public Property chosei_amn As Integer
            Get
                Return _chosei_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _chosei_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' その他料額
        ''' </summary>
        ''' <remarks>郵便料額総額の内訳にない項目について加算した金額</remarks>
        Public Property Sonota_amn As Integer
            Get
                Return _Sonota_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _Sonota_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 運送サービス消費税額
        ''' </summary>
        Public Property unchinshohizei_amn As Integer
            Get
                Return _unchinshohizei_amn
            End Get
            Friend Set(ByVal Value As Integer)
                _unchinshohizei_amn = Value
            End Set
        End Property
        ''' <summary>
        ''' 領収証金額
        ''' </summary>
        Public Property Ryosyu_amn As Integer
            Get
                Return _Ryosyu_amn
            End Get
            Friend Set(ByVal Value As Integer)
                ' Ryosyu_amn is set on its own, so this class does not keep it equal to any sum of
                ' the other amounts.
                _Ryosyu_amn = Value
            End Set
        End Property

        ''' <summary>
        ''' Result implements IUnchinResult.Result, so code working through the interface can check
        ''' the outcome without knowing this is a YuPack result.
        ''' </summary>
        Public Property Result() As Boolean Implements IUnchinResult.Result
            Get
                Return _Result
            End Get
            Protected Friend Set(ByVal value As Boolean)
                ' The setter is Protected Friend, so a derived class outside the assembly can
                ' change Result, while the amount setters are Friend only and stay closed to it.
                _Result = value
            End Set
        End Property
    End Class

End Namespace
