Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32


Module GetIniInfo
    ''声明API函数；另类进行中文转码的办法

    '从INI文件中取得一个字符串,garINISection为ini文件中的段名称;garINIKey为INI_Set段中的键名称;
    '函数最后一个参数为Ini文件的绝对路径名.
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    '写入INI文件
    '入力だけの文字列は LPStr で渡す（Mono は ByVal String を書き戻し、日本語でエラーになるため。ShellExecute も同じ）
    Public Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" _
        (ByVal hWnd As Integer, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpFile As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, _
            ByVal nShowCmd As Integer _
        ) As Integer
    ''' <summary>
    ''' Only the file name is held here; g_INIFile_P holds the full path that the login read and
    ''' write routines pass for every key.
    ''' </summary>
    Public Const INI_FileName As String = "SetDefault.ini"
    ''' <summary>
    ''' Constants ending in _Section are section names, and the constants after each one are key
    ''' names inside that section.
    ''' </summary>
    Public Const INI_SaveFol_Section As String = "SetSave"
    Public Const INI_SaveFol_Path As String = "SavePath"
    Public Const INI_TempFol_Path As String = "TempPath"
    Public Const INI_SaveCheck As String = "SaveCheck"

    Public Const INI_CvFile_Section As String = "ConvFile"
    Public Const INI_CvFile_Path As String = "FileFol"

    Public Const INI_SetList_Section As String = "SetList"
    Public Const INI_SetList_Path As String = "ListPath"

    Public Const INI_CvOp_Section As String = "Option"
    Public Const INI_CvOp_Format3D As String = "Format3D"
    'eDrawの設定
    Public Const INI_CvOp4_Opt1 As String = "EDrawOpt1"
    Public Const INI_CvOp4_Opt2 As String = "EDrawOpt2"
    Public Const INI_CvOp4_Opt3 As String = "EDrawOpt3"
    Public Const INI_CvOp4_Opt4 As String = "EDrawOpt4"
    Public Const INI_CvOp4_Opt5 As String = "EDrawOpt5"
    Public Const INI_CvOp4_Chk1 As String = "EDrawCHK1"
    Public Const INI_CvOp4_Chk2 As String = "EDrawCHK2"
    'IGESの設定
    Public Const INI_CvOp31_Chk1 As String = "IGESChk1"
    Public Const INI_CvOp31_Chk2 As String = "IGESChk2"
    Public Const INI_CvOp31_Chk3 As String = "IGESChk3"
    Public Const INI_CvOp31_Chk4 As String = "IGESChk4"
    Public Const INI_CvOp31_Chk5 As String = "IGESChk5"
    Public Const INI_CvOp31_Chk6 As String = "IGESChk6"
    Public Const INI_CvOp31_Chk7 As String = "IGESChk7"
    Public Const INI_CvOp31_Chk8 As String = "IGESChk8"
    Public Const INI_CvOp31_Cmb1 As String = "IGESCmb1"
    Public Const INI_CvOp31_Cmb2 As String = "IGESCmb2"
    Public Const INI_CvOp31_Cmb3 As String = "IGESCmb3"
    'PARASOLIDの設定
    Public Const INI_CvOp33_PARAVER As String = "PARAVER"
    Public Const INI_CvOp33_PARAC As String = "PARAC"
    'STEPの設定
    Public Const INI_CvOp34_STEPVER As String = "STEPVER"
    Public Const INI_CvOp34_STEPF As String = "STEPF"
    Public Const INI_CvOp34_STEPC As String = "STEPC"
    Public Const INI_CvOp34_STEPC1 As String = "STEPC1"
    Public Const INI_CvOp34_STEPC2 As String = "STEPC2"
    Public Const INI_CvOp34_STEPC3 As String = "STEPC3"
    Public Const INI_CvOp34_STEPC4 As String = "STEPC4"

    ''' <summary>
    ''' Set this before calling fncLoginReadINI or fncLoginWriteINI, since both use it as the target
    ''' file for each key.
    ''' </summary>
    Public g_INIFile_P As String
    Public g_TempFol As String

    'PDMWorksID
    Public g_strPDMWID As String
    Public g_strPDMWPW As String
    Public g_strPDMWHost As String
    '表示(1)非表示(0):画面
    Public g_SHOW As Boolean
    ''ウインドップサイーズ

    Public g_Width As Integer
    Public g_Height As Integer

    Public Const LogFileN As String = "連続変換.log"
    '从INI文件中取得一个字符串,garINISection为ini文件中的段名称;garINIKey为INI_Set段中的键名称;
    '函数最后一个参数为Ini文件的绝对路径名.
    Public Function GetIniString(ByVal garSection As String, _
                            ByVal garKey As String, _
                            ByVal garFileName As String) As String
        Dim strBuffer As String
        Dim lResult As Integer
        ' The buffer starts as 512 nulls, so whatever the call copies in is always followed by at
        ' least one null terminator.
        strBuffer = New String(Chr(0), 512)

        Dim wRtn As String = ""
        ' With an empty default, a missing section, key or file leaves a null at the start of the
        ' buffer, and the function then returns an empty string.
        lResult = GetPrivateProfileString(garSection, garKey, wRtn, strBuffer, 512, garFileName)
        ' Keeps the text up to the first null: for a stored value C:\Data the call fills 7
        ' characters, InStr finds the null at 8, and Left takes 7.
        GetIniString = Microsoft.VisualBasic.Left(strBuffer, InStr(strBuffer, Chr(0)) - 1)

    End Function
    '将一个变量写入INI文件
    Public Function WriteValueString(ByVal garSection As String, _
                                  ByRef garKey As String, _
                                  ByVal garValue As String, _
                                  ByVal garFileName As String) As Integer

        ' Returns the Win32 result, which is nonzero on success and zero on failure; passing
        ' Nothing as the value marshals a null string, which makes the API delete the key.
        WriteValueString = WritePrivateProfileString(garSection, garKey, _
                    garValue, garFileName)

    End Function
    'ログインの設定を読む
    Public Sub fncLoginReadINI()
        ' All three login values come from the LogIn section, and any missing key reads as an
        ' empty string.
        g_strPDMWID = GetIniString("LogIn", "User", g_INIFile_P)
        g_strPDMWPW = GetIniString("LogIn", "Password", g_INIFile_P)
        ' The password is kept encrypted for the user; a value kept before that is read as it is.
        Try
            ' The stored text is decoded from Base64 and then unprotected for the current Windows
            ' user. If it is not valid Base64, or it cannot be unprotected (for example, because
            ' another user protected it), the exception is swallowed and the raw text read above
            ' stays in g_strPDMWPW.
            g_strPDMWPW = System.Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(g_strPDMWPW), Nothing, DataProtectionScope.CurrentUser))
        Catch
        End Try
        g_strPDMWHost = GetIniString("LogIn", "Host", g_INIFile_P)

    End Sub
    'ログインの設定を書き込みす
    Public Sub fncLoginWriteINI()
        ' These writes use the same section and keys that fncLoginReadINI reads, so a write
        ' followed by a read gives back the same values.
        WritePrivateProfileString("LogIn", "User", g_strPDMWID, g_INIFile_P)
        ' The password is turned into UTF-8 bytes, protected with CurrentUser scope, and then
        ' Base64-encoded so it fits in an INI string; the read path undoes these steps in reverse
        ' order.
        WritePrivateProfileString("LogIn", "Password", Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(g_strPDMWPW), Nothing, DataProtectionScope.CurrentUser)), g_INIFile_P)
        WritePrivateProfileString("LogIn", "Host", g_strPDMWHost, g_INIFile_P)
    End Sub
End Module
