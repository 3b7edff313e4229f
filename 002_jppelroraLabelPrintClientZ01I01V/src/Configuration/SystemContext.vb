Imports Byd.Connection
Imports System.Management
Imports System.Security.Cryptography

Namespace Configuration
    ''' <summary>
    '''     システム情報用クラス
    ''' </summary>
    Public Class SystemContext
        ''' <summary>
        ''' GetSettings and SaveSettings resolve this against the install directory by joining it to
        ''' My.Application.Info.DirectoryPath with a backslash.
        ''' </summary>
        Private Const DB_CONFIG_FILE_NAME As String = "Configuration\Settings.XML"
        Private Const RETURN_VALUE_OK As String = "0000" '正常復帰
        ''' <summary>
        ''' This is the number of delete attempts CanUseApplicationDrive makes on its probe file.
        ''' With 3, it tries at most three times, pausing 100 ms between attempts, and logs only the
        ''' last failure.
        ''' </summary>
        Private Shared DELETE_RETRY_CNT As Integer = 3         'ファイル削除リトライ回数

#Region "Static変数宣言"
        Private Shared m_MachineId As String                      'コンピュータ名
        Private Shared m_ComMemberID As String                    '会員ID
        Private Shared m_ComPcID As String                        'PC ID
        Private Shared m_LoginGroupID As String                   'ログイングループID
        Private Shared m_LoginGroupNM As String                   'ログイングループ名称
        Private Shared m_LoginUserID As String                    'ログインユーザID
        Private Shared m_LoginUserNM As String                    'ログインユーザ名称
        Private Shared m_Password As String                       'パスワード
        Private Shared m_PCCode As String                         'USB制御用のPCコード

        Private Shared m_CommonCust As Integer                    '共用貨物利用区分
        Private Shared m_CommonPdt As Integer                     '共用品名利用区分
        Private Shared m_CommonKiji As Integer                    '共用記事利用区分
#End Region

#Region "システム情報プロパティ宣言"
        ''' <summary>
        ''' Initialize loads this once from the XML settings file. Its SQLType selects the
        ''' connection setup, the drive used for the PC code and whether the drive probe runs.
        ''' </summary>
        Private Shared _sysInfo As SysSettings
        ''' <summary>
        ''' Initialize creates this empty, and it is then filled or cleared whenever ComMemberID or
        ''' ComPcID changes. Initialize therefore has to run before either setter is used.
        ''' </summary>
        Private Shared _T070MemberDicSettings As T070MemberDicSettings
#End Region

#Region "プロパティ定義"
        Public Shared Property MachineId As String
            Get
                ' The getter always reads the current machine name from the environment rather
                ' than the backing field.
                Return System.Environment.MachineName
            End Get
            Set(value As String)
                m_MachineId = value
            End Set

        End Property

        Public Shared Property ComMemberID As String
            Get
                Return m_ComMemberID
            End Get
            Set(value As String)

                m_ComMemberID = value

                ' The dictionary is loaded only when both IDs are non-empty, and setting either
                ' one to empty wipes every MemberDic field. VB string comparison treats Nothing as
                ' equal to String.Empty, so an ID that was never assigned counts as empty.
                ' Assigning the member ID before the PC ID therefore clears first and loads only
                ' on the second assignment.
                If m_ComMemberID <> String.Empty And m_ComPcID <> String.Empty Then
                    SetMemberDic()
                Else
                    ClearMemberDic()
                End If
            End Set
        End Property

        Public Shared Property ComPcID As String
            Get
                Return m_ComPcID
            End Get
            Set(value As String)

                m_ComPcID = value

                ' This mirrors the ComMemberID setter, so whichever of the two IDs is assigned
                ' last triggers the load. MemberDic must already exist, because both branches
                ' write into it.
                If m_ComMemberID <> String.Empty And m_ComPcID <> String.Empty Then
                    SetMemberDic()
                Else
                    ClearMemberDic()
                End If
            End Set
        End Property

        Public Shared Property LoginGroupID As String
            Get
                Return m_LoginGroupID
            End Get
            Set(value As String)
                m_LoginGroupID = value
            End Set
        End Property
        Public Shared Property LoginGroupNM As String
            Get
                Return m_LoginGroupNM
            End Get
            Set(value As String)
                m_LoginGroupNM = value
            End Set
        End Property
        Public Shared Property LoginUserID As String
            Get
                Return m_LoginUserID
            End Get
            Set(value As String)
                m_LoginUserID = value
            End Set
        End Property
        Public Shared Property LoginUserNM As String
            Get
                Return m_LoginUserNM
            End Get
            Set(value As String)
                m_LoginUserNM = value
            End Set
        End Property
        Public Shared Property Password As String
            Get
                Return m_Password
            End Get
            Set(value As String)
                m_Password = value
            End Set
        End Property
        ''' <summary>
        ''' GetPCCode sets this during Initialize from the volume serial of the selected drive.
        ''' </summary>
        Public Shared Property PCCode As String
            Get
                Return m_PCCode
            End Get
            Set(value As String)
                m_PCCode = value
            End Set
        End Property

        Public Shared Property CommonCust As Integer
            Get
                Return m_CommonCust
            End Get
            Set(value As Integer)
                m_CommonCust = value
            End Set
        End Property

        Public Shared Property CommonPdt As Integer
            Get
                Return m_CommonPdt
            End Get
            Set(value As Integer)
                m_CommonPdt = value
            End Set
        End Property

        Public Shared Property CommonKiji As Integer
            Get
                Return m_CommonKiji
            End Get
            Set(value As Integer)
                m_CommonKiji = value
            End Set
        End Property

        ''' <summary>
        ''' Index 0 of GetCommandLineArgs is the program itself, so this returns the first real
        ''' argument. Launching with one argument "X" gives "X", and with no arguments it gives an
        ''' empty string.
        ''' </summary>
        Public Shared ReadOnly Property Insu As String
            Get
                'コマンドライン引数が指定されているか判定
                If System.Environment.GetCommandLineArgs.Length >= 2 Then
                    Return System.Environment.GetCommandLineArgs(1)
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        '管理区分追加（STEP1-1追加）：2011/07/02
        Private Shared m_USBDrive As String = String.Empty
        Public Shared Property USBDrive As String
            Get
                Return m_USBDrive
            End Get
            Set(value As String)
                m_USBDrive = value
            End Set
        End Property
        Private Shared m_CenterIFMode As String = String.Empty
        Public Shared Property CenterIFMode As String
            Get
                Return m_CenterIFMode
            End Get
            Set(value As String)
                m_CenterIFMode = value
            End Set
        End Property

        '住所チェック除外フラグ（True のとき住所と郵便番号の整合チェックを行わない）
        Public Shared Property AddressExcludeFlg As Boolean

        Public Shared Property SysInfo As SysSettings
            Get
                Return _sysInfo
            End Get
            Set(value As SysSettings)
                _sysInfo = value
            End Set
        End Property

        Public Shared Property MemberDic As T070MemberDicSettings
            Get
                Return _T070MemberDicSettings
            End Get
            Set(value As T070MemberDicSettings)
                _T070MemberDicSettings = value
            End Set
        End Property


#End Region

#Region "初期処理"
        ''' <summary>
        ''' Runs the startup steps in a fixed order and returns False at the first failure so the
        ''' caller can stop. The order is: single-instance check, settings load, an empty MemberDic,
        ''' connection setup chosen by SQLType, PC code computation and, for SQL Server only, a
        ''' write probe on the application drive. Every failure message is shown here, so callers
        ''' only need the Boolean.
        ''' </summary>
        Public Shared Function Initialize() As Boolean


            If IsAllowApplicationStart() = False Then
                MsgBox("プログラムは既に起動されています。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "警告")
                Return False
            End If

            ' GetSettings never throws on a missing or malformed file; it returns a new
            ' SysSettings instead. Startup then continues with whatever defaults that type has.
            SysInfo = GetSettings(DB_CONFIG_FILE_NAME)

            ' This must exist before ComMemberID or ComPcID are assigned, because their setters
            ' write into it directly.
            MemberDic = New T070MemberDicSettings()

            '環境設定
            If SysInfo.SQLType = 0 Then
                'APCを使用しない場合          
                Connection.ConnectionUtility.SetAccessProperty()
                ' Value 0 matches SqlType.Mdb, and both the shared and the standalone Access
                ' connection properties are configured. The Else branch configures the same pair
                ' for SQL Server.
                Connection.ConnectionUtility.SetAccessPropertyAlone()
            Else
                Connection.ConnectionUtility.SetSqlServerProperty()
                Connection.ConnectionUtility.SetSqlServerPropertyAlone()
            End If

            ' DBのPCコードを取得する
            If GetPCCode() = False Then Return False

            ' Only SQL Server (SqlType.SqlServer = 1) is probed. The Access path takes its PC code
            ' from the system drive and skips this check.
            If SysInfo.SQLType = 1 AndAlso CanUseApplicationDrive() = False Then
                Dim msgId = "E0742019055"
                ' The drive name is placed before ドライブ in the message, so ApplicationDrive "D:"
                ' appears as "D:ドライブ".
                Dim msg = Utility.MessageManger.GetMessage(msgId, String.Format("{0}ドライブ", SysInfo.ApplicationDrive))
                System.Windows.Forms.MessageBox.Show(msg, "エラー", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, Windows.Forms.MessageBoxDefaultButton.Button1)
                Return False
            End If


            Return True

        End Function

        Private Shared Function IsAllowApplicationStart() As Boolean
            Dim myProcess As Process = Process.GetCurrentProcess
            ' The current process is included in this count, so a count above 1 means another
            ' process with the same name is already running.
            If Process.GetProcessesByName(myProcess.ProcessName).Count > 1 Then
                Return False
            Else
                Return True
            End If
        End Function

        '管理区分追加(13) : 2011/06/22
        ''' <summary>
        '''     ＰＣコード取得
        ''' </summary>
        ''' <returns>True:正常 False:異常</returns>
        Private Shared Function GetPCCode() As Boolean

            ' The builder collects one character per byte of the MAC computed below.
            Dim sb As New System.Text.StringBuilder

            Dim driveName As String = String.Empty

            ' For Access, the volume is the one holding the Windows system directory:
            ' "C:\Windows\system32" gives "C:". For SQL Server, SysInfo.ApplicationDrive is used
            ' as-is and needs the "X:" form that Win32_LogicalDisk uses as its key.
            If SysInfo.SQLType = SystemContext.SqlType.Mdb Then
                driveName = Environment.SystemDirectory.Substring(0, 2)
            Else
                driveName = SysInfo.ApplicationDrive
            End If

            Try
                'ボリュームシリアルナンバー(VolumeSerial)を32byteに拡張
                Dim p As New ManagementObject("Win32_LogicalDisk=""" & driveName & """")
                ' A drive name that WMI cannot resolve raises an exception when this property is
                ' read. That exception lands in the Catch below, which shows the drive name and
                ' returns False.
                Dim VolumeSerial As String = p.Properties("VolumeSerialNumber").Value.ToString

                ' The MAC uses this fixed key, so the same volume serial always maps to the same
                ' PC code. Changing any byte changes every PC code produced.
                Dim hmacMD5Password As Byte() = {&H1, &H23, &H45, &H67, &H89, &HAB,
                          &HCD, &HEF, &HFE, &HDC, &HBA, &H98,
                          &H76, &H54, &H32, &H10}

                Dim CipherText As Byte()
                Dim macAlgorithm As New MACTripleDES(hmacMD5Password)

                ' MACTripleDES produces an 8-byte MAC, so the loop below builds an 8-character
                ' code.
                CipherText = macAlgorithm.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(VolumeSerial))

                Dim numString As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                For Each item As Byte In CipherText
                    ' Each byte is reduced modulo 36 to pick a digit or capital letter. For
                    ' example, byte 75 gives 75 mod 36 = 3, which is "3", and byte 200 gives 20,
                    ' which is "K".
                    sb.Append(numString(item Mod 36))
                Next

                ' This is assigned only on success; when an exception occurs, PCCode keeps its
                ' previous value.
                PCCode = sb.ToString()

            Catch ex As Exception
                Dim pcCodeId = "E0742019025"
                ' An empty or whitespace drive name is shown as "(設定なし)", so the message always
                ' names something.
                Dim drvName = If(Utility.Core.IsNullOrWhiteSpace(driveName), "(設定なし)", driveName)
                Dim msg = Utility.MessageManger.GetMessage(pcCodeId, drvName)
                System.Windows.Forms.MessageBox.Show(msg, "警告", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, Windows.Forms.MessageBoxDefaultButton.Button1)
                ' Returning False here makes Initialize stop startup.
                Return False
            End Try

            Return True

        End Function

        ''' <summary>
        ''' 「SysInfo.ApplicationDrive」で指定したドライブにアクセス可能か調べます。
        ''' </summary>
        Public Shared Function CanUseApplicationDrive() As Boolean
            ' This stays False unless the probe file could be opened for read/write.
            Dim result As Boolean = False
            Dim driveName = SysInfo.ApplicationDrive
            ' Adding the backslash turns "D:" into "D:\", so Path.Combine produces a root-level
            ' path instead of a drive-relative one such as "D:name".
            If (driveName.EndsWith("\") = False) Then
                driveName = driveName & "\"
            End If

            ' A random file name keeps the probe from colliding with real files. OpenOrCreate
            ' means an existing file with that name would be opened rather than causing a failure.
            Dim tempPath = IO.Path.Combine(driveName, IO.Path.GetRandomFileName)
            Try
                Using fs = New IO.FileStream(tempPath, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                    System.Threading.Thread.Sleep(100)
                    fs.Close()
                    System.Threading.Thread.Sleep(100)
                    result = True
                End Using
            Catch ex As Exception
                ' Any failure, such as a missing drive or no write permission, is logged without
                ' interrupting the method and leaves result False.
                Utility.WriteErrLog.Write(ex, False)
            End Try

            '最後にファイルの削除を試みる
            If IO.File.Exists(tempPath) Then
                ' Cleanup runs whether or not the probe succeeded, and Exit For ends the retries
                ' after the first successful delete.
                For i As Integer = 0 To DELETE_RETRY_CNT - 1

                    Try
                        IO.File.Delete(tempPath)
                        Exit For
                    Catch ex As Exception
                        ' Only the final failed attempt is logged; earlier failures wait 100 ms
                        ' and retry. A probe file that cannot be deleted does not change the
                        ' returned result.
                        If i = DELETE_RETRY_CNT - 1 Then
                            Utility.WriteErrLog.Write(ex, False)
                        Else
                            System.Threading.Thread.Sleep(100)
                        End If
                    End Try

                Next
            End If

            Return result
        End Function
        ''' <summary>
        '''　会員区分辞書より会員区分を設定する
        ''' </summary>
        Private Shared Sub SetMemberDic()
            ' Copies one member dictionary row into MemberDic, turning null columns into
            ' String.Empty so no field holds DBNull. When no row is found, MemberDic keeps
            ' whatever it held before.
            Dim row As DataRow
            Dim dr As Boolean = False
            row = Nothing
            row = Entity.T070MemberDic.GetCurrentComMemberInfo()
            If row IsNot Nothing Then
                row = Entity.T070MemberDic.GetCurrentComMemberInfoPrev()
            End If

            If row IsNot Nothing Then
                MemberDic.pc_discrm_cd = Utility.Core.ReplaceNullValueAsString(row("pc_discrm_cd"), String.Empty)
                MemberDic.com_member_nm = Utility.Core.ReplaceNullValueAsString(row("com_member_nm"), String.Empty)
                MemberDic.com_pc_nm = Utility.Core.ReplaceNullValueAsString(row("com_pc_nm"), String.Empty)
                MemberDic.trd_stop_kbn = Utility.Core.ReplaceNullValueAsString(row("trd_stop_kbn"), String.Empty)
                MemberDic.platform_id = Utility.Core.ReplaceNullValueAsString(row("platform_id"), String.Empty)
                MemberDic.db_sbt = Utility.Core.ReplaceNullValueAsString(row("db_sbt"), String.Empty)
                MemberDic.env_kbn = Utility.Core.ReplaceNullValueAsString(row("env_kbn"), String.Empty)
                MemberDic.acd_status_lbk_xst = Utility.Core.ReplaceNullValueAsString(row("acd_status_lbk_xst"), String.Empty)
                MemberDic.tel_dic_use_kbn = Utility.Core.ReplaceNullValueAsString(row("tel_dic_use_kbn"), String.Empty)
                MemberDic.mlt_add_mode_kbn = Utility.Core.ReplaceNullValueAsString(row("mlt_add_mode_kbn"), String.Empty)
                MemberDic.cst_xst = Utility.Core.ReplaceNullValueAsString(row("cst_xst"), String.Empty)
                MemberDic.cst_biko = Utility.Core.ReplaceNullValueAsString(row("cst_biko"), String.Empty)
                MemberDic.FrzUtlPbyFlg = Utility.Core.ReplaceNullValueAsString(row("FrzUtlPbyFlg"), String.Empty)
                MemberDic.ReservOptUtlPbyFlg = Utility.Core.ReplaceNullValueAsString(row("ReservOptUtlPbyFlg"), String.Empty)
                MemberDic.QRCodePriChrUtlPbyFlg = Utility.Core.ReplaceNullValueAsString(row("QRCodePriChrUtlPbyFlg"), String.Empty)
                MemberDic.NumWthYuhMalUtlPbyFlg = Utility.Core.ReplaceNullValueAsString(row("NumWthYuhMalUtlPbyFlg"), String.Empty)
                MemberDic.LblLyoutrFncUtlPbyFlg = Utility.Core.ReplaceNullValueAsString(row("LblLyoutrFncUtlPbyFlg"), String.Empty)
                MemberDic.ReservLnkageUtlPbyFlg = Utility.Core.ReplaceNullValueAsString(row("ReservLnkageUtlPbyFlg"), String.Empty)
                MemberDic.FixLnkageUtlPbyFlg = Utility.Core.ReplaceNullValueAsString(row("FixLnkageUtlPbyFlg"), String.Empty)
            End If

        End Sub
        ''' <summary>
        '''会員区分辞書の全てをクリアする
        ''' </summary>
        Private Shared Sub ClearMemberDic()
            ' Every field is reset to String.Empty, which is the state MemberDic holds whenever
            ' either ID is empty. This list mirrors the fields SetMemberDic fills, so a field
            ' added to one needs adding to the other.
            MemberDic.pc_discrm_cd = String.Empty
            MemberDic.com_member_nm = String.Empty
            MemberDic.com_pc_nm = String.Empty
            MemberDic.trd_stop_kbn = String.Empty
            MemberDic.platform_id = String.Empty
            MemberDic.db_sbt = String.Empty
            MemberDic.env_kbn = String.Empty
            MemberDic.acd_status_lbk_xst = String.Empty
            MemberDic.tel_dic_use_kbn = String.Empty
            MemberDic.mlt_add_mode_kbn = String.Empty
            MemberDic.cst_xst = String.Empty
            MemberDic.cst_biko = String.Empty
            MemberDic.FrzUtlPbyFlg = String.Empty
            MemberDic.ReservOptUtlPbyFlg = String.Empty
            MemberDic.QRCodePriChrUtlPbyFlg = String.Empty
            MemberDic.NumWthYuhMalUtlPbyFlg = String.Empty
            MemberDic.LblLyoutrFncUtlPbyFlg = String.Empty
            MemberDic.ReservLnkageUtlPbyFlg = String.Empty
            MemberDic.FixLnkageUtlPbyFlg = String.Empty
        End Sub

#End Region

#Region "XML情報の取得/保存"
        ''' <summary>
        ''' Deserializes SysSettings from the install directory and closes the stream in Finally.
        ''' Any error (missing file, bad XML, denied access) is swallowed and a fresh SysSettings is
        ''' returned, so callers cannot tell defaults from loaded values.
        ''' </summary>
        Public Shared Function GetSettings(ByVal argFileName As String) As SysSettings
            Dim retVal As New SysSettings
            Dim fileStream As System.IO.FileStream = Nothing
            Dim xmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(SysSettings))

            Try
                fileStream = New System.IO.FileStream(My.Application.Info.DirectoryPath & "\" & argFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                retVal = DirectCast(xmlSerializer.Deserialize(fileStream), SysSettings)
            Catch ex As Exception
                retVal = New SysSettings
            Finally
                If fileStream IsNot Nothing Then fileStream.Close()
            End Try

            Return retVal
        End Function

        Public Shared Sub SaveSettings(ByVal data As SysSettings, ByVal argFileName As String)
            Dim fileStream As System.IO.FileStream = Nothing
            Dim xmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(SysSettings))

            Try
                ' FileMode.Truncate requires the file to exist, so this cannot create the settings
                ' file. A missing file raises an exception that is passed on to the caller.
                fileStream = New System.IO.FileStream(My.Application.Info.DirectoryPath & "\" & argFileName, System.IO.FileMode.Truncate)
                xmlSerializer.Serialize(fileStream, data)
            Catch ex As Exception
                Throw ex
            Finally
                If fileStream IsNot Nothing Then fileStream.Close()
            End Try
        End Sub
#End Region


#Region "ヘルプ情報取得"


        ''' <summary>
        '''     システム情報ファイル出力
        ''' </summary>
        Public Shared Sub OutputSysInfo(ByRef FilePath As String)
            'マスタ情報を取得
            Dim ary(1) As String
            ary(0) = "01"
            ary(1) = "02"
            ' The returned rows feed the マスタバージョン section at the end of the report.
            Dim dtMaster = Entity.T070VerInf.GetMasterVer(ary, "")

            '会員区分辞書を取得
            Dim row = Entity.T070MemberDic.GetCurrentComMemberInfo()

            'ホスト情報
            Dim hostName As String = System.Net.Dns.GetHostName()
            ' This takes the first address in the resolver's list, which can be IPv4 or IPv6.
            Dim ipHostEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(hostName)
            Dim ipAddress As System.Net.IPAddress = ipHostEntry.AddressList(0)

            Dim sb As New System.Text.StringBuilder
            Dim fileName As String = String.Empty
            ' The writer is created only after the user confirms the dialog, and Finally closes it
            ' even when an error occurs.
            Dim sw As System.IO.StreamWriter = Nothing
            Try
                Dim sfd = New System.Windows.Forms.SaveFileDialog()
                ' The dialog suggests helpInfo.txt in the startup folder. Cancelling skips all
                ' writing and leaves FilePath unchanged.
                sfd.FileName = Application.StartupPath & "\helpInfo.txt"
                sfd.Filter = "テキスト ファイル(*.txt)|*.txt"
                If (sfd.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                    fileName = sfd.FileName
                    ' Passing False overwrites an existing file. The file now exists in the folder
                    ' listed below, which is why GetFolderInfo receives fileName so it can skip
                    ' it.
                    sw = New System.IO.StreamWriter(fileName, False)

                    '書き込む
                    sb.AppendLine("■出力日時")
                    sb.AppendLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss"))
                    sb.AppendLine()

                    sb.AppendLine("■コンピュータ名")
                    sb.AppendLine(MachineId)
                    sb.AppendLine()

                    sb.AppendLine("■ドメイン名")
                    sb.AppendLine(Environment.UserDomainName)
                    sb.AppendLine()

                    sb.AppendLine("■ＩＰアドレス")
                    sb.AppendLine(ipAddress.ToString())
                    sb.AppendLine()

                    sb.AppendLine("■ＯＳバージョン")
                    sb.AppendLine(GetOSVersion())
                    sb.AppendLine()

                    sb.AppendLine("■メモリ（ＲＡＭ）")
                    sb.AppendLine(GetRAM())
                    sb.AppendLine()

                    sb.AppendLine("■システムの種類")
                    sb.AppendLine(Detect3264())
                    sb.AppendLine()

                    '管理区分追加(14,15,16) : 2011/06/27
                    sb.AppendLine("■会員番号")
                    sb.AppendLine(SystemContext.ComMemberID)
                    sb.AppendLine()

                    sb.AppendLine("■PC ID")
                    sb.AppendLine(SystemContext.ComPcID)
                    sb.AppendLine()

                    ' The member dictionary sections appear only when a current row exists. In
                    ' each section, an empty value prints a blank line and 0 or 1 map to labels.
                    ' Any other number prints only the separator. A non-numeric value makes
                    ' Integer.Parse throw, and the exception is passed on before anything is
                    ' written to the file.
                    If row IsNot Nothing Then
                    sb.AppendLine("■ＤＢ種別")
                    If (String.IsNullOrEmpty(DBHelper.GetString(row("db_sbt")))) Then
                        sb.AppendLine("")
                    Else
                        ' This uses the same coding as the SqlType enum: 1 is SqlServer and 0 is
                        ' Mdb.
                        If (Integer.Parse(row("db_sbt").ToString) = 1) Then
                            sb.AppendLine("SqlServer")
                        ElseIf (Integer.Parse(row("db_sbt").ToString) = 0) Then
                            sb.AppendLine("Mdb")
                        End If
                    End If
                    sb.AppendLine()

                    sb.AppendLine("■動作区分")
                    If (String.IsNullOrEmpty(DBHelper.GetString(row("env_kbn")))) Then
                        sb.AppendLine("")
                    Else
                        ' Here 0 means オンライン and 1 means オフライン.
                        If (Integer.Parse(row("env_kbn").ToString) = 0) Then
                            sb.AppendLine("オンライン")
                        ElseIf (Integer.Parse(row("env_kbn").ToString) = 1) Then
                            sb.AppendLine("オフライン")
                        End If
                    End If
                    sb.AppendLine()

                    sb.AppendLine("■事故ステータス連携有無区分")
                    If (String.IsNullOrEmpty(DBHelper.GetString(row("acd_status_lbk_xst")))) Then
                        sb.AppendLine("")
                    Else
                        If (Integer.Parse(row("acd_status_lbk_xst").ToString) = 0) Then
                            sb.AppendLine("連携なし")
                        ElseIf (Integer.Parse(row("acd_status_lbk_xst").ToString) = 1) Then

                            sb.AppendLine("連携有り")
                        End If
                    End If
                    sb.AppendLine()

                    sb.AppendLine("■電話帳ＣＤ利用区分")
                    If (String.IsNullOrEmpty(DBHelper.GetString(row("tel_dic_use_kbn")))) Then
                        sb.AppendLine("")
                    Else
                        If (Integer.Parse(row("tel_dic_use_kbn").ToString) = 0) Then
                            sb.AppendLine("利用しない")
                        ElseIf (Integer.Parse(row("tel_dic_use_kbn").ToString) = 1) Then
                            sb.AppendLine("利用する")
                        End If
                    End If
                    sb.AppendLine()

                    sb.AppendLine("■複数個追加モード区分")
                    If (String.IsNullOrEmpty(DBHelper.GetString(row("mlt_add_mode_kbn")))) Then
                        sb.AppendLine("")
                    Else
                        If (Integer.Parse(row("mlt_add_mode_kbn").ToString) = 0) Then
                            sb.AppendLine("通常モード")
                        ElseIf (Integer.Parse(row("mlt_add_mode_kbn").ToString) = 1) Then
                            sb.AppendLine("追加モードを使用する")
                        End If
                    End If
                    sb.AppendLine()
                    End If

                    sb.AppendLine("■インストールファイル")
                    ' Only the top level of the startup folder is listed; PRINTFORM is listed
                    ' separately in the next section.
                    sb.AppendLine(GetFolderInfo(Application.StartupPath, fileName))

                    sb.AppendLine("■帳票レイアウトファイル")
                    sb.AppendLine(GetFolderInfo(Application.StartupPath + "\PRINTFORM", fileName))

                    sb.AppendLine("■マスタバージョン")
                    For Each r As DataRow In dtMaster.Rows
                        ' The version is padded to 20 characters so the table names line up in one
                        ' column; "1.0" is followed by 17 spaces.
                        sb.AppendLine(r("update_ver").ToString().PadRight(20) & r("table_name_jp").ToString())
                    Next

                    ' The report is built entirely in memory and written in one call.
                    sw.WriteLine(sb.ToString())
                    sw.Flush()

                    ' FilePath is ByRef, so the caller receives the chosen path only after a
                    ' successful write.
                    FilePath = fileName

                End If
            Catch ex As Exception
                Throw ex
            Finally
                If sw IsNot Nothing Then sw.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Appends the caption and the service pack major version for each Win32_OperatingSystem
        ''' instance. Caption "X" with version 0 gives "X Service Pack 0".
        ''' </summary>
        Public Shared Function GetOSVersion() As String
            Dim sq As New System.Management.SelectQuery("Win32_OperatingSystem")
            Dim searcher As New System.Management.ManagementObjectSearcher(sq)
            Dim search As System.Management.ManagementObjectCollection = searcher.Get()
            Dim result As String = String.Empty

            For Each obj As System.Management.ManagementObject In search
                result = result & obj.GetPropertyValue("Caption").ToString
                result = result & " Service Pack "
                result = result & obj.GetPropertyValue("ServicePackMajorVersion").ToString
            Next

            Return result
        End Function

        Public Shared Function GetRAM() As String
            Dim sq As New System.Management.SelectQuery("Win32_OperatingSystem")
            Dim searcher As New System.Management.ManagementObjectSearcher(sq)
            Dim search As System.Management.ManagementObjectCollection = searcher.Get()
            Dim result As String = String.Empty

            For Each obj As System.Management.ManagementObject In search
                ' TotalVisibleMemorySize is in kilobytes, so dividing by 1024 twice gives
                ' gigabytes: 8,388,608 KB becomes "8.00GB". The "#.00" format drops the leading
                ' zero below 1 GB, so 0.5 becomes ".50GB". When several instances are returned,
                ' the last one wins.
                result = Math.Round(Double.Parse(obj.GetPropertyValue("TotalVisibleMemorySize").ToString()) / 1024.0 / 1024.0, 2).ToString("#.00GB")
            Next
            Return result
        End Function

        Public Shared Function Detect3264() As String
            Dim sq As New System.Management.SelectQuery("Win32_Processor")
            Dim searcher As New System.Management.ManagementObjectSearcher(sq)
            Dim search As System.Management.ManagementObjectCollection = searcher.Get()
            Dim oDatas As System.Management.ManagementObject
            Dim result As String = Nothing
            For Each oDatas In search
                ' This takes the AddressWidth of the last processor enumerated, such as "64". If
                ' no processor is returned, result stays Nothing and only the suffix text is
                ' returned.
                result = oDatas("AddressWidth").ToString
            Next

            Return (result & "ﾋﾞｯﾄ ｵﾍﾟﾚｰｼｮﾝｸﾞ ｼｽﾃﾑ")
        End Function

        ''' <summary>
        ''' Returns one line per file directly inside argPath, without subfolders: creation time,
        ''' size right-aligned in 20 characters, then the path relative to the startup folder. A
        ''' missing folder gives an empty string. The filename argument is compared as an exact
        ''' string to skip the report file itself.
        ''' </summary>
        Public Shared Function GetFolderInfo(ByVal argPath As String, filename As String) As String
            If Not System.IO.Directory.Exists(argPath) Then
                Return String.Empty
            End If

            Dim sbResult As New System.Text.StringBuilder
            Dim files() As String = System.IO.Directory.GetFiles(argPath)
            Dim fi As System.IO.FileInfo = Nothing

            For Each file As String In files
                If filename = file Then Continue For

                fi = New System.IO.FileInfo(file)

                sbResult.Append(fi.CreationTime.ToString("yyyy/MM/dd HH:mm"))
                ' The "#,###" format groups thousands, so 1234567 becomes "1,234,567", and a
                ' zero-length file gets an empty size field.
                sbResult.Append(fi.Length.ToString("#,###").PadLeft(20))
                sbResult.Append(" ")
                ' This strips the startup path and its separator: with startup "C:\App", the file
                ' "C:\App\PRINTFORM\a.xml" becomes "PRINTFORM\a.xml". argPath must therefore lie
                ' under the startup folder.
                sbResult.Append(file.Remove(0, Application.StartupPath.Length + 1))
                sbResult.AppendLine()
            Next
            Return sbResult.ToString()
        End Function
#End Region


#Region "保存時に確認メッセージを表示するか判断する"
        ''' <summary>
        ''' Looks up a single settings row by the key pair "58"/"1". The result is True only when
        ''' constant01 is exactly "1", and False when the row is missing or holds any other value.
        ''' </summary>
        Shared Function AllowConfirmMsg() As Boolean

            Dim row As DataRow = Entity.T070SigStgMst.FindByPrimaryKey("58", "1")
            AllowConfirmMsg = False

            If row IsNot Nothing Then
                AllowConfirmMsg = row("constant01").ToString() = "1"
            End If

        End Function

#End Region
        ''' <summary>
        ''' 起動フォルダの labelprint* の mdb / accdb をコンパクトにする
        ''' </summary>
        Shared Sub CompactDB()

            ' Every open connection is closed first, because a database file that is still open
            ' cannot be renamed or compacted.
            Byd.Connection.DataAccess.CloseAll()
            Dim dbEngine As Microsoft.Office.Interop.Access.Dao._DBEngine = Nothing

            Try
                ' The DAO engine is a COM object, and the Finally block releases it whether or not
                ' compaction succeeds.
                dbEngine = New Microsoft.Office.Interop.Access.Dao.DBEngineClass()

                ' This matches names beginning with labelprint in the startup folder. The
                ' extension test below lowercases the path, so "LabelPrint.MDB" qualifies as well.
                Dim files As String() = System.IO.Directory.GetFiles(System.Windows.Forms.Application.StartupPath, "labelprint*")

                Dim i As Integer = 1
                For Each mdbPath As String In files
                    If mdbPath.ToLower().EndsWith(".accdb") = True _
                        Or mdbPath.ToLower().EndsWith(".mdb") = True Then
                        ' The backup name keeps the full original name, so labelprint.accdb
                        ' becomes labelprint.accdb.old. A leftover .old file from an earlier run
                        ' is deleted first.
                        Dim oldPath As String = mdbPath & ".old"

                        Dim fname As String = mdbPath
                        Dim moved As Boolean = False

                        Try
                            If System.IO.File.Exists(oldPath) = True Then
                                System.IO.File.Delete(oldPath)
                            End If

                            ' The original is renamed aside and then compacted from the .old copy
                            ' into a new file at the original path. After success, the .old file
                            ' remains as a backup.
                            System.IO.File.Move(fname, oldPath)
                            moved = True

                            dbEngine.CompactDatabase(oldPath, fname, ";LANGID=0x0411;CP=932;COUNTRY=0", Microsoft.Office.Interop.Access.Dao.DatabaseTypeEnum.dbVersion120, ";pwd=<password>")
                        Catch
                            ' A rollback is needed only if the rename happened. In that case, any
                            ' partial output at the original path is deleted, the .old file is
                            ' moved back and the exception is rethrown.
                            If moved Then
                                If System.IO.File.Exists(fname) Then System.IO.File.Delete(fname)
                                System.IO.File.Move(oldPath, fname)
                            End If
                            ' The rethrow reaches the outer Catch, which logs the error, shows the
                            ' exception type and message, and leaves any remaining files
                            ' uncompacted.
                            Throw
                        Finally
                        End Try

                        i += 1

                    End If
                Next

            Catch ex As Exception
                Utility.WriteErrLog.Write(ex)

                MsgBox((ex.GetType.FullName & vbCrLf & ex.Message), MsgBoxStyle.Exclamation)
                Return

            Finally
                If dbEngine IsNot Nothing Then
                    If System.Runtime.InteropServices.Marshal.IsComObject(dbEngine) Then
                        ' FinalReleaseComObject drops every runtime reference to the DAO engine,
                        ' so the COM server is released now rather than at garbage collection.
                        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(dbEngine)
                    End If
                    dbEngine = Nothing
                End If

            End Try

        End Sub

        ''' <summary>
        ''' These values match the SysInfo.SQLType tests in Initialize and GetPCCode: 0 is Access
        ''' and 1 is SQL Server.
        ''' </summary>
        Public Enum SqlType
            Mdb = 0
            SqlServer = 1
        End Enum
    End Class
End Namespace
