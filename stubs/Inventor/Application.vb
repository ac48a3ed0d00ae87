' Stand-in for the Autodesk Inventor API (namespace Inventor): the application object, the add-in
' interface and site, the installed (translator) add-ins, projects and transient helper objects.
' A host program makes the one application with New Application(), activates its add-ins through
' ApplicationAddInServer.Activate(New ApplicationAddInSite(app), True) and then calls FinishStartup,
' which raises OnReady as Inventor does once its add-ins are loaded.
Namespace Inventor

    Public Class Application
        ''' <summary>The running application (the stand-in has one).</summary>
        Friend Shared Current As Application

        Private _activeDoc As Document
        Private _editDoc As Document
        Private _ready As Boolean

        Public Sub New()
            Current = Me
            Documents = New Documents(Me)
            CommandManager = New CommandManager(Me)
            UserInterfaceManager = New UserInterfaceManager(Me)
            DesignProjectManager = New DesignProjectManager(Me)
            FileLocations = New FileLocations(Me)
        End Sub

        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property CommandManager As CommandManager
        Public ReadOnly Property UserInterfaceManager As UserInterfaceManager
        Public ReadOnly Property DesignProjectManager As DesignProjectManager
        Public ReadOnly Property FileLocations As FileLocations
        Public ReadOnly Property ApplicationEvents As New ApplicationEvents
        Public ReadOnly Property FileUIEvents As New FileUIEvents
        Public ReadOnly Property ApplicationAddIns As New ApplicationAddIns
        Public ReadOnly Property ColorSchemes As New ColorSchemes
        Public ReadOnly Property TransientObjects As New TransientObjects
        Public ReadOnly Property TransientGeometry As New TransientGeometry
        Public ReadOnly Property TransientBRep As New TransientBRep
        Public ReadOnly Property SoftwareVersion As New SoftwareVersion(Inventor.SoftwareVersion.CurrentMajor)

        ''' <summary>True: no dialogs (the stand-in shows none either way).</summary>
        Public Property SilentOperation As Boolean
        Public Property StatusBarText As String = ""
        Public Property Visible As Boolean = True

        ''' <summary>True once the start-up is finished (FinishStartup).</summary>
        Public ReadOnly Property Ready As Boolean
            Get
                Return _ready
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return _activeDoc
            End Get
        End Property

        ''' <summary>The document edited in place (ComponentOccurrence.Edit), else the active document.</summary>
        Public ReadOnly Property ActiveEditDocument As Document
            Get
                Return If(_editDoc, _activeDoc)
            End Get
        End Property

        Public ReadOnly Property ActiveEditObject As Object
            Get
                Return ActiveEditDocument
            End Get
        End Property

        Public ReadOnly Property ActiveView As View
            Get
                Return _activeDoc?.View
            End Get
        End Property

        Public ReadOnly Property ActiveColorScheme As ColorScheme
            Get
                Return ColorSchemes.Active
            End Get
        End Property

        ''' <summary>Stand-in: the host's start-up is finished (add-ins activated); raises OnReady.</summary>
        Public Sub FinishStartup()
            _ready = True
            ApplicationEvents.RaiseReady(EventTimingEnum.kAfter)
        End Sub

        ''' <summary>OnQuit before, all documents closed without saving, OnQuit after.</summary>
        Public Sub Quit()
            If ApplicationEvents.RaiseQuit(EventTimingEnum.kBefore) <> HandlingCodeEnum.kEventNotHandled Then Exit Sub
            For Each doc In Documents.List.ToList()
                doc.Close(True)
            Next
            ApplicationEvents.RaiseQuit(EventTimingEnum.kAfter)
            _ready = False
        End Sub

        ''' <summary>Makes doc the active document: OnDeactivateDocument for the old one, OnActivateDocument for the new one.</summary>
        Friend Sub SetActiveDocument(doc As Document)
            If _activeDoc Is doc Then Exit Sub
            Dim old = _activeDoc
            If old IsNot Nothing Then
                ApplicationEvents.RaiseDeactivate(old, EventTimingEnum.kBefore)
                _activeDoc = Nothing
                ApplicationEvents.RaiseDeactivate(old, EventTimingEnum.kAfter)
            End If
            _editDoc = Nothing
            If doc Is Nothing Then Exit Sub
            ApplicationEvents.RaiseActivate(doc, EventTimingEnum.kBefore)
            _activeDoc = doc
            ApplicationEvents.RaiseActivate(doc, EventTimingEnum.kAfter)
        End Sub

        ''' <summary>For in-place editing: the document edited inside the active one (Nothing: the active one again).</summary>
        Friend Sub SetEditDocument(doc As Document)
            _editDoc = doc
        End Sub

        ''' <summary>
        ''' Before the first save of a new document: OnPopulateFileMetadata; a handler that overrides the file
        ''' name (and handles the event) gives the document its file, in the workspace unless it sets a path.
        ''' </summary>
        Friend Sub PopulateFileMetadata(doc As Document)
            Dim md As New FileMetadata With {.DisplayName = doc.DisplayName, .FileName = doc.DisplayName & Documents.Extension(doc.DocumentType), .Path = FileLocations.Workspace}
            Dim items As New ObjectsEnumerator
            items.List.Add(md)
            If FileUIEvents.RaisePopulateFileMetadata(items, "", New NameValueMap) = HandlingCodeEnum.kEventHandled AndAlso md.FileNameOverridden Then
                doc.FullFileName = IO.Path.Combine(md.Path, md.FileName)
            End If
        End Sub
    End Class

#Region "Add-in interface"

    ''' <summary>What an add-in implements; Inventor calls Activate on load and Deactivate on unload.</summary>
    Public Interface ApplicationAddInServer
        Sub Activate(AddInSiteObject As ApplicationAddInSite, FirstTime As Boolean)
        Sub Deactivate()
        Sub ExecuteCommand(CommandID As Integer)
        ReadOnly Property Automation As Object
        ReadOnly Property ClientId As String
    End Interface

    ''' <summary>Handed to ApplicationAddInServer.Activate: gives the add-in the application.</summary>
    Public Class ApplicationAddInSite
        Public Sub New(app As Application)
            Application = app
        End Sub

        Public ReadOnly Property Application As Application
    End Class

#End Region

#Region "Installed add-ins"

    ''' <summary>The installed add-ins: the file translators and the 3D-PDF publisher, found by their ClientId.</summary>
    Public Class ApplicationAddIns
        Inherits ListCollection(Of ApplicationAddIn)

        Friend Sub New()
            List.Add(New TranslatorAddIn("{0AC6FD96-2F4D-42CE-8BE0-8AEA580399E4}", "Translator: PDF",
                "All_Color_AS_Black", 0, "Remove_Line_Weights", 0, "Vector_Resolution", 400, "Sheet_Range", 14081, "Custom_Begin_Sheet", 1, "Custom_End_Sheet", 1))
            List.Add(New TranslatorAddIn("{0AC6FD97-2F4D-42CE-8BE0-8AEA580399E4}", "Translator: DWF",
                "Launch_Viewer", 0, "Publish_All_Sheets", 1, "Publish_3D_Models", 1, "Enable_Printing", 1, "Enable_Measure", 1, "Password", ""))
            List.Add(New TranslatorAddIn("{C24E3AC2-122E-11D5-8E91-0010B541CD80}", "Translator: DWG", "Export_Acad_IniFile", ""))
            List.Add(New TranslatorAddIn("{C24E3AC4-122E-11D5-8E91-0010B541CD80}", "Translator: DXF", "Export_Acad_IniFile", ""))
            List.Add(New TranslatorAddIn("{90AF7F40-0C01-11D5-8E83-0010B541CD80}", "Translator: STEP",
                "ApplicationProtocolType", 3, "Author", "", "Organization", "", "Authorization", "", "Description", "", "IncludeSketches", False))
            List.Add(New TranslatorAddIn("{533E9A98-FC3B-11D4-8E7E-0010B541CD80}", "Translator: STL",
                "ExportUnits", 5, "Resolution", 1, "OutputFileType", 0, "ExportColor", True, "SurfaceDeviation", 0.005, "NormalDeviation", 10.0))
            List.Add(New TranslatorAddIn("{90AF7F44-0C01-11D5-8E83-0010B541CD80}", "Translator: IGES",
                "SolidFaceType", 0, "SurfaceType", 0, "IncludeSketches", False))
            List.Add(New TranslatorAddIn("{89162634-02B6-11D5-8E80-0010B541CD80}", "Translator: SAT",
                "ExportUnits", 5, "IncludeSketches", False))
            List.Add(New ApplicationAddIn("{3EE52B28-D6E0-4EA4-8AA6-C2A266DEBB88}", "Anark Core: 3D PDF", New Pdf3DPublisher))
        End Sub

        Public ReadOnly Property ItemById(ClientId As String) As ApplicationAddIn
            Get
                Dim addIn = List.FirstOrDefault(Function(a) String.Equals(a.ClientId, ClientId, StringComparison.OrdinalIgnoreCase))
                If addIn Is Nothing Then Throw New ArgumentException("Add-In nicht gefunden: " & ClientId)
                Return addIn
            End Get
        End Property
    End Class

    Public Class ApplicationAddIn
        Private ReadOnly _automation As Object

        Friend Sub New(clientId As String, description As String, Optional automation As Object = Nothing)
            Me.ClientId = clientId
            Me.Description = description
            _automation = automation
        End Sub

        Public ReadOnly Property ClientId As String
        Public ReadOnly Property Description As String
        Public ReadOnly Property DisplayName As String
            Get
                Return Description
            End Get
        End Property
        Public Property Activated As Boolean = True

        ''' <summary>The add-in's automation object; Nothing while it is not activated.</summary>
        Public ReadOnly Property Automation As Object
            Get
                Return If(Activated, _automation, Nothing)
            End Get
        End Property

        Public Sub Activate()
            Activated = True
        End Sub
    End Class

    ''' <summary>A file translator: SaveCopyAs writes the document as a file of its format.</summary>
    Public Class TranslatorAddIn
        Inherits ApplicationAddIn

        Private ReadOnly _options As Object()

        ''' <summary>options: pairs of option name and typed default value.</summary>
        Friend Sub New(clientId As String, description As String, ParamArray options As Object())
            MyBase.New(clientId, description)
            _options = options
        End Sub

        ''' <summary>Fills the map with the translator's options (typed defaults) that it lacks; True: it has options.</summary>
        Public Function HasSaveCopyAsOptions(SourceObject As Object, Context As TranslationContext, Options As NameValueMap) As Boolean
            For i = 0 To _options.Length - 1 Step 2
                If Options.IndexOf(_options(i)) < 0 Then Options.Add(CStr(_options(i)), _options(i + 1))
            Next
            Return _options.Length > 0
        End Function

        ''' <summary>Writes the document as a file of the format of TargetData.FileName's extension.</summary>
        Public Sub SaveCopyAs(SourceObject As Object, Context As TranslationContext, Options As NameValueMap, TargetData As DataMedium)
            ExportFile.Write(CType(SourceObject, _Document), TargetData.FileName)
        End Sub
    End Class

    ''' <summary>Automation object of the 3D-PDF add-in: Publish writes the PDF named by the option FileOutputLocation.</summary>
    Public Class Pdf3DPublisher
        ''' <summary>Fills the map with the add-in's export options and their default values.</summary>
        Public Sub GetExportOptions(Document As Object, Options As NameValueMap)
            Options.Value("FileOutputLocation") = ""
            Options.Value("ExportAnnotations") = 1
            Options.Value("ExportWokFeatures") = 0
            Options.Value("VisualizationQuality") = 0
            Options.Value("LimitToEntitiesInDVRs") = True
            Options.Value("GenerateAndAttachSTEPFile") = False
            Options.Value("ExportAllProperties") = True
        End Sub

        Public Sub Publish(Document As Object, Options As NameValueMap)
            ExportFile.Write(CType(Document, _Document), CStr(Options.Value("FileOutputLocation")))
        End Sub
    End Class

#End Region

#Region "Version, projects, file locations"

    Public Class SoftwareVersion
        ''' <summary>Major version of the stand-in (27: Inventor 2023).</summary>
        Friend Const CurrentMajor As Integer = 27

        Friend Sub New(major As Integer)
            Me.Major = major
        End Sub

        Public ReadOnly Property Major As Integer

        Public ReadOnly Property DisplayName As String
            Get
                Return "Autodesk Inventor " & (1996 + Major)
            End Get
        End Property
    End Class

    Public Class DesignProjectManager
        Friend Sub New(app As Application)
            DesignProjects = New DesignProjects(app)
            ActiveDesignProject = DesignProjects.AddExisting("")
        End Sub

        Public ReadOnly Property DesignProjects As DesignProjects
        Public Property ActiveDesignProject As DesignProject
    End Class

    Public Class DesignProjects
        Inherits ListCollection(Of DesignProject)

        Private ReadOnly _app As Application

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>Adds a project file (.ipj) to the list; "" is the default project.</summary>
        Public Function AddExisting(FullFileName As String) As DesignProject
            Dim p As New DesignProject(_app, FullFileName)
            List.Add(p)
            Return p
        End Function
    End Class

    Public Class DesignProject
        Private ReadOnly _app As Application

        Friend Sub New(app As Application, fullFileName As String)
            _app = app
            Me.FullFileName = fullFileName
            WorkspacePath = If(fullFileName.Length = 0, IO.Directory.GetCurrentDirectory(), IO.Path.GetDirectoryName(fullFileName))
        End Sub

        Public ReadOnly Property FullFileName As String

        Public ReadOnly Property Name As String
            Get
                Return If(FullFileName.Length = 0, "Default", IO.Path.GetFileNameWithoutExtension(FullFileName))
            End Get
        End Property

        ''' <summary>The project's workspace: the folder of the project file.</summary>
        Public Property WorkspacePath As String

        ''' <summary>Makes this the active project: OnActiveProjectChanged before and after.</summary>
        Public Sub Activate()
            If _app.ApplicationEvents.RaiseProjectChanged(Me, EventTimingEnum.kBefore) <> HandlingCodeEnum.kEventNotHandled Then Exit Sub
            _app.DesignProjectManager.ActiveDesignProject = Me
            _app.ApplicationEvents.RaiseProjectChanged(Me, EventTimingEnum.kAfter)
        End Sub
    End Class

    Public Class FileLocations
        Private ReadOnly _app As Application

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>The workspace of the active project.</summary>
        Public ReadOnly Property Workspace As String
            Get
                Return _app.DesignProjectManager.ActiveDesignProject.WorkspacePath
            End Get
        End Property
    End Class

#End Region

#Region "Colour schemes"

    Public Class ColorSchemes
        Inherits ListCollection(Of ColorScheme)

        Friend Active As ColorScheme

        Friend Sub New()
            For Each name In {"Presentation", "Sky", "Winter Night", "Wonderland", "Forest", "Gray Room", "Millennium",
                              "Deep Blue", "High Contrast", "Reflective", "Light Theme"}
                List.Add(New ColorScheme(Me, name))
            Next
            Active = List.Last()
        End Sub

        Public Property BackgroundType As BackgroundTypeEnum = BackgroundTypeEnum.kGradientBackgroundType
    End Class

    Public Class ColorScheme
        Private ReadOnly _owner As ColorSchemes

        Friend Sub New(owner As ColorSchemes, name As String)
            _owner = owner
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public Sub Activate()
            _owner.Active = Me
        End Sub
    End Class

#End Region

#Region "Transient objects"

    Public Class TransientObjects
        Public Function CreateNameValueMap() As NameValueMap
            Return New NameValueMap
        End Function

        Public Function CreateObjectCollection(Optional Collection As Object = Nothing) As ObjectCollection
            Dim result As New ObjectCollection
            If Collection IsNot Nothing Then
                For Each o In CType(Collection, IEnumerable)
                    result.Add(o)
                Next
            End If
            Return result
        End Function

        Public Function CreateTranslationContext() As TranslationContext
            Return New TranslationContext
        End Function

        Public Function CreateDataMedium() As DataMedium
            Return New DataMedium
        End Function
    End Class

    ''' <summary>Named values; Item/Value take a name or a 1-based index, For Each gives the values.</summary>
    Public Class NameValueMap
        Implements IEnumerable

        Private ReadOnly _names As New List(Of String)
        Private ReadOnly _values As New List(Of Object)

        Public ReadOnly Property Count As Integer
            Get
                Return _names.Count
            End Get
        End Property

        ''' <summary>Position (0-based) of a name or 1-based index; -1 when missing.</summary>
        Friend Function IndexOf(index As Object) As Integer
            If TypeOf index Is String Then Return _names.FindIndex(Function(n) String.Equals(n, CStr(index), StringComparison.OrdinalIgnoreCase))
            Dim i = CInt(index) - 1
            Return If(i >= 0 AndAlso i < _names.Count, i, -1)
        End Function

        ''' <summary>The value of that name or index; Nothing for a missing name. Setting a missing name adds it.</summary>
        Default Public Property Item(Index As Object) As Object
            Get
                Dim i = IndexOf(Index)
                If i < 0 Then
                    If TypeOf Index Is String Then Return Nothing
                    Throw New ArgumentException("Index außerhalb des Bereichs: " & CStr(Index))
                End If
                Return _values(i)
            End Get
            Set(value As Object)
                Dim i = IndexOf(Index)
                If i < 0 Then
                    Add(CStr(Index), value)
                Else
                    _values(i) = value
                End If
            End Set
        End Property

        Public Property Value(Name As String) As Object
            Get
                Return Item(Name)
            End Get
            Set(value As Object)
                Item(Name) = value
            End Set
        End Property

        Public ReadOnly Property Name(Index As Integer) As String
            Get
                Return _names(Index - 1)
            End Get
        End Property

        Public Sub Add(Name As String, Value As Object)
            _names.Add(Name)
            _values.Add(Value)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _values.ToList().GetEnumerator()
        End Function
    End Class

    Public Class ObjectCollection
        Inherits ListCollection(Of Object)

        Public Sub Add(Entity As Object)
            List.Add(Entity)
        End Sub

        Public Sub Clear()
            List.Clear()
        End Sub
    End Class

    Public Class ObjectsEnumerator
        Inherits ListCollection(Of Object)
    End Class

    Public Class TranslationContext
        Public Property Type As IOMechanismEnum = IOMechanismEnum.kUnspecifiedIOMechanism
    End Class

    Public Class DataMedium
        Public Property FileName As String = ""
    End Class

    ''' <summary>File data offered to OnPopulateFileMetadata before a new document is saved.</summary>
    Public Class FileMetadata
        Public Property DisplayName As String = ""
        Public Property FileName As String = ""
        Public Property FileNameOverridden As Boolean
        Public Property Path As String = ""
    End Class

#End Region

End Namespace
