Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Module MTimeCheck

    '期間つけライセンスチェック用API
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByVal szProgramID As String, ByVal sMode As String) As Boolean
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" (ByVal szProgramID As String) As Boolean
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, ByVal szUseDay As String) As Boolean
    Private Declare Function sLicenseReturn Lib "btm64si.dll" (ByVal szProgramID As String) As Boolean

    'ステータス番号よよくよく考えて使うこと。
    '値が何であろうと最終的に問題なければ0が返ります。
    '失敗した場合理由に関わらずxxxx001が返ります。
    'ｽﾃｰﾀｽ 1000 - レジストリー書き込み失敗
    'ｽﾃｰﾀｽ 1001 - ProgramID登録なし
    'ｽﾃｰﾀｽ 1003 - ライセンス不適合
    'ｽﾃｰﾀｽ 1004 - 起動回数アウト
    'ｽﾃｰﾀｽ 1005 - ライセンス不適合
    'ｽﾃｰﾀｽ 1006 - limit.txt失敗
    'ｽﾃｰﾀｽ 1007 - DLLの利用停止 
    'ｽﾃｰﾀｽ 2000 - 体験対象外; ライセンスが無くても起動可能('sEnviromentInitialize' targetでも可能)

    'define.incと同期すること
    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"
    ''' <summary>
    ''' This is the fallback when registry values 01 or 03 are missing, and it is also the countdown
    ''' date on first run, so the countdown dialog always shows on that run.
    ''' </summary>
    Public ReadOnly DefautDate As Date = CDate("2010/03/01")

    'Licenseチェックルーチン
    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean

        Dim strRegDate As String
        Dim strRegTeamID As String
        Dim strRegTeamDate As String

        Dim sw As Boolean

        Dim retB As Boolean

        Dim regKey As RegistryKey

        Try
            ' The key is opened writable because values 01, 02 and 03 are all updated later. Value
            ' 01 is the time of the last attempt, 02 is Collection Kit after a pass and Colection
            ' Kit after a failure, and 03 is when the countdown was last shown.
            regKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" + PROGRAM_ID, True)

            If regKey Is Nothing Then
                ' On first run the passing marker is written to 02, so the 30-second guard below
                ' cannot apply on the next boot.
                regKey = Registry.CurrentUser.CreateSubKey("Software\CKIT\" + PROGRAM_ID)
                regKey.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regKey.SetValue("02", "Collection Kit")
                regKey.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

                strRegTeamDate = CStr(DefautDate)

            Else
                strRegDate = regKey.GetValue("01", DefautDate)
                strRegTeamID = regKey.GetValue("02", "Colection Kit")
                strRegTeamDate = regKey.GetValue("03", DefautDate)

                Dim lastCheckdate As Date = CDate(strRegDate)
                ' The current time is formatted and parsed again, which drops fractional seconds
                ' before it is subtracted from the last attempt time.
                Dim diff As System.TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate
                ' At boot, if the previous attempt failed 0 to 30 seconds ago, the method fails
                ' without calling the native checks. For example, a failure at 10:00:00 means a
                ' boot check at 10:00:20 fails at once, while one at 10:00:31 runs the full check.
                If isBootSequence AndAlso strRegTeamID = "Colection Kit" AndAlso diff.TotalSeconds >= 0 And diff.TotalSeconds <= 30 Then 'Check in 30 second if second check in just after first
                    Return False
                End If

            End If

            sw = sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30")

            ' A failure here or in the second check writes the failing marker, so a boot within 30
            ' seconds is refused at once.
            If sw = False Then
                'ライセンス不適合または起動回数オーバー
                regKey.SetValue("02", "Colection Kit")
                Return False

            End If

            ' This runs only after environment initialisation has succeeded.
            retB = swRegularLicenseCheck2(PROGRAM_ID)
            If retB = False Then
                regKey.SetValue("02", "Colection Kit")
                Return False
            End If

            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")
            ' The passing marker clears the 30-second guard for the next boot.
            regKey.SetValue("02", "Collection Kit")


            ' The countdown is shown at most once per calendar day; 03 is stamped first, and the
            ' dialog's result becomes the return value.
            If NeedShowCountDown(CDate(strRegTeamDate)) Then
                'レジストリに現在の日付を記録
                regKey.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                Return sShowCountDownDialog(PROGRAM_ID, "0")
            Else
                Return True
            End If

        Catch

            ' Any exception, whether from the registry, date parsing or a native call, marks the
            ' attempt as failed when the key exists.
            regKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" + PROGRAM_ID, True)
            If Not regKey Is Nothing Then
                regKey.SetValue("02", "Colection Kit")
            End If
            Return False

        Finally

            '実行中のマシンの現在の日付をレジストリーに記録する。
            Dim regKey1 As RegistryKey
            ' Finally runs on every return, including the early 30-second one, so 01 always holds
            ' the time of the latest attempt.
            regKey1 = Registry.CurrentUser.OpenSubKey("Software\CKIT\" + PROGRAM_ID, True)
            If Not regKey1 Is Nothing Then
                regKey1.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If

        End Try

    End Function

    '残期間表示: ライセンスの残期間をカウントダウン画面で表示する
    Public Sub Lkcheck()
        Try
            ' An exception or a False result falls through to the failure message.
            If sShowCountDownDialog(PROGRAM_ID, "0") Then Exit Sub
        Catch
        End Try
        MsgBox("ライセンスの取得ができませんでした。", vbExclamation, "ＣＡＤ便利ツール")
    End Sub

    'ライセンス返却
    Public Sub Henkyaku()
        Try
            If sLicenseReturn(PROGRAM_ID) Then
                MsgBox("ライセンスを返却しました。", vbInformation, "ＣＡＤ便利ツール")
                Exit Sub
            End If
        Catch
        End Try
        MsgBox("ライセンスの返却ができませんでした。", vbExclamation, "ＣＡＤ便利ツール")
    End Sub

    Private Function NeedShowCountDown(ByVal lastCheckdate As Date) As Boolean
        ' The current time is compared with midnight of the stored day. For a value stored at
        ' 17:00, any time later that day gives 0 days and returns False, while midnight of the
        ' next day gives 1 and returns True.
        Return (CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate.Date).Days > 0
    End Function

End Module
