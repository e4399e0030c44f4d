Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports EvreTec

''' <summary>The add-in as the CAD application loads, calls and unloads it.</summary>
<TestFixture>
Public Class AddinTests
    ''' <summary>
    ''' Value "99" under this key is the guard that keeps a repeated refusal silent:
    ''' ClearRepeatGuard deletes it, and LoadRefuses... expects it after a refusal. Value "06" names
    ''' the kit folder that UnloadRemoves... points at a temporary directory.
    ''' </summary>
    Const KitKey As String = "Software\CKIT\BTKIT0010100SWCK2010"
    Const AddinGuid As String = "{17884c1f-6af5-449f-a593-6129fc34e248}"

    <SetUp>
    Public Sub ClearRepeatGuard()
        ' DeleteValue with False does nothing when "99" is absent. Without this step, a guard left
        ' by an earlier test would silence the first refusal and break the dialog count. Seen is
        ' cleared so that each test's dialog indexes start at 0.
        Registry.CurrentUser.CreateSubKey(KitKey).DeleteValue("99", False)
        Dialogs.Seen.Clear()
    End Sub

    <Test>
    Public Sub RegisterWritesBothKeysAndUnregisterRemovesThem()
        EvreTec.SwAddin.RegisterFunction(GetType(EvreTec.SwAddin))
        Dim machine As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\Addins\" & AddinGuid)
        Assert.AreEqual(0, machine.GetValue(Nothing))
        Assert.AreEqual("SWRH3D description", machine.GetValue("Description"))
        Assert.AreEqual("EvreTec", machine.GetValue("Title"))
        Assert.AreEqual(1, Registry.CurrentUser.OpenSubKey("Software\SolidWorks\AddInsStartup\" & AddinGuid).GetValue(Nothing))

        EvreTec.SwAddin.UnregisterFunction(GetType(EvreTec.SwAddin))
        Assert.IsNull(Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\Addins\" & AddinGuid))
        Assert.IsNull(Registry.CurrentUser.OpenSubKey("Software\SolidWorks\AddInsStartup\" & AddinGuid))
    End Sub

    ''' <summary>
    ''' One revision lies below and one above the supported ones. Only the higher one gets a message
    ''' that begins with a product year, as "33.1.0" giving "SolidWorks2025" shows.
    ''' </summary>
    <TestCase("29.0.0", "未対応バージョンのため、組込を中止します。")>
    <TestCase("33.1.0", "SolidWorks2025は、未対応バージョンのため、組込を中止します。")>
    Public Sub LoadRefusesOtherRevisionsOnceWithinThirtySeconds(ByVal revision As String, ByVal message As String)
        Dim addin As New EvreTec.SwAddin
        Dialogs.Answer(Dialogs.Press("OK"))
        Assert.IsFalse(addin.ConnectToSW(New SldWorks(revision), 1))
        Assert.AreEqual(1, Dialogs.Seen.Count)
        StringAssert.EndsWith(message, Dialogs.Seen(0))
        Assert.IsNotNull(Registry.CurrentUser.OpenSubKey(KitKey).GetValue("99"))

        ' Within 30 seconds the same refusal is silent.
        Threading.Thread.Sleep(1100)
        Assert.IsFalse(addin.ConnectToSW(New SldWorks(revision), 1))
        Assert.AreEqual(1, Dialogs.Seen.Count)
    End Sub

    <Test>
    Public Sub LoadStopsAtTheLicenceCheck()
        Dim app As New SldWorks("31.0.0")
        ' The load fails, yet the application and the version are already stored, so they are set
        ' before the licence check. "31.0.0" gives g_SWVer 31, and no menu item is added.
        Assert.IsFalse(New EvreTec.SwAddin().ConnectToSW(app, 1))
        Assert.AreSame(app, ConvertFile.swApplication)
        Assert.AreEqual(31, ConvertFile.g_SWVer)
        Assert.AreEqual(0, app.MenuItems.Count)
    End Sub

    <Test>
    Public Sub MenuCommandsWithTheLicenceRefusedOnlyTellTheUser()
        Dim addin As New EvreTec.SwAddin
        ' One OK for each of the three licence messages, used in call order. The last assertion
        ' checks that no command opened the main window.
        Dialogs.Answer(Dialogs.Press("OK"), Dialogs.Press("OK"), Dialogs.Press("OK"))
        addin.PririmexRH3D()
        addin.PririmexLkcheck()
        addin.PririmexLHenkyaku()
        StringAssert.EndsWith("ライセンスの取得ができないため実行できません。", Dialogs.Seen(0))
        StringAssert.EndsWith("ライセンスの取得ができませんでした。", Dialogs.Seen(1))
        StringAssert.EndsWith("ライセンスの返却ができませんでした。", Dialogs.Seen(2))
        Assert.IsFalse(Application.OpenForms.OfType(Of Frm_初期画面)().Any())
    End Sub

    ''' <summary>The items that a load past the licence check adds, added here in its place.</summary>
    Private Shared Sub AddLoadedMenus(ByVal app As SldWorks)
        ' One 連続変換３Ｄ item for each of document types 0, 2 and 1, and the two kit items only for
        ' type 0: five items in all. Their callbacks are the SwAddin method names.
        For Each docType As Integer In {0, 2, 1}
            app.AddMenuItem3(docType, 1, "連続変換３Ｄ@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexRH3D", "", "連続変換３Ｄ", "")
        Next
        app.AddMenuItem3(0, 1, "ライセンス返却@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexLHenkyaku", "", "コレクションキットツール", "")
        app.AddMenuItem3(0, 1, "残期間表示@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexLkcheck", "", "コレクションキットツール", "")
    End Sub

    <TestCase(False, 0)>
    <TestCase(True, 2)>
    Public Sub UnloadRemovesItsMenusAndLeavesTheKitsWhenItsDllIsThere(ByVal kitPresent As Boolean, ByVal left As Integer)
        Dim kit As String = Path.Combine(Path.GetTempPath(), "evretec-kit")
        Directory.CreateDirectory(kit)
        ' Deleting first keeps a DLL from an earlier True run from turning the False case into a
        ' kit-present one. File.Delete does not throw when the file is missing.
        File.Delete(Path.Combine(kit, "PririmexSWCKit.dll"))
        If kitPresent Then File.WriteAllText(Path.Combine(kit, "PririmexSWCKit.dll"), "")
        Registry.CurrentUser.CreateSubKey(KitKey).SetValue("06", kit)
        Dim app As New SldWorks("31.0.0")
        Dim addin As New EvreTec.SwAddin
        addin.ConnectToSW(app, 1)
        AddLoadedMenus(app)
        ConvertFile.g_AddinMenuSW = 1

        Assert.IsTrue(addin.DisconnectFromSW())
        Assert.AreEqual(left, app.MenuItems.Count)
        Assert.IsFalse(app.MenuItems.Any(Function(m) m.Item = "連続変換３Ｄ"))
        ' Removes the "06" value again, so later tests do not see this temporary kit folder.
        Registry.CurrentUser.OpenSubKey(KitKey, True).DeleteValue("06")
    End Sub

    <Test>
    Public Sub DocumentEventsReachTheAddin()
        Dim part As String = Path.GetTempFileName()
        Dim app As New SldWorks("31.0.0")
        Dim addin As New EvreTec.SwAddin
        addin.ConnectToSW(app, 1)
        app.NewDocument("Part.prtdot", 9, 0, 0)
        addin.AttachEventHandlers()

        For Each name In {"ActiveDocChangeNotifyEvent", "DocumentLoadNotifyEvent", "FileNewNotify2Event"}
            ' A Visual Basic event keeps its handlers in a hidden field named after the event plus
            ' "Event", read here by reflection. Single() fails if AttachEventHandlers subscribed a
            ' handler more than once or not at all.
            Dim handlers = CType(GetType(SldWorks).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app), [Delegate])
            Assert.AreSame(addin, handlers.GetInvocationList().Single().Target, name)
        Next
        ' Opening and then activating the file raises DocumentLoadNotify and ActiveDocChangeNotify
        ' through the add-in's handlers. The test passes only if they do not throw. The literal 0
        ' arguments stand for the ByRef error and warning outputs.
        Assert.IsNotNull(app.OpenDoc6(part, 1, 1, "", 0, 0))
        Assert.IsNotNull(app.ActivateDoc2(part, True, 0))
        File.Delete(part)
    End Sub

    <Test>
    Public Sub CreateCubeExtrudesATenthOfAMetreSquare()
        Dim app As New SldWorks("31.0.0")
        Dim addin As New EvreTec.SwAddin
        addin.ConnectToSW(app, 1)
        addin.CreateCube()
        ' The History entries come from the stub. A corner at (0.1, 0.1) and a depth of 0.1 make a
        ' cube of side 0.1, a tenth of a metre. Single() also proves that CreateCube opened
        ' exactly one document.
        CollectionAssert.AreEqual({"NewDocument Part.prtdot", "InsertSketch2", "SketchRectangle (0,0,0) (0.1,0.1,0.1)", "FeatureExtrusion 0.1"}, app.Documents.Single().History)
    End Sub
End Class
