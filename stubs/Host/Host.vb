' The host example: does the CAD application's part, and no more. From the folder of EvreTec.dll it
' loads the add-in, creates its SwAddin class and connects it to the CAD stand-in of the revision
' given (say 31.0.0). When the add-in loads, it lists the menu items added, runs the callback named
' (as a click on its menu item would) and disconnects. With "register" or "unregister" it does the
' registering tool's part instead.
'   EvreTecHost REVISION [CALLBACK]  |  EvreTecHost register  |  EvreTecHost unregister
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.sldworks

Module Host

    Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then
            Console.WriteLine("usage: EvreTecHost REVISION [CALLBACK] | register | unregister")
            Return 2
        End If
        Dim addin As Assembly = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EvreTec.dll"))
        Dim addinType As Type = Array.Find(addin.GetTypes(), Function(t) GetType(SolidWorks.Interop.swpublished.SwAddin).IsAssignableFrom(t))

        If args(0) = "register" OrElse args(0) = "unregister" Then
            Dim wanted As Type = If(args(0) = "register", GetType(ComRegisterFunctionAttribute), GetType(ComUnregisterFunctionAttribute))
            Dim method As MethodInfo = Array.Find(addinType.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static), Function(m) m.IsDefined(wanted, False))
            method.Invoke(Nothing, New Object() {addinType})
            Console.WriteLine(args(0) & "ed {" & addinType.GUID.ToString() & "}")
            Return 0
        End If

        Dim app As New SldWorks(args(0))
        Dim instance As SolidWorks.Interop.swpublished.SwAddin = Activator.CreateInstance(addinType)
        If Not instance.ConnectToSW(app, 1) Then
            Console.WriteLine("EvreTec did not load into revision " & args(0) & ".")
            Return 0
        End If
        For Each item As MenuItem In app.MenuItems
            Console.WriteLine("menu " & item.DocumentType & ": " & item.Menu & " > " & item.Item & " (" & item.Callback & ")")
        Next
        If args.Length > 1 Then CallByName(app.AddinCallbackObject, args(1), CallType.Method)
        instance.DisconnectFromSW()
        Console.WriteLine("EvreTec unloaded; menu items left: " & app.MenuItems.Count)
        Return 0
    End Function

End Module
