' Wraps one external routine, SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR, behind shared functions that
' differ only in the function string ("ZIP" or "JIS") and the mode string ("INIT", "SHR", "FIN" or
' "END") they pass. Every wrapper points both the library path and the data directory at the
' application's own directory, passes "1" as FUKA, and returns the routine's Long result
' unchanged. The two lookup wrappers forward a phone number and three address parts and expose one
' code through a ByRef parameter, while the lifecycle wrappers pass only empty strings. The class
' keeps no state between calls and does not check the order in which the modes are called.
Imports System.Runtime.CompilerServices

'''------------------------------------------------------------------------
''' <summary>
''' JIS/郵便番号サーチブリッジクラス
''' </summary>
''' <remarks></remarks>
'''------------------------------------------------------------------------
Public Class SearchJisBridge

    ''' <summary>
    ''' ZIPライブラリ初期処理
    ''' </summary>
    ''' <returns>戻り値</returns>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Shared Function ShrJIS_InitZip() As Long
        ' New Long yields 0, so RET holds 0 until the external call assigns its result; nothing
        ' here inspects the value before returning it.
        Dim RET As New Long

        ' VB string literals have no escape sequences, so "\\" appends two backslash characters to
        ' the directory path; the same suffix is built for data_dir and in all eight wrappers, so
        ' a change here has to be repeated in each of them.
        Dim [LIB] As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUN As String = "ZIP"
        ' The INIT mode string is the only thing that distinguishes this call from ShrJIS_FinZip
        ' and ShrJIS_EndZip, which are otherwise argument for argument identical.
        Dim MODE_ As String = "INIT"
        Dim data_dir As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUKA As String = "1"

        ' 戻り値用、未使用
        Dim Tel As String = String.Empty
        Dim Jusho1 As String = String.Empty
        Dim Jusho2 As String = String.Empty
        Dim Jusho3 As String = String.Empty
        Dim OptionStr As String = String.Empty
        Dim ZipCd As String = String.Empty
        Dim JisCd As String = String.Empty
        Dim Option_Pnt As String = String.Empty

        ' The thirteen arguments are positional and every wrapper uses the same order: library
        ' path, function, mode, data directory, FUKA, phone, three address parts, option string,
        ' zip code, JIS code and Option_Pnt.
        RET = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR([LIB], FUN, MODE_, data_dir, FUKA, Tel, Jusho1, Jusho2, Jusho3, OptionStr, ZipCd, JisCd, Option_Pnt)
        ' The status is returned without translation, so callers must interpret the number
        ' themselves.
        Return RET
    End Function

    ''' <summary>
    ''' ZIPライブラリ終了処理
    ''' </summary>
    ''' <returns>戻り値</returns>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Shared Function ShrJIS_FinZip() As Long
        Dim RET As New Long

        Dim [LIB] As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUN As String = "ZIP"
        ' Same arguments as ShrJIS_InitZip except that MODE_ is FIN.
        Dim MODE_ As String = "FIN"
        Dim data_dir As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUKA As String = "1"

        ' 戻り値用、未使用
        Dim Tel As String = String.Empty
        Dim Jusho1 As String = String.Empty
        Dim Jusho2 As String = String.Empty
        Dim Jusho3 As String = String.Empty
        Dim OptionStr As String = String.Empty
        Dim ZipCd As String = String.Empty
        Dim JisCd As String = String.Empty
        Dim Option_Pnt As String = String.Empty

        RET = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR([LIB], FUN, MODE_, data_dir, FUKA, Tel, Jusho1, Jusho2, Jusho3, OptionStr, ZipCd, JisCd, Option_Pnt)
        Return RET
    End Function

    ''' <summary>
    ''' ZIPライブラリ終端処理
    ''' </summary>
    ''' <returns>戻り値</returns>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Shared Function ShrJIS_EndZip() As Long
        Dim RET As New Long

        Dim [LIB] As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUN As String = "ZIP"
        ' END is a mode separate from FIN; the routine receives whichever string is passed, and
        ' nothing in this class links the two calls or tracks whether either has run.
        Dim MODE_ As String = "END"
        Dim data_dir As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUKA As String = "1"

        ' 戻り値用、未使用
        Dim Tel As String = String.Empty
        Dim Jusho1 As String = String.Empty
        Dim Jusho2 As String = String.Empty
        Dim Jusho3 As String = String.Empty
        Dim OptionStr As String = String.Empty
        Dim ZipCd As String = String.Empty
        Dim JisCd As String = String.Empty
        Dim Option_Pnt As String = String.Empty

        RET = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR([LIB], FUN, MODE_, data_dir, FUKA, Tel, Jusho1, Jusho2, Jusho3, OptionStr, ZipCd, JisCd, Option_Pnt)
        Return RET
    End Function

    ''' <summary>
    ''' ZIP関数
    ''' </summary>
    ''' <param name="Tel">電話番号</param>
    ''' <param name="Jusho1">住所１</param>
    ''' <param name="Jusho2">住所２</param>
    ''' <param name="Jusho3">住所３</param>
    ''' <param name="ZipCd">郵便番号</param>
    ''' <returns>戻り値</returns>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Shared Function ShrJIS_GetZip( _
                              ByVal Tel As String _
                            , ByVal Jusho1 As String _
                            , ByVal Jusho2 As String _
                            , ByVal Jusho3 As String _
                            , ByRef ZipCd As String _
                            ) As Long

        ' Tel and the three address parts are ByVal, so nothing the routine does to them reaches
        ' the caller; ZipCd is this method's only ByRef parameter and goes straight into the
        ' routine's zip-code position.
        Dim RET As New Long

        Dim [LIB] As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUN As String = "ZIP"
        Dim MODE_ As String
        Dim data_dir As String
        Dim FUKA As String
        ' SHR selects the lookup mode, as opposed to the INIT, FIN and END modes passed by the
        ' lifecycle wrappers.
        MODE_ = "SHR"
        data_dir = My.Application.Info.DirectoryPath + "\\"
        FUKA = "1"

        ' 戻り値用、未使用
        Dim JisCd As String = String.Empty
        ' JisCd is a local here, so any JIS code the routine produces during a ZIP lookup is
        ' discarded when the method returns.
        Dim Option_Pnt As String = String.Empty

        ' String.Empty is passed directly in the option-string position rather than a local
        ' variable, so this wrapper keeps no option value from the call.
        RET = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR([LIB], FUN, MODE_, data_dir, FUKA, Tel, Jusho1, Jusho2, Jusho3, String.Empty, ZipCd, JisCd, Option_Pnt)
        Return RET

    End Function

    ''' <summary>
    ''' JISライブラリ初期処理
    ''' </summary>
    ''' <returns>戻り値</returns>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Shared Function ShrJIS_InitJis() As Long
        Dim RET As New Long

        Dim [LIB] As String = My.Application.Info.DirectoryPath + "\\"
        ' JIS selects the other side of the routine; the four JIS wrappers mirror the four ZIP
        ' wrappers except for this string.
        Dim FUN As String = "JIS"
        Dim MODE_ As String = "INIT"
        Dim data_dir As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUKA As String = "1"

        ' 戻り値用、未使用
        Dim Tel As String = String.Empty
        Dim Jusho1 As String = String.Empty
        Dim Jusho2 As String = String.Empty
        Dim Jusho3 As String = String.Empty
        Dim OptionStr As String = String.Empty
        Dim ZipCd As String = String.Empty
        Dim JisCd As String = String.Empty
        Dim Option_Pnt As String = String.Empty

        RET = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR([LIB], FUN, MODE_, data_dir, FUKA, Tel, Jusho1, Jusho2, Jusho3, OptionStr, ZipCd, JisCd, Option_Pnt)
        Return RET
    End Function

    ''' <summary>
    ''' JISライブラリ終了処理
    ''' </summary>
    ''' <returns>戻り値</returns>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Shared Function ShrJIS_FinJis() As Long
        Dim RET As New Long

        Dim [LIB] As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUN As String = "JIS"
        Dim MODE_ As String = "FIN"
        Dim data_dir As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUKA As String = "1"

        ' 戻り値用、未使用
        Dim Tel As String = String.Empty
        Dim Jusho1 As String = String.Empty
        Dim Jusho2 As String = String.Empty
        Dim Jusho3 As String = String.Empty
        Dim OptionStr As String = String.Empty
        Dim ZipCd As String = String.Empty
        Dim JisCd As String = String.Empty
        Dim Option_Pnt As String = String.Empty

        RET = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR([LIB], FUN, MODE_, data_dir, FUKA, Tel, Jusho1, Jusho2, Jusho3, OptionStr, ZipCd, JisCd, Option_Pnt)
        Return RET
    End Function

    ''' <summary>
    ''' JISライブラリ終端処理
    ''' </summary>
    ''' <returns>戻り値</returns>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Shared Function ShrJIS_EndJis() As Long
        Dim RET As New Long

        Dim [LIB] As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUN As String = "JIS"
        Dim MODE_ As String = "END"
        Dim data_dir As String = My.Application.Info.DirectoryPath + "\\"
        Dim FUKA As String = "1"

        ' 戻り値用、未使用
        Dim Tel As String = String.Empty
        Dim Jusho1 As String = String.Empty
        Dim Jusho2 As String = String.Empty
        Dim Jusho3 As String = String.Empty
        Dim OptionStr As String = String.Empty
        Dim ZipCd As String = String.Empty
        Dim JisCd As String = String.Empty
        Dim Option_Pnt As String = String.Empty

        RET = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR([LIB], FUN, MODE_, data_dir, FUKA, Tel, Jusho1, Jusho2, Jusho3, OptionStr, ZipCd, JisCd, Option_Pnt)
        Return RET
    End Function

    ''' <summary>
    ''' JIS関数
    ''' </summary>
    ''' <param name="Tel">電話番号</param>
    ''' <param name="Jusho1">住所１</param>
    ''' <param name="Jusho2">住所２</param>
    ''' <param name="Jusho3">住所３</param>
    ''' <param name="JisCd">JIS</param>
    ''' <returns>戻り値</returns>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Shared Function ShrJIS_GetJis( _
                              ByVal Tel As String _
                            , ByVal Jusho1 As String _
                            , ByVal Jusho2 As String _
                            , ByVal Jusho3 As String _
                            , ByRef JisCd As String _
                            ) As Long

        Dim RET As New Long

        ' Declaration and assignment are split here, unlike in the lifecycle wrappers, but the
        ' resulting values are the same.
        Dim [LIB] As String
        Dim FUN As String
        [LIB] = My.Application.Info.DirectoryPath + "\\"
        FUN = "JIS"

        Dim MODE_ As String
        Dim data_dir As String
        Dim FUKA As String
        MODE_ = "SHR"
        data_dir = My.Application.Info.DirectoryPath + "\\"
        FUKA = "1"

        ' 戻り値用、未使用
        Dim retstr As String = String.Empty
        ' retstr occupies the zip-code position, so any zip code produced alongside the JIS code
        ' is dropped.
        Dim Option_Pnt As String = String.Empty

        ' JisCd, the caller's ByRef parameter, sits in the twelfth position, the one that
        ' ShrJIS_GetZip fills with its discarded local.
        RET = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR([LIB], FUN, MODE_, data_dir, FUKA, Tel, Jusho1, Jusho2, Jusho3, String.Empty, retstr, JisCd, Option_Pnt)
        Return RET
    End Function

End Class
