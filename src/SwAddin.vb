' Loads a SolidWorks add-in. On connect, it refuses to run outside application revisions 30 to 32
' or without a licence. It then adds a continuous 3D conversion menu item and, when no other
' add-in provides them, licence return and remaining-period items under the collection kit menu.
' Registration writes the keys SolidWorks reads to list and auto-load the add-in, taking the
' Description, Title and LoadAtStartup values from the class attribute. Menu callbacks are
' resolved by method name on this instance, so PririmexRH3D, PririmexLkcheck and PririmexLHenkyaku
' must stay public under those names. The flag g_AddinMenuSW, set in ConnectToSW, tells
' DisconnectFromSW whether this add-in added the licence items.
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished
Imports System
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

<SwAddinAttribute(Description:="SWRH3D description", Title:="EvreTec", LoadAtStartup:=True), ComVisible(True), Guid("17884C1F-6AF5-449f-A593-6129FC34E248")>
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    ''' <summary>
    ''' Application object received in ConnectToSW; every menu, callback and document-walk call
    ''' below goes through it.
    ''' </summary>
    Dim WithEvents iSwApp As SldWorks
    Dim iCmdMgr As ICommandManager
    ''' <summary>
    ''' Cookie from SolidWorks; every AddMenuItem3 call passes it so the items are tied to this
    ''' add-in.
    ''' </summary>
    Dim addinID As Integer
    ''' <summary>
    ''' Documents already handled by the event code; it is created in AttachSWEvents, so that must
    ''' run before any lookup in it.
    ''' </summary>
    Dim openDocs As Hashtable
    Dim SwEventPtr As SldWorks

#Region "Public Properties"

    Public ReadOnly Property SwApp() As SldWorks
        Get
            Return iSwApp
        End Get
    End Property

    Public ReadOnly Property CmdMgr() As ICommandManager
        Get
            Return iCmdMgr
        End Get
    End Property

#End Region

#Region " SolidWorks Registration "

	<ComRegisterFunction()>
	Public Shared Sub RegisterFunction(ByVal t As Type)
		Dim key As RegistryKey
		Dim entries As Object()
		Dim att As SwAddinAttribute = Nothing

		' The attribute on this class supplies the Description, Title and LoadAtStartup values
		' written below.
		entries = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))
		If (entries.Length > 0) Then att = entries(0)

		Dim hklm As RegistryKey = Registry.LocalMachine
		Dim hkcu As RegistryKey = Registry.CurrentUser

		Dim skey As String = "SOFTWARE\SolidWorks\Addins\{" + _
							t.GUID.ToString + "}"

		' Machine-wide entry that lists the add-in, holding a default value of 0 plus the
		' description and title.
		key = hklm.CreateSubKey(skey)
		key.SetValue(Nothing, 0)
		key.SetValue("Description", att.Description)
		key.SetValue("Title", att.Title)
		key.Close()

		skey = "Software\SolidWorks\AddInsStartup\{" + _
							t.GUID.ToString + "}"
		' Per-user startup entry; its default value stores LoadAtStartup as a DWORD, which decides
		' whether SolidWorks loads the add-in at launch.
		key = hkcu.CreateSubKey(skey)
		key.SetValue(Nothing, att.LoadAtStartup, RegistryValueKind.DWord)
		key.Close()


	End Sub

	<ComUnregisterFunction()> _
	Public Shared Sub UnregisterFunction(ByVal t As Type)

		Dim hklm As RegistryKey = Registry.LocalMachine
		Dim hkcu As RegistryKey = Registry.CurrentUser

		Dim skey As String = "SOFTWARE\SolidWorks\Addins\{" + _
							t.GUID.ToString + "}"
		' Removes the same two keys RegisterFunction created, built from the same class GUID.
		hklm.DeleteSubKey(skey)
		skey = "Software\SolidWorks\AddInsStartup\{" + _
							t.GUID.ToString + "}"
		hkcu.DeleteSubKey(skey)

	End Sub

#End Region


    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW

        iSwApp = CType(ThisSW, SldWorks)
        ' Also stored in the shared swApplication so other modules can reach the application.
        swApplication = CType(ThisSW, SldWorks)
        addinID = Cookie

        Dim BaseDate As Date = "2010/03/01"             '基準日付

        '//////////////////////////////////////////////////////////////////////
        'SWのトレイに表示するメニューを設定
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        'SolidWorksバージョンチェック (2022～2024)
        Dim RevisionText As String = iSwApp.RevisionNumber()
        ' Takes the first two characters of the revision, e.g. "31.2.0" gives 31; only 30 to 32
        ' pass the check below.
        Dim Revision As Double = Val(Left(RevisionText, 2))
        g_SWVer = Revision

        'SW2022～2024以外で起動不能とする
        If Revision < 30 Or Revision > 32 Then
            '未対応バージョンで使用できない旨を表示
            Dim dKey As RegistryKey
            Dim Date_buf As String
            Dim SpanTime As TimeSpan
            ' Value "99" holds the time of the last refusal message, so that quickly repeated
            ' startups do not show it again.
            dKey = Registry.CurrentUser.OpenSubKey( _
             "Software\CKIT\BTKIT0010100SWCK2010", True)
            If Not dKey Is Nothing Then
                '連続起動防止
                Date_buf = dKey.GetValue("99", _
                Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                ' With no stored value the default is the current time, so the span is 0 and the
                ' message is still shown.
                BaseDate = CDate(Date_buf)
                SpanTime = CDate(Format(My.Computer.Clock.LocalTime, _
                    "yyyy'/'MM'/'dd HH':'mm':'ss")) - BaseDate
                ' A refusal 0.5 to 30 seconds after the stored one fails silently; e.g. stored
                ' 10:00:00 and now 10:00:12 gives 12 seconds, so no message appears. Both times
                ' are cut to whole seconds by the format, so any non-zero span is at least one
                ' second.
                If SpanTime.TotalSeconds >= 0.5 And SpanTime.TotalSeconds <= 30 Then
                    dKey.Close()
                    Return False
                End If
            End If

            Dim Msg As String = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr
            ' Revision 33 gets a more specific message; every other unsupported revision gets the
            ' generic one.
            If Revision = 33 Then
                Msg = Msg + "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                Msg = Msg + "未対応バージョンのため、組込を中止します。"
            End If
            MsgBox(Msg, vbExclamation, "ＣＡＤ便利ツール")
            ' Records the refusal time, creating the key when it does not yet exist, so the next
            ' start within 30 seconds stays quiet.
            If Not dKey Is Nothing Then
                dKey.SetValue("99", Format(My.Computer.Clock.LocalTime, _
                    "yyyy'/'MM'/'dd HH':'mm':'ss"))
                dKey.Close()
            Else
                Dim sKey As RegistryKey
                sKey = Registry.CurrentUser.CreateSubKey( _
                    "Software\CKIT\BTKIT0010100SWCK2010")
                sKey.SetValue("99", Format(My.Computer.Clock.LocalTime, _
                    "yyyy'/'MM'/'dd HH':'mm':'ss"))
                sKey.Close()
            End If
            Return False
        End If

        'ライセンスファイル存在チェック
        If Not MTimeCheck.LicCheck(True) Then Return False

        ' The same utility item is added for no document, assemblies and parts so it is reachable
        ' in each state; it sits at position 0 and calls PririmexRH3D on this instance.
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, _
                            "連続変換３Ｄ@ﾕｰﾃｨﾘﾃｨ", 0, _
                            "PririmexRH3D", "", _
                            "連続変換３Ｄ", "")
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocASSEMBLY, addinID, _
                            "連続変換３Ｄ@ﾕｰﾃｨﾘﾃｨ", 0, _
                            "PririmexRH3D", "", _
                            "連続変換３Ｄ", "")
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocPART, addinID, _
                            "連続変換３Ｄ@ﾕｰﾃｨﾘﾃｨ", 0, _
                            "PririmexRH3D", "", _
                            "連続変換３Ｄ", "")

        'ツール表示内容の権辻庵報（大文字小文字まで区別）更新
        Dim dkey1 As RegistryKey = _
              Registry.CurrentUser.OpenSubKey( _
            "Software\CKIT\BTKIT0010100SWCK2010", True)
        Dim rs As String = _
            dkey1.GetValue("11", "")
        ' Value "11" is written as "連続変換３Ｄ,<add-in folder>\EvreTec.dll" and rewritten only when it
        ' differs.
        If rs <> "連続変換３Ｄ," & My.Application.Info.DirectoryPath & "\EvreTec.dll" Then
            dkey1.SetValue( _
                "11", "連続変換３Ｄ," & My.Application.Info.DirectoryPath & _
                "\EvreTec.dll")
        End If

        'コレクションキットメニューの存在チェック ライセンス返却メニューの存在チェック
        g_AddinMenuSW = 1
        ' Looks for an existing licence return item under the collection kit menu; if one is
        ' found, another add-in provides it and the flag drops to 0 so the items are not added
        ' twice.
        Dim menuCount As Integer = iSwApp.Frame().GetSubMenuCount(swDocumentTypes_e.swDocNONE, "ｺﾚｸｼｮﾝｷｯﾄ")
        'MenuCountが０の場合、スルーして下の処理を続行する
        If menuCount > 0 Then
            Dim subMenus As Object = iSwApp.Frame().GetSubMenus(swDocumentTypes_e.swDocNONE, "ｺﾚｸｼｮﾝｷｯﾄ")
            For xx As Integer = 0 To menuCount - 1
                If subMenus(xx) = "ライセンス返却" Then
                    g_AddinMenuSW = 0
                    Exit For
                End If
            Next
        End If

        '基本キットにあったライセンス返却メニューをコレクションキットにコピーする
        '$$$$$$ライセンス返却メニューは必ず１つしかないもの！$$$$$$
        'ライセンス返却メニューなし　、　ライセンス返却メニュの属するアドインがない場合メニューを表示する
        If g_AddinMenuSW = 1 Then
            ' Value "06" is the companion kit folder. The licence items are added only when it is
            ' empty or PririmexSWCKit.dll is not in it.
            Dim rs1 As String = dkey1.GetValue("06", "")
            ' Both adding branches put the same two items at the end of the menu (position -1),
            ' calling PririmexLHenkyaku and PririmexLkcheck on this instance; in the remaining
            ' case the flag drops to 0 and nothing is added.
            If rs1 = "" Then
                '2010/04/17 再現対応 ut003 begin
                iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "ライセンス返却@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexLHenkyaku", "", "コレクションキットツール", "")
                iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "残期間表示@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexLkcheck", "", "コレクションキットツール", "")
            ElseIf Dir(rs1 & "\PririmexSWCKit.dll") = "" Then
                '2010/04/17 再現対応 ut003 end
                iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "ライセンス返却@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexLHenkyaku", "", "コレクションキットツール", "")
                iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "残期間表示@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexLkcheck", "", "コレクションキットツール", "")
            Else
                ' 2010/04/01 ut003予備対応 2010/03/10 begin
                g_AddinMenuSW = 0
                ' 2010/04/01 ut003予備対応 2010/03/10 end
            End If
        End If
        dkey1.Close()

        Return True

    End Function


    ''' <summary>
    ''' Removes the utility item from all three document-type menus it was added to in ConnectToSW,
    ''' then removes the licence items only if this add-in added them.
    ''' </summary>
    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW

        'メニュー削除
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "連続変換３Ｄ@ﾕｰﾃｨﾘﾃｨ", "")
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocASSEMBLY, "連続変換３Ｄ@ﾕｰﾃｨﾘﾃｨ", "")
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocPART, "連続変換３Ｄ@ﾕｰﾃｨﾘﾃｨ", "")

        'ライセンス返却機能削除
        ' 2010/03/10 ut003予備対応 2010/03/10 begin
        If g_AddinMenuSW = 1 Then
            Dim dKey As RegistryKey
            Dim rs1 As String
            ' The companion folder is read again; if the companion DLL is now present, the licence
            ' items are left in the menu and only the flag is cleared.
            dKey = Registry.CurrentUser.OpenSubKey( _
                "Software\CKIT\BTKIT0010100SWCK2010", True)
            rs1 = dKey.GetValue("06", "")
            dKey.Close()
            If rs1 <> "" Then
                If Dir(rs1 & "\PririmexSWCKit.dll") <> "" Then
                    g_AddinMenuSW = 0
                    Return True
                End If
            End If
            ' 2010/03/10 ut003予備対応 2010/03/10 end
            iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "ライセンス返却@ｺﾚｸｼｮﾝｷｯﾄ", "")	'2010/04/18 再現対応
            iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "残期間表示@ｺﾚｸｼｮﾝｷｯﾄ", "")	'2010/04/18 再現対応
        End If
        Return True
    End Function

    ''' <summary>
    ''' Menu callback that checks the licence with False (ConnectToSW passes True), then opens the
    ''' conversion form modally.
    ''' </summary>
    Public Sub PririmexRH3D()

        ' 2010/02/24 ライセンスチェック追加 2010/02/24 begin
        If MTimeCheck.LicCheck(False) = False Then
            ' 2010/02/24 ライセンスチェック追加 2010/02/24 begin
            MsgBox("ライセンスの取得ができないため実行できません。", vbExclamation, "ＣＡＤ便利ツール")
            ' 2010/02/24 ライセンスチェック追加 2010/02/24 begin
        Else
            g_LoadSW1 = False
            ' 2010/02/24 ライセンスチェック追加 2010/02/24 end

            ConvertFile.Frm_Main.Height = GetIniInfo.g_Height
            ' The form is sized from the values held by GetIniInfo, and its list is emptied and
            ' left unsorted, so each opening starts with no rows.
            ConvertFile.Frm_Main.Width = GetIniInfo.g_Width
            ConvertFile.Frm_Main.ListView1.Items.Clear()
            ConvertFile.Frm_Main.ListView1.Sorting = System.Windows.Forms.SortOrder.None
            ConvertFile.Frm_Main.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Callbacks for the remaining-period and licence return items, delegating to Lkcheck and
    ''' Henkyaku.
    ''' </summary>
    Public Sub PririmexLkcheck()
        Lkcheck()
    End Sub

    Public Sub PririmexLHenkyaku()
        Henkyaku()
    End Sub

    ''' <summary>
    ''' Attaches the application events first, then walks the open documents with GetFirstDocument
    ''' and GetNext, passing each one not yet in openDocs to AttachModelDocEventHandler.
    ''' </summary>
    Sub AttachEventHandlers()

        AttachSWEvents()

        'Listen for events on all currently open docs
        Dim swModel As ModelDoc2
        swModel = iSwApp.GetFirstDocument()

        While Not swModel Is Nothing

            If Not openDocs.Contains(swModel) Then
                AttachModelDocEventHandler(swModel)
            End If

            swModel = swModel.GetNext()

        End While

    End Sub

    Sub AttachSWEvents()

        ' Handlers are added on SwEventPtr, which refers to the same application object as iSwApp;
        ' openDocs is recreated here, so calling this again forgets earlier entries.
        SwEventPtr = iSwApp
        openDocs = New Hashtable
        AddHandler SwEventPtr.ActiveDocChangeNotify, AddressOf Me.SldWorks_ActiveDocChangeNotify
        AddHandler SwEventPtr.DocumentLoadNotify, AddressOf Me.SldWorks_DocumentLoadNotify
        AddHandler SwEventPtr.FileNewNotify2, AddressOf Me.SldWorks_FileNewNotify2

    End Sub

    Function AttachModelDocEventHandler(ByVal modDoc As ModelDoc2) As Boolean


    End Function

    Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)

    End Sub

    Function SldWorks_ActiveDocChangeNotify() As Integer


    End Function

    ''' <summary>
    ''' Matches loaded documents by title, not path, so any open document with that title that is
    ''' not in openDocs is passed on.
    ''' </summary>
    Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer

        Dim swModel As ModelDoc2
        swModel = iSwApp.GetFirstDocument()

        While Not swModel Is Nothing

            If swModel.GetTitle() = docTitle AndAlso Not openDocs.Contains(swModel) Then
                AttachModelDocEventHandler(swModel)
            End If

            swModel = swModel.GetNext()

        End While

    End Function

    Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer

    End Function

    'Sample macro to create a cube -- for new documents
    Sub CreateCube()

        Dim swModel As ModelDoc2
        Dim swFeatMgr As FeatureManager


        Dim partTemplate As String

        ' Creates a new part from the user's default part template, then sketches a rectangle from
        ' the origin to 0.1, 0.1 in metres.
        partTemplate = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)
        swModel = iSwApp.NewDocument(partTemplate, 9, 0, 0)

        swModel.InsertSketch2(True)

        swModel.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)

        swFeatMgr = swModel.FeatureManager
        ' Extruding that rectangle to a first-direction depth of 0.1 m turns it into a 0.1 m cube.
        swFeatMgr.FeatureExtrusion(True, _
                                    False, _
                                    False, _
                                    0, _
                                    0, _
                                    0.1, _
                                    0, _
                                    False, _
                                    False, _
                                    False, _
                                    False, _
                                    0, _
                                    0, _
                                    False, _
                                    False, _
                                    False, _
                                    False, _
                                    True, _
                                    False, _
                                    False)

    End Sub

End Class

''' <summary>
''' Read by RegisterFunction through GetCustomAttributes; the defaults give an empty description and
''' title and no startup loading.
''' </summary>
<AttributeUsage(AttributeTargets.Class)>
Friend Class SwAddinAttribute
	Inherits Attribute
	Public Description As String = ""
	Public Title As String = ""
	Public LoadAtStartup As Boolean = False

    Public Sub New()

    End Sub

    Public Sub Reserved()

    End Sub
End Class
