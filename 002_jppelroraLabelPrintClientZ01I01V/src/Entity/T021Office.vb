' Reads office records from the T021Office table. Each method builds its SELECT as text, runs it
' through DataAccess.GetInstance.CreatePreparedQuery and fills a DataTable. Every query keeps only
' rows whose RcdAplSttYmd to RcdAplTmtYmd range contains an eight-digit day string, taken either
' from the database clock or, in the curdate overloads, from SqlHelper.GetNowDate. The list and
' search methods also join T021AddressKajo for an address text and require a matching
' T021PostalZone row, while the user lookup joins the T070 member tables. Some methods rethrow
' failures, and others log them and return an empty table.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity
    ''' <summary>
    ''' The class has no fields, so its instance methods carry no state and behave like the Shared
    ''' ones.
    ''' </summary>
    Public Class T021Office
        ''' <summary>
        ''' Returns every column of the office rows that match the given CorCod and OBsCod and whose
        ''' record range covers today by the database clock. Any failure while creating or filling
        ''' the query is rethrown to the caller after the query is disposed.
        ''' </summary>
        Public Function GetT021OfficeData(ByVal lin_shop_cop_cd As String, ByVal lin_shop_cd As String) As DataTable
            Dim retDt As New DataTable
            ' Starts as Nothing so the Finally block can tell whether CreatePreparedQuery returned
            ' an object before a failure.
            Dim preQuery As PreparedQuery = Nothing

            Dim sql As New StringBuilder
            sql.AppendLine(" SELECT              ")
            sql.AppendLine(" O.*                 ")
            sql.AppendLine(" FROM                ")
            sql.AppendLine(" T021Office AS O     ")
            ' WHERE 1=1 lets every following condition start with AND, whichever conditions are
            ' added.
            sql.AppendLine(" WHERE 1=1           ")
            sql.AppendLine(" AND CorCod = " & SqlHelper.GetSqlCharForString(lin_shop_cop_cd))
            sql.AppendLine(" AND OBsCod = " & SqlHelper.GetSqlCharForString(lin_shop_cd))
            ' SQLType 0 uses the Format/now() form, and any other value uses CONVERT with style
            ' 112, which yields an eight-digit yyyymmdd string. The range test works as a date
            ' test because both sides are fixed-width digit strings, e.g. '19900101' sorts before
            ' '99991231' both as text and as numbers.
            If SystemContext.SysInfo.SQLType = 0 Then
                sql.AppendLine(" AND Format(now(), 'yyyymmdd') BETWEEN O.RcdAplSttYmd AND O.RcdAplTmtYmd ")
            Else
                sql.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN O.RcdAplSttYmd AND O.RcdAplTmtYmd ")
            End If

            Try
                preQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
                preQuery.Fill(retDt)

                Return retDt

            Catch ex As System.Exception
                ' 例外が発生した時の処理
                Throw ex
            Finally
                ' Dispose runs on success and on failure alike; the return value is already
                ' captured when Finally runs.
                If preQuery IsNot Nothing Then
                    preQuery.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Takes the date from SqlHelper.GetNowDate rather than the database clock. The .NET
        ''' pattern needs upper-case MM for the month, because lower-case mm would give minutes.
        ''' </summary>
        Public Function GetT021OfficeDataByName(ByVal lin_shop_nm As String) As DataTable
            Dim tDate As Date = SqlHelper.GetNowDate()
            Return Me.GetT021OfficeDataByName(lin_shop_nm, tDate.ToString("yyyyMMdd"))
        End Function
        ''' <summary>
        ''' Unlike GetT021OfficeData, this overload logs a failure through WriteErrLog and swallows
        ''' it. The caller then gets an empty DataTable and cannot tell an error from no match.
        ''' </summary>
        Public Function GetT021OfficeDataByName(ByVal lin_shop_nm As String, ByVal curdate As String) As DataTable
            Dim returnTable As New DataTable

            Dim sql As String = GetT021OfficeDataByNameSql(lin_shop_nm, curdate)
            ' The Using block disposes the query after Finally has closed it, so both run even
            ' when Fill throws.
            Using Query As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sql)
                Try
                    Dim retDt As New DataTable
                    Query.Fill(retDt)

                    ' returnTable is replaced only after Fill succeeds, so rows from a fill that
                    ' failed partway are never returned.
                    returnTable = retDt

                Catch ex As Exception
                    WriteErrLog.Write(ex, False)
                    ' Exit Try leaves the Catch, passes through Finally, and then the still-empty
                    ' returnTable is returned.
                    Exit Try
                Finally
                    Query.Close()
                End Try
            End Using

            Return returnTable
        End Function

        ''' <summary>
        ''' Builds the name lookup: an explicit column list, an exact match on OBsNme, the curdate
        ''' range test and SysDelFlg '0'. The fragments are joined with Append and no line breaks,
        ''' so each fragment after the first must begin with a space or comma to keep tokens apart.
        ''' </summary>
        Private Shared Function GetT021OfficeDataByNameSql(ByVal lin_shop_nm As String, ByVal curdate As String) As String
            Dim _sql As New StringBuilder

            _sql.Append("select")
            _sql.Append("  office.CorCod")
            _sql.Append(", office.OBsCod")
            _sql.Append(", office.RcdAplSttYmd")
            _sql.Append(", office.RcdAplTmtYmd")
            _sql.Append(", office.OBsNme")
            _sql.Append(", office.OBsSglBytKanNme")
            _sql.Append(", office.OBsEchNme")
            _sql.Append(", office.OBsPslNum")
            _sql.Append(", office.OBsAdr")
            _sql.Append(", office.AllPfcCod")
            _sql.Append(", office.CtyDivWadTwnVlgCod")
            _sql.Append(", office.BigAzaPprNamCod")
            _sql.Append(", office.AzaChoumeCod")
            _sql.Append(", office.D48CtyDivWadTwnVlgSglBytKanNme")
            _sql.Append(", office.D48BigAzaSmlAzaSglBytKanNme")
            _sql.Append(", office.RpsTelNum")
            _sql.Append(", office.RpsFaxNum")
            _sql.Append(", office.StfChgIplYmd")
            _sql.Append(", office.StfChgRsnCod")
            _sql.Append(", office.OvsOBsCod")
            _sql.Append(", office.OBsCla")
            _sql.Append(", office.CrclteTsp")
            _sql.Append(", office.SysRegTsp")
            _sql.Append(", office.SysRegUsrIds")
            _sql.Append(", office.SysRegScrPrsIds")
            _sql.Append(", office.SysUdtTsp")
            _sql.Append(", office.SysUdtUsrIds")
            _sql.Append(", office.SysUdtScrPrsIds")
            _sql.Append(", office.SysDelFlg")
            _sql.Append(", office.SysUdtExclsvKeyNum")
            _sql.Append(" from ")
            _sql.Append("T021Office as office")
            _sql.Append(" where ")
            _sql.Append(" office.OBsNme = " & SqlHelper.GetSqlCharForString(lin_shop_nm))
            ' Both range columns are wrapped by SqlHelper.NvlFunction, with '19900101' for the
            ' start column and '99991231' for the end column as second arguments. curdate is
            ' compared as quoted text.
            _sql.Append(" and " & SqlHelper.GetSqlCharForString(curdate) & " between " & SqlHelper.NvlFunction("office.RcdAplSttYmd", SqlHelper.GetSqlCharForString("19900101")) _
                                   & " and " & SqlHelper.NvlFunction("office.RcdAplTmtYmd", SqlHelper.GetSqlCharForString("99991231")))
            _sql.Append(" and office.SysDelFlg = '0'")

            Return _sql.ToString
        End Function

        ''' <summary>
        ''' Searches current offices, and searchType picks the filter. '0', '1' and '2' add a
        ''' contains match on name, telephone or postal number, and '3' adds an exact name match.
        ''' Any other value adds no filter. For example, type '1' with searchCode '12' appends
        ''' RpsTelNum Like '%12%'. Errors are rethrown after the query is disposed.
        ''' </summary>
        Public Shared Function GetOfficeList(ByVal searchType As String, ByVal searchCode As String) As DataTable
            Dim dt As New DataTable
            Dim preQuery As PreparedQuery = Nothing

            Dim sql As New StringBuilder
            sql.AppendLine(" SELECT              ")
            sql.AppendLine(" O.OBsNme as OfficeName          ")
            sql.AppendLine(",O.RpsTelNum as OfficeTel        ")
            sql.AppendLine(",O.OBsPslNum as OfficeZip        ")
            ' OfficeJyusho is the right-trimmed AllPfcNme followed by the right-trimmed
            ' CtyDivWadTwnVlgNme; GetOfficeData compares its address argument against this same
            ' expression.
            sql.AppendLine(",RTrim(K.AllPfcNme) + RTrim(K.CtyDivWadTwnVlgNme) as OfficeJyusho ")
            sql.AppendLine(" FROM                ")
            sql.AppendLine(" T021Office AS O     ")
            ' Comma join: the K conditions below serve as the join condition, and the two '000'
            ' codes limit which address rows can pair with an office.
            sql.AppendLine(",T021AddressKajo AS K     ")
            sql.AppendLine(" WHERE 1=1           ")
            sql.AppendLine(" AND K.AllPfcCod = O.AllPfcCod ")
            sql.AppendLine(" AND K.CtyDivWadTwnVlgCod = O.CtyDivWadTwnVlgCod ")
            sql.AppendLine(" AND K.BigAzaPprNamCodKjo = '000'")
            sql.AppendLine(" AND K.AzaChoumeCodKjo = '000'")

            Select Case searchType
                Case "0"
                    ' searchCode passes through SqlHelper.ConvertSingleQuot and sits between %
                    ' wildcards, so a match anywhere in the column counts.
                    sql.AppendLine(" AND O.OBsNme Like '%" & SqlHelper.ConvertSingleQuot(searchCode) & "%' ")
                Case "1"
                    sql.AppendLine(" AND O.RpsTelNum Like '%" & SqlHelper.ConvertSingleQuot(searchCode) & "%' ")
                Case "2"
                    sql.AppendLine(" AND O.OBsPslNum Like '%" & SqlHelper.ConvertSingleQuot(searchCode) & "%' ")
                Case "3"
                    sql.AppendLine(" AND O.OBsNme = " & SqlHelper.GetSqlCharForString(searchCode))
            End Select

            ' Both O and K must be current, so a row of either table outside its range drops the
            ' office from the result.
            If SystemContext.SysInfo.SQLType = 0 Then
                sql.AppendLine(" AND Format(now(), 'yyyymmdd') BETWEEN O.RcdAplSttYmd AND O.RcdAplTmtYmd ")
                sql.AppendLine(" AND Format(now(), 'yyyymmdd') BETWEEN K.RcdAplSttYmd AND K.RcdAplTmtYmd ")
            Else
                sql.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN O.RcdAplSttYmd AND O.RcdAplTmtYmd ")
                sql.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN K.RcdAplSttYmd AND K.RcdAplTmtYmd ")
            End If

            ' The EXISTS subquery keeps an office only when T021PostalZone has at least one
            ' current row that meets all of these: SysDelFlg is '0', InChrgCorCod and InChrgOBsCod
            ' point at the office, and OBsHdlCla is none of the four listed values. The office
            ' appears once, however many such rows exist.
            sql.Append(" and exists (")
            sql.Append("select 1 from T021PostalZone as pz")
            sql.Append(" where")
            sql.Append(" O.corcod = pz.InChrgCorCod")
            sql.Append(" and O.obscod = pz.InChrgOBsCod")

            If SystemContext.SysInfo.SQLType = 0 Then
                sql.Append(" and Format(now(), 'yyyymmdd') between pz.RcdAplSttYmd and pz.RcdAplTmtYmd")
            Else
                ' AppendLine here, unlike Append in the other branch, only adds a newline, which
                ' the SQL treats as whitespace.
                sql.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN pz.RcdAplSttYmd AND pz.RcdAplTmtYmd ")
            End If

            sql.Append(" and pz.SysDelFlg = '0'")

            sql.Append(" and (")
            sql.Append("pz.OBsHdlCla <> '11200'")
            sql.Append(" and pz.OBsHdlCla <> '13200'")
            sql.Append(" and pz.OBsHdlCla <> '21200'")
            sql.Append(" and pz.OBsHdlCla <> '24200'")
            sql.Append(")")
            sql.Append(")")

            ' Rows are sorted by name, then telephone, then postal number, so rows with equal
            ' names fall back to the later columns.
            sql.AppendLine(" ORDER BY           ")
            sql.AppendLine(" O.OBsNme           ")
            sql.AppendLine(",O.RpsTelNum        ")
            sql.AppendLine(",O.OBsPslNum        ")

            Try
                preQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
                preQuery.Fill(dt)

                Return dt

            Catch ex As System.Exception
                ' 例外が発生した時の処理
                Throw ex
            Finally
                If preQuery IsNot Nothing Then
                    preQuery.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Looks up current offices by any combination of exact name, postal number and address
        ''' text. Each argument is trimmed, and only a non-empty result adds a condition, so
        ''' Nothing, empty and all-blank arguments are ignored. With all three empty, the conditions
        ''' match GetOfficeList called with an unrecognised searchType. Errors are rethrown.
        ''' </summary>
        Public Shared Function GetOfficeData(ByVal shitenName As String, ByVal postalCode As String, ByVal address As String) As DataTable
            If Not shitenName Is Nothing Then shitenName = shitenName.Trim()
            If Not postalCode Is Nothing Then postalCode = postalCode.Trim()
            If Not address Is Nothing Then address = address.Trim()

            Dim dt As New DataTable
            Dim preQuery As PreparedQuery = Nothing

            Dim sql As New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  O.OBsNme as OfficeName")
            sql.AppendLine(", O.RpsTelNum as OfficeTel")
            sql.AppendLine(", O.OBsPslNum as OfficeZip")
            sql.AppendLine(", RTrim(K.AllPfcNme) + RTrim(K.CtyDivWadTwnVlgNme) as OfficeJyusho")
            sql.AppendLine(" FROM ")
            sql.AppendLine("  T021Office AS O")
            sql.AppendLine(", T021AddressKajo AS K")
            sql.AppendLine(" WHERE ")
            sql.AppendLine(" K.AllPfcCod = O.AllPfcCod")
            sql.AppendLine(" AND K.CtyDivWadTwnVlgCod = O.CtyDivWadTwnVlgCod")
            sql.AppendLine(" AND K.BigAzaPprNamCodKjo = '000'")
            sql.AppendLine(" AND K.AzaChoumeCodKjo = '000'")

            If SystemContext.SysInfo.SQLType = 0 Then
                sql.AppendLine(" AND Format(now(), 'yyyymmdd') BETWEEN O.RcdAplSttYmd AND O.RcdAplTmtYmd ")
                sql.AppendLine(" AND Format(now(), 'yyyymmdd') BETWEEN K.RcdAplSttYmd AND K.RcdAplTmtYmd ")
            Else
                sql.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN O.RcdAplSttYmd AND O.RcdAplTmtYmd ")
                sql.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN K.RcdAplSttYmd AND K.RcdAplTmtYmd ")
            End If

            If Not String.IsNullOrEmpty(shitenName) Then
                sql.AppendLine(" AND O.OBsNme = " + SqlHelper.GetSqlCharForString(shitenName))
            End If

            If Not String.IsNullOrEmpty(postalCode) Then
                sql.AppendLine(" AND O.OBsPslNum = " + SqlHelper.GetSqlCharForString(postalCode))
            End If

            If Not String.IsNullOrEmpty(address) Then
                ' The address must equal the whole trimmed concatenation returned as OfficeJyusho,
                ' not just part of it.
                sql.AppendLine(" AND RTrim(K.AllPfcNme) + RTrim(K.CtyDivWadTwnVlgNme) = " + SqlHelper.GetSqlCharForString(address))
            End If

            ' Same postal-zone condition as in GetOfficeList; the two copies must be kept in step.
            sql.Append(" and exists (")
            sql.Append("select 1 from T021PostalZone as pz")
            sql.Append(" where")
            sql.Append(" O.corcod = pz.InChrgCorCod")
            sql.Append(" and O.obscod = pz.InChrgOBsCod")

            If SystemContext.SysInfo.SQLType = 0 Then
                sql.Append(" and Format(now(), 'yyyymmdd') between pz.RcdAplSttYmd and pz.RcdAplTmtYmd")
            Else
                sql.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN pz.RcdAplSttYmd AND pz.RcdAplTmtYmd ")
            End If

            sql.Append(" and pz.SysDelFlg = '0'")

            sql.Append(" and (")
            sql.Append("pz.OBsHdlCla <> '11200'")
            sql.Append(" and pz.OBsHdlCla <> '13200'")
            sql.Append(" and pz.OBsHdlCla <> '21200'")
            sql.Append(" and pz.OBsHdlCla <> '24200'")
            sql.Append(")")
            sql.Append(")")

            sql.AppendLine(" ORDER BY ")
            sql.AppendLine("  O.OBsNme")
            sql.AppendLine(", O.RpsTelNum")
            sql.AppendLine(", O.OBsPslNum")

            Try
                preQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
                preQuery.Fill(dt)
                Return dt

            Catch ex As System.Exception
                ' 例外が発生した時の処理
                Throw ex

            Finally
                If preQuery IsNot Nothing Then
                    preQuery.Dispose()
                End If
            End Try
        End Function

        Public Shared Function SelectUserPostalCode() As DataTable
            ' Uses the member, PC and login user held in SystemContext.
            Return SelectUserPostalCode(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
        End Function

        Public Shared Function SelectUserPostalCode(ByVal comMemberID As String, ByVal comPCID As String, ByVal LoginUserID As String) As DataTable
            Dim tDate As Date = SqlHelper.GetNowDate()
            Return SelectUserPostalCode(comMemberID, comPCID, LoginUserID, tDate.ToString("yyyyMMdd"))
        End Function

        ''' <summary>
        ''' Failures during Fill are logged via WriteErrLog, and an empty table is returned.
        ''' SelectUserPostalCodeSql runs before the Try, so a curdate it cannot parse throws to the
        ''' caller instead of being logged.
        ''' </summary>
        Public Shared Function SelectUserPostalCode(ByVal comMemberID As String, ByVal comPCID As String, ByVal LoginUserID As String, ByVal curdate As String) As DataTable
            Dim returnTable As New DataTable

            Dim sql As String = SelectUserPostalCodeSql(comMemberID, comPCID, LoginUserID, curdate)

            Using Query As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sql)
                Try
                    Query.Fill(returnTable)
                Catch ex As Exception
                    WriteErrLog.Write(ex)
                    Exit Try
                Finally
                    Query.Close()
                End Try
            End Using

            Return returnTable
        End Function

        ''' <summary>
        ''' Finds the postal number and name of the offices linked to a member, PC and login user.
        ''' T070MemberLinDic rows for the user match T070MemberFarDic rows on member, PC and
        ''' far_mot_cd, and those rows' shop_cop_cd and shop_cd lead to T021Office. The first join
        ''' is parenthesised, so the second INNER JOIN applies to its result. Office, far and lin
        ''' rows must all be in range on curdate.
        ''' </summary>
        Private Shared Function SelectUserPostalCodeSql(ByVal comMemberID As String, ByVal comPCID As String, ByVal LoginUserID As String, ByVal curdate As String) As String
            Dim _sql As New StringBuilder

            _sql.Append("select")
            _sql.Append("  office.OBsPslNum as postalcode")
            _sql.Append(" ,office.OBsNme as sashidasiten")
            _sql.Append(" from ")
            _sql.Append("(")
            _sql.Append("T021Office as office")
            _sql.Append(" inner join T070MemberFarDic as mfd on (")
            _sql.Append(" office.CorCod = mfd.shop_cop_cd")
            _sql.Append(" and office.OBsCod = mfd.shop_cd")
            _sql.Append(")")
            _sql.Append(") inner join T070MemberLinDic as mld on (")
            _sql.Append(" mld.com_member_id = mfd.com_member_id")
            _sql.Append(" and mld.com_pc_id = mfd.com_pc_id")
            _sql.Append(" and mld.far_mot_cd = mfd.far_mot_cd")
            _sql.Append(")")
            _sql.Append(" where ")
            _sql.Append(" mld.com_member_id = " & SqlHelper.GetSqlCharForString(comMemberID))
            _sql.Append(" and mld.com_pc_id = " & SqlHelper.GetSqlCharForString(comPCID))
            _sql.Append(" and mld.login_user_id = " & SqlHelper.GetSqlCharForString(LoginUserID))
            ' The office range is compared as quoted text, while the two T070 ranges below are
            ' compared against an unquoted number.
            _sql.Append(" and " & SqlHelper.GetSqlCharForString(curdate) & " between " & SqlHelper.NvlFunction("office.RcdAplSttYmd", "'19900101'") & " and " & SqlHelper.NvlFunction("office.RcdAplTmtYmd", "'99991231'"))
            ' NumberStyles.None accepts digits only, so a sign, a blank or a separator throws
            ' FormatException, and Nothing throws ArgumentNullException. Parsing and printing
            ' again drops leading zeros, e.g. '00123' becomes '123'. A value above Long.MaxValue
            ' throws OverflowException.
            Dim curdateNum As String = Long.Parse(curdate, System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ' The fallbacks 19900101 and 99991231 are passed unquoted here, to match the numeric
            ' comparison.
            _sql.Append(" and " & curdateNum & " between " & SqlHelper.NvlFunction("mfd.apl_stt_ymd", "19900101") & " and " & SqlHelper.NvlFunction("mfd.apl_tmt_ymd", "99991231"))
            _sql.Append(" and " & curdateNum & " between " & SqlHelper.NvlFunction("mld.apl_stt_ymd", "19900101") & " and " & SqlHelper.NvlFunction("mld.apl_tmt_ymd", "99991231"))

            Return _sql.ToString
        End Function

        ''' <summary>
        ''' Holds four office values named after T021Office columns. Being a structure, it is copied
        ''' on assignment, and its fields start as Nothing.
        ''' </summary>
        Public Structure OfficeRow
            Public OBsNme As String
            Public RpsTelNum As String
            Public OBsPslNum As String
            Public OBsAdr As String
        End Structure
    End Class
End Namespace
