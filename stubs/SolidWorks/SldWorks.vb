' Plain stand-in for the CAD application (SolidWorks) that loads EvreTec: not the real program.
' It holds only the types and members that the add-in calls, acting on real files: documents are
' opened from disk and a save-as writes a small text naming the source, the format and the export
' preferences in force.
Imports System.IO

Namespace SolidWorks.Interop.swconst

    Public Enum swDocumentTypes_e
        swDocNONE = 0
        swDocPART = 1
        swDocASSEMBLY = 2
    End Enum

    Public Enum swUserPreferenceStringValue_e
        swDefaultTemplatePart = 1
    End Enum

    ' The schema values are the version times ten.
    Public Enum swParasolidOutputVersion_e
        swParasolidOutputSchema_8_0 = 80
        swParasolidOutputSchema_9_0 = 90
        swParasolidOutputSchema_9_1 = 91
        swParasolidOutputSchema_10_0 = 100
        swParasolidOutputSchema_11_0 = 110
        swParasolidOutputSchema_11_1 = 111
        swParasolidOutputSchema_12_0 = 120
        swParasolidOutputSchema_12_1 = 121
        swParasolidOutputSchema_13_0 = 130
        swParasolidOutputSchema_14_0 = 140
        swParasolidOutputSchema_15_0 = 150
        swParasolidOutputSchema_15_1 = 151
        swParasolidOutputSchema_16_0 = 160
        swParasolidOutputSchema_16_1 = 161
        swParasolidOutputSchema_17_1 = 171
        swParasolidOutputSchema_18_0 = 180
        swParasolidOutputSchema_19_1 = 191
        swParasolidOutputSchema_20_0 = 200
        swParasolidOutputSchema_21_0 = 210
        swParasolidOutputSchema_22_0 = 220
        swParasolidOutputSchema_23_0 = 230
        swParasolidOutputSchema_24_0 = 240
        swParasolidOutputSchema_25_0 = 250
        swParasolidOutputSchema_26_0 = 260
        swParasolidOutputSchema_27_0 = 270
    End Enum

End Namespace

Namespace SolidWorks.Interop.swpublished

    Public Interface SwAddin
        Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean
        Function DisconnectFromSW() As Boolean
    End Interface

End Namespace

Namespace SolidWorks.Interop.sldworks

    Public Interface ICommandManager
    End Interface

    ' A Visual Basic event has no return value, so the add-in's handlers' Integer results are dropped.
    Public Delegate Sub DSldWorksEvents_ActiveDocChangeNotifyEventHandler()
    Public Delegate Sub DSldWorksEvents_DocumentLoadNotifyEventHandler(ByVal docTitle As String, ByVal docPath As String)
    Public Delegate Sub DSldWorksEvents_FileNewNotify2EventHandler(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String)

    ''' <summary>A menu item as AddMenuItem3 was given it: "item@menu" for a document type.</summary>
    Public Class MenuItem
        Public DocumentType As Integer
        Public Item As String
        Public Menu As String
        Public Callback As String
    End Class

    Public Class SldWorks
        Public Event ActiveDocChangeNotify As DSldWorksEvents_ActiveDocChangeNotifyEventHandler
        Public Event DocumentLoadNotify As DSldWorksEvents_DocumentLoadNotifyEventHandler
        Public Event FileNewNotify2 As DSldWorksEvents_FileNewNotify2EventHandler

        Private ReadOnly m_Revision As String
        Private ReadOnly m_Frame As Frame
        Private ReadOnly m_Integers As New SortedDictionary(Of Integer, Integer)
        Private ReadOnly m_Toggles As New SortedDictionary(Of Integer, Boolean)
        Private ReadOnly m_Strings As New Dictionary(Of Integer, String)
        Private m_WorkingDirectory As String = Directory.GetCurrentDirectory()
        Private m_NewCount As Integer

        ''' <summary>The menu items added and not removed, in the order they were added.</summary>
        Public ReadOnly MenuItems As New List(Of MenuItem)
        ''' <summary>Open documents, in the order they were opened.</summary>
        Public ReadOnly Documents As New List(Of ModelDoc2)
        ''' <summary>The object whose methods the menu items call by name.</summary>
        Public AddinCallbackObject As Object
        Public Visible As Boolean
        Public UserControl As Boolean

        Public Sub New(ByVal revision As String)
            m_Revision = revision
            m_Frame = New Frame(Me)
            m_Strings(swconst.swUserPreferenceStringValue_e.swDefaultTemplatePart) = "Part.prtdot"
        End Sub

        Public Function RevisionNumber() As String
            Return m_Revision
        End Function

        Public Function SetAddinCallbackInfo(ByVal ModuleHandle As Integer, ByVal AddinCallbacks As Object, ByVal Cookie As Integer) As Boolean
            AddinCallbackObject = AddinCallbacks
            Return True
        End Function

        ''' <summary>
        ''' Cookie, Position, the enable method, the hint and the bitmap are ignored, and the item
        ''' is only appended to MenuItems. SolidWorks places the item at Position in the menu.
        ''' </summary>
        Public Function AddMenuItem3(ByVal DocumentType As Integer, ByVal Cookie As Integer, ByVal MenuItem As String, ByVal Position As Integer, ByVal MenuCallback As String, ByVal MenuEnableMethod As String, ByVal HintString As String, ByVal BitmapFileName As String) As Integer
            Dim parts As String() = MenuItem.Split("@"c)
            MenuItems.Add(New MenuItem With {.DocumentType = DocumentType, .Item = parts(0), .Menu = If(parts.Length > 1, parts(1), ""), .Callback = MenuCallback})
            Return MenuItems.Count
        End Function

        Public Function RemoveMenu(ByVal DocType As Integer, ByVal MenuItemString As String, ByVal CallbackFcnAndModule As String) As Boolean
            Dim found As MenuItem = MenuItems.Find(Function(m) m.DocumentType = DocType AndAlso m.Item & "@" & m.Menu = MenuItemString)
            Return found IsNot Nothing AndAlso MenuItems.Remove(found)
        End Function

        Public Function Frame() As Frame
            Return m_Frame
        End Function

        Public Function GetFirstDocument() As Object
            Return If(Documents.Count > 0, Documents(0), Nothing)
        End Function

        Public Function GetUserPreferenceStringValue(ByVal UserPreferenceValue As Integer) As String
            Return If(m_Strings.ContainsKey(UserPreferenceValue), m_Strings(UserPreferenceValue), "")
        End Function

        Public Function SetUserPreferenceIntegerValue(ByVal UserPreferenceValue As Integer, ByVal Value As Integer) As Boolean
            m_Integers(UserPreferenceValue) = Value
            Return True
        End Function

        Public Sub SetUserPreferenceToggle(ByVal UserPreferenceValue As Integer, ByVal OnFlag As Boolean)
            m_Toggles(UserPreferenceValue) = OnFlag
        End Sub

        Public Function GetCurrentWorkingDirectory() As String
            Return m_WorkingDirectory
        End Function

        Public Function SetCurrentWorkingDirectory(ByVal CurrentWorkingDirectory As String) As Boolean
            m_WorkingDirectory = CurrentWorkingDirectory
            Return True
        End Function

        ''' <summary>Nothing when the file cannot be read; otherwise its (here empty) history.</summary>
        Public Function VersionHistory(ByVal FileName As String) As Object
            ' Only checks that the file can be opened for reading and gives an empty list.
            ' SolidWorks returns the versions the file was saved in.
            Try
                File.OpenRead(FileName).Dispose()
                Return New String() {}
            Catch
                Return Nothing
            End Try
        End Function

        Public Function NewDocument(ByVal TemplateName As String, ByVal PaperSize As Integer, ByVal Width As Double, ByVal Height As Double) As Object
            If TemplateName = "" Then Return Nothing
            m_NewCount += 1
            Dim docType As Integer = If(TemplateName.ToLower().EndsWith(".asmdot"), 2, 1)
            Dim doc As New ModelDoc2(Me, If(docType = 1, "Part", "Assem") & m_NewCount, "", docType)
            doc.History.Add("NewDocument " & TemplateName)
            Documents.Add(doc)
            RaiseEvent FileNewNotify2(doc, docType, TemplateName)
            Return doc
        End Function

        ''' <summary>Errors 2 when the file is missing; warning 128 when it is already open.</summary>
        Public Function OpenDoc6(ByVal FileName As String, ByVal Type As Integer, ByVal Options As Integer, ByVal Configuration As String, ByRef Errors As Integer, ByRef Warnings As Integer) As ModelDoc2
            Errors = 0
            Warnings = 0
            Dim doc As ModelDoc2 = FindDocument(FileName)
            If doc IsNot Nothing Then
                Warnings = 128
                Return doc
            End If
            If VersionHistory(FileName) Is Nothing Then
                Errors = 2
                Return Nothing
            End If
            doc = New ModelDoc2(Me, Path.GetFileName(FileName), FileName, Type)
            Documents.Add(doc)
            RaiseEvent DocumentLoadNotify(doc.GetTitle(), FileName)
            Return doc
        End Function

        Public Function ActivateDoc2(ByVal Name As String, ByVal Silent As Boolean, ByRef Errors As Integer) As Object
            Dim doc As ModelDoc2 = FindDocument(Name)
            If doc Is Nothing Then
                Errors = 1
                Return Nothing
            End If
            Errors = 0
            Documents.Remove(doc)
            Documents.Insert(0, doc)
            RaiseEvent ActiveDocChangeNotify()
            Return doc
        End Function

        Public Function CloseDoc(ByVal Name As String) As Boolean
            Return Documents.Remove(FindDocument(Name))
        End Function

        Private Function FindDocument(ByVal Name As String) As ModelDoc2
            ' Paths are compared as Windows compares them: "\" for "/" and any case.
            Return Documents.Find(Function(d) String.Equals(d.PathName.Replace("\"c, "/"c), Name.Replace("\"c, "/"c), StringComparison.OrdinalIgnoreCase) OrElse d.GetTitle() = Name)
        End Function

        ''' <summary>The export preferences now in force, one "number=value" a line.</summary>
        Friend Function PreferenceText() As String
            Dim lines As New List(Of String)
            For Each p In m_Integers
                lines.Add("integer " & p.Key & "=" & p.Value)
            Next
            For Each p In m_Toggles
                lines.Add("toggle " & p.Key & "=" & p.Value)
            Next
            Return String.Join(Environment.NewLine, lines)
        End Function
    End Class

    Public Class Frame
        Private ReadOnly m_App As SldWorks

        Friend Sub New(ByVal app As SldWorks)
            m_App = app
        End Sub

        Public Function GetSubMenuCount(ByVal DocType As Object, ByVal MenuName As String) As Integer
            Return GetSubMenus(DocType, MenuName).Length
        End Function

        ''' <summary>
        ''' Lists only items added through AddMenuItem3. SolidWorks also lists a menu's own entries.
        ''' </summary>
        Public Function GetSubMenus(ByVal DocType As Object, ByVal MenuName As String) As Object
            Return m_App.MenuItems.FindAll(Function(m) m.DocumentType = CInt(DocType) AndAlso m.Menu = MenuName).ConvertAll(Function(m) m.Item).ToArray()
        End Function
    End Class

    Public Class ModelDoc2
        Private ReadOnly m_App As SldWorks
        Private ReadOnly m_Title As String
        Public ReadOnly PathName As String
        Public ReadOnly DocumentType As Integer
        ''' <summary>What was done to the document, one entry a call.</summary>
        Public ReadOnly History As New List(Of String)
        Public ReadOnly FeatureManager As FeatureManager

        Friend Sub New(ByVal app As SldWorks, ByVal title As String, ByVal pathName As String, ByVal docType As Integer)
            m_App = app
            m_Title = title
            Me.PathName = pathName
            DocumentType = docType
            FeatureManager = New FeatureManager(Me)
        End Sub

        Public Function GetTitle() As String
            Return m_Title
        End Function

        Public Function GetNext() As Object
            Dim i As Integer = m_App.Documents.IndexOf(Me)
            Return If(i >= 0 AndAlso i + 1 < m_App.Documents.Count, m_App.Documents(i + 1), Nothing)
        End Function

        ''' <summary>
        ''' Nothing is drawn here; the call is only recorded in History, unlike SolidWorks, which
        ''' opens a sketch.
        ''' </summary>
        Public Sub InsertSketch2(ByVal UpdateEditRebuild As Boolean)
            History.Add("InsertSketch2")
        End Sub

        Public Function SketchRectangle(ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByVal Virtex As Boolean) As Boolean
            History.Add(String.Format(Globalization.CultureInfo.InvariantCulture, "SketchRectangle ({0},{1},{2}) ({3},{4},{5})", X1, Y1, Z1, X2, Y2, Z2))
            Return True
        End Function

        ''' <summary>Writes Name in the format its extension names; False (Errors 1) for another extension or a failed write.</summary>
        Public Function SaveAs4(ByVal Name As String, ByVal Version As Integer, ByVal Options As Integer, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean
            ' Version and Options have no effect in this stub, while SolidWorks applies them to
            ' the export.
            Dim format As String
            Select Case Path.GetExtension(Name).ToLower()
                Case ".igs" : format = "IGES"
                Case ".eprt", ".easm" : format = "eDrawings"
                Case ".x_t" : format = "Parasolid"
                Case ".step" : format = "STEP"
                Case Else
                    Errors = 1
                    Return False
            End Select
            Try
                File.WriteAllText(Name, "source=" & PathName & Environment.NewLine & "format=" & format & Environment.NewLine & m_App.PreferenceText() & Environment.NewLine)
            Catch
                Errors = 1
                Return False
            End Try
            Errors = 0
            Warnings = 0
            Return True
        End Function
    End Class

    Public Class FeatureManager
        Private ReadOnly m_Doc As ModelDoc2

        Friend Sub New(ByVal doc As ModelDoc2)
            m_Doc = doc
        End Sub

        Public Function FeatureExtrusion(ByVal Sd As Boolean, ByVal Flip As Boolean, ByVal Dir As Boolean, ByVal T1 As Integer, ByVal T2 As Integer, ByVal D1 As Double, ByVal D2 As Double, ByVal Dchk1 As Boolean, ByVal Dchk2 As Boolean, ByVal Ddir1 As Boolean, ByVal Ddir2 As Boolean, ByVal Dang1 As Double, ByVal Dang2 As Double, ByVal OffsetReverse1 As Boolean, ByVal OffsetReverse2 As Boolean, ByVal TranslateSurface1 As Boolean, ByVal TranslateSurface2 As Boolean, ByVal Merge As Boolean, ByVal UseFeatScope As Boolean, ByVal UseAutoSelect As Boolean) As Object
            ' Only D1 is recorded and Nothing is always returned. SolidWorks builds the extrusion
            ' and returns its feature.
            m_Doc.History.Add(String.Format(Globalization.CultureInfo.InvariantCulture, "FeatureExtrusion {0}", D1))
            Return Nothing
        End Function
    End Class

End Namespace
