' Stand-in for the Autodesk Inventor API (namespace Inventor): commands, ribbons, command bars, dockable
' windows and browser panes (plain objects, not kept in documents). A command runs by its internal name:
' CommandManager.ControlDefinitions(name).Execute() raises OnActivateCommand; an add-in's ButtonDefinition
' then raises OnExecute, a built-in command raises OnStartCommand and stays active (as if waiting for the
' user) until CommandManager.StopActiveCommand or the next command raises OnStopCommand. Built-in commands
' without an id of their own report kDefaultCommand. UserInterfaceManager.ShowContextMenu stands for the
' user's right click (OnContextMenu).
Namespace Inventor

#Region "Named lists"

    ''' <summary>An item of the user interface: internal name, display name; Delete takes it out of its list.</summary>
    Public MustInherit Class UiItem
        Friend Owner As IList

        Friend Sub New(internalName As String, displayName As String)
            Me.InternalName = internalName
            Me.DisplayName = displayName
        End Sub

        Public ReadOnly Property InternalName As String
        Public ReadOnly Property DisplayName As String

        Public Overridable Sub Delete()
            Owner.Remove(Me)
        End Sub
    End Class

    ''' <summary>List of interface items; Item takes a 1-based index, an internal name or a display name.</summary>
    Public Class UiList(Of T As UiItem)
        Inherits ListCollection(Of T)

        Friend Function Find(key As String) As T
            Return If(List.FirstOrDefault(Function(i) i.InternalName = key), List.FirstOrDefault(Function(i) i.DisplayName = key))
        End Function

        Default Public Overrides ReadOnly Property Item(Index As Object) As T
            Get
                If Not TypeOf Index Is String Then Return MyBase.Item(Index)
                Dim found = Find(CStr(Index))
                If found Is Nothing Then Throw New ArgumentException("Element nicht gefunden: " & CStr(Index))
                Return found
            End Get
        End Property

        ''' <summary>Adds the item before or after the one of that internal name (at the end when there is none).</summary>
        Friend Function Insert(item As T, Optional target As String = "", Optional before As Boolean = False) As T
            If item.InternalName.Length > 0 AndAlso Find(item.InternalName) IsNot Nothing Then Throw New ArgumentException("Interner Name existiert bereits: " & item.InternalName)
            Dim pos = If(String.IsNullOrEmpty(target), -1, List.FindIndex(Function(i) i.InternalName = target))
            item.Owner = List
            If pos < 0 Then
                List.Add(item)
            Else
                List.Insert(If(before, pos, pos + 1), item)
            End If
            Return item
        End Function
    End Class

#End Region

#Region "Commands"

    Public Class CommandManager
        Private ReadOnly _app As Application
        Private _active As ControlDefinition
        Friend ReadOnly Interactions As New List(Of InteractionEvents)

        Friend Sub New(app As Application)
            _app = app
            ControlDefinitions = New ControlDefinitions(Me)
        End Sub

        Public ReadOnly Property ControlDefinitions As ControlDefinitions
        Public ReadOnly Property UserInputEvents As New UserInputEvents

        Public Function CreateInteractionEvents() As InteractionEvents
            Return New InteractionEvents(Me)
        End Function

        ''' <summary>Runs the built-in command of that id; kDefaultCommand returns to the select command.</summary>
        Public Sub StartCommand(CommandID As CommandIDEnum)
            If CommandID = CommandIDEnum.kDefaultCommand Then
                StopActiveCommand()
            Else
                ' Only the built-in commands listed in the ControlDefinitions constructor exist
                ' here, so any other command id makes First throw InvalidOperationException;
                ' Inventor can start any of its commands by id.
                ControlDefinitions.List.First(Function(d) d.CommandID = CommandID AndAlso Not TypeOf d Is ButtonDefinition).Execute()
            End If
        End Sub

        ''' <summary>Ends the running built-in command: OnStopCommand with its id.</summary>
        Public Sub StopActiveCommand()
            If _active Is Nothing Then Exit Sub
            Dim cmd = _active
            _active = Nothing
            UserInputEvents.RaiseStopCommand(cmd.CommandID)
        End Sub

        Friend Sub Run(def As ControlDefinition)
            StopActiveCommand()
            For Each i In Interactions.ToList()
                i.Stop()
            Next
            Dim ctx As New NameValueMap
            UserInputEvents.RaiseActivateCommand(def.InternalName, ctx)
            If TypeOf def Is ButtonDefinition Then
                CType(def, ButtonDefinition).RaiseExecute(ctx)
            Else
                _active = def
                UserInputEvents.RaiseStartCommand(def.CommandID)
            End If
        End Sub
    End Class

    Public Class ControlDefinitions
        Inherits UiList(Of ControlDefinition)

        Private ReadOnly _cm As CommandManager

        Friend Sub New(cm As CommandManager)
            _cm = cm
            ' The stub knows only these five built-in commands, while Inventor's
            ' ControlDefinitions hold all of its commands. A lookup of any other built-in name
            ' fails in Item.
            For Each builtIn In {New Object() {"AppFilePrintCmd", "Drucken", CommandIDEnum.kDefaultCommand},
                                 New Object() {"AssemblyPlaceDeselComponentCmd", "Platzieren", CommandIDEnum.kDefaultCommand},
                                 New Object() {"AssemblyChangeComponentCmd", "Ersetzen", CommandIDEnum.kDefaultCommand},
                                 New Object() {"PartComputeiPartRowCtxCmd", "Zeile berechnen", CommandIDEnum.kDefaultCommand},
                                 New Object() {"DrawingBaseViewCmd", "Erstansicht", CommandIDEnum.kCreateDrawingViewCommand}}
                Insert(New ControlDefinition(cm, CStr(builtIn(0)), CStr(builtIn(1)), CType(builtIn(2), CommandIDEnum)))
            Next
        End Sub

        Public Function AddButtonDefinition(DisplayName As String, InternalName As String, Classification As CommandTypesEnum,
                                            Optional ClientId As Object = Nothing, Optional DescriptionText As String = "",
                                            Optional ToolTipText As String = "", Optional StandardIcon As Object = Nothing,
                                            Optional LargeIcon As Object = Nothing,
                                            Optional ButtonDisplay As ButtonDisplayEnum = ButtonDisplayEnum.kDisplayTextInLearningMode) As ButtonDefinition
            Dim def As New ButtonDefinition(_cm, InternalName, DisplayName) With {
                .Classification = Classification, .ClientId = CStr(If(ClientId, "")), .DescriptionText = DescriptionText,
                .ToolTipText = ToolTipText, .StandardIcon = StandardIcon, .LargeIcon = LargeIcon, .ButtonDisplay = ButtonDisplay}
            Return CType(Insert(def), ButtonDefinition)
        End Function
    End Class

    Public Class ControlDefinition
        Inherits UiItem

        Private ReadOnly _cm As CommandManager
        Friend ReadOnly CommandID As CommandIDEnum

        Friend Sub New(cm As CommandManager, internalName As String, displayName As String, Optional commandId As CommandIDEnum = CommandIDEnum.kDefaultCommand)
            MyBase.New(internalName, displayName)
            _cm = cm
            Me.CommandID = commandId
        End Sub

        Public Property Enabled As Boolean = True
        Public Property DescriptionText As String = ""
        Public Property ToolTipText As String = ""
        Public Property ClientId As String = ""

        ''' <summary>Runs the command (nothing happens while it is disabled).</summary>
        Public Sub Execute()
            If Enabled Then _cm.Run(Me)
        End Sub
    End Class

    Public Class ButtonDefinition
        Inherits ControlDefinition

        Friend Sub New(cm As CommandManager, internalName As String, displayName As String)
            MyBase.New(cm, internalName, displayName)
        End Sub

        Public Event OnExecute(Context As NameValueMap)

        Public Property Classification As CommandTypesEnum
        Public Property StandardIcon As Object
        Public Property LargeIcon As Object
        Public Property ButtonDisplay As ButtonDisplayEnum

        Friend Sub RaiseExecute(ctx As NameValueMap)
            RaiseEvent OnExecute(ctx)
        End Sub
    End Class

#End Region

#Region "User interface manager, environments, ribbons"

    Public Class UserInterfaceManager
        Private ReadOnly _app As Application
        Private ReadOnly _environments As New UiList(Of InventorEnvironment)

        Friend Sub New(app As Application)
            _app = app
            For Each name In {"ZeroDoc", "Part", "Assembly", "Drawing", "Presentation"}
                Ribbons.Insert(New Ribbon(name))
            Next
            For Each env In {"ZRxZeroDocEnvironment|Kein Dokument", "PMxPartEnvironment|Bauteil", "MBxSheetMetalEnvironment|Blech",
                             "AMxAssemblyEnvironment|Baugruppe", "DLxDrawingEnvironment|Zeichnung", "PRxPresentationEnvironment|Präsentation"}
                _environments.Insert(New InventorEnvironment(env.Split("|"c)(0), env.Split("|"c)(1)))
            Next
        End Sub

        Public ReadOnly Property Ribbons As New Ribbons
        Public ReadOnly Property DockableWindows As New DockableWindows
        Public ReadOnly Property UserInterfaceEvents As New UserInterfaceEvents

        ''' <summary>
        ''' Stand-in for the user's right click in the graphics window: makes the context menu of the active
        ''' environment (in an assembly with the submenu "Komponente"), raises OnContextMenu so that add-ins
        ''' add their buttons, and returns the menu.
        ''' </summary>
        Public Function ShowContextMenu(Optional SelectionDevice As SelectionDeviceEnum = SelectionDeviceEnum.kGraphicsWindowSelection) As CommandBar
            Dim bar As New CommandBar("AppContextMenu", "Kontextmenü")
            If ActiveEnvironment.InternalName = "AMxAssemblyEnvironment" Then bar.Controls.AddPopup(New CommandBar("AMxComponentMenu", "Komponente"))
            _app.CommandManager.UserInputEvents.RaiseContextMenu(SelectionDevice, bar)
            Return bar
        End Function

        ''' <summary>
        ''' Stand-in for the user's reset of the ribbons in Inventor's options: the add-ins' tabs are taken
        ''' out of every ribbon and OnResetRibbonInterface asks the add-ins to build theirs again.
        ''' </summary>
        Public Sub ResetRibbonInterface()
            For Each rb As Ribbon In Ribbons
                For Each tb As RibbonTab In rb.RibbonTabs
                    If tb.ClientId <> "" Then tb.Delete()
                Next
            Next
            UserInterfaceEvents.RaiseResetRibbonInterface(New NameValueMap)
        End Sub

        ''' <summary>The environment of the document being edited.</summary>
        Public ReadOnly Property ActiveEnvironment As InventorEnvironment
            Get
                ' The environment follows only the document type, so sketch and other editing
                ' environments that Inventor switches to never appear here.
                Dim doc = _app.ActiveEditDocument
                If doc Is Nothing Then Return _environments(1)
                Select Case doc.DocumentType
                    Case DocumentTypeEnum.kPartDocumentObject : Return _environments(If(doc.SubType = _Document.SheetMetalSubType, 3, 2))
                    Case DocumentTypeEnum.kAssemblyDocumentObject : Return _environments(4)
                    Case DocumentTypeEnum.kDrawingDocumentObject : Return _environments(5)
                End Select
                Return _environments(6)
            End Get
        End Property
    End Class

    ''' <summary>An environment of the user interface (Inventor's Environment object; renamed because of System.Environment).</summary>
    Public Class InventorEnvironment
        Inherits UiItem

        Friend Sub New(internalName As String, displayName As String)
            MyBase.New(internalName, displayName)
        End Sub
    End Class

    Public Class Ribbons
        Inherits UiList(Of Ribbon)
    End Class

    Public Class Ribbon
        Inherits UiItem

        Friend Sub New(internalName As String)
            MyBase.New(internalName, internalName)
        End Sub

        Public ReadOnly Property RibbonTabs As New RibbonTabs
    End Class

    Public Class RibbonTabs
        Inherits UiList(Of RibbonTab)

        ''' <summary>
        ''' Contextual is ignored in this stub. In Inventor it makes the tab contextual.
        ''' </summary>
        Public Function Add(DisplayName As String, InternalName As String, ClientId As String, Optional TargetTabInternalName As String = "",
                            Optional InsertBeforeTargetTab As Boolean = False, Optional Contextual As Boolean = False) As RibbonTab
            Return Insert(New RibbonTab(InternalName, DisplayName, ClientId), TargetTabInternalName, InsertBeforeTargetTab)
        End Function
    End Class

    Public Class RibbonTab
        Inherits UiItem

        Friend Sub New(internalName As String, displayName As String, clientId As String)
            MyBase.New(internalName, displayName)
            Me.ClientId = clientId
        End Sub

        Public ReadOnly Property ClientId As String
        Public ReadOnly Property RibbonPanels As New RibbonPanels
    End Class

    Public Class RibbonPanels
        Inherits UiList(Of RibbonPanel)

        Public Function Add(DisplayName As String, InternalName As String, ClientId As String, Optional TargetPanelInternalName As String = "",
                            Optional InsertBeforeTargetPanel As Boolean = False) As RibbonPanel
            Return Insert(New RibbonPanel(InternalName, DisplayName, ClientId), TargetPanelInternalName, InsertBeforeTargetPanel)
        End Function
    End Class

    Public Class RibbonPanel
        Inherits UiItem

        Friend Sub New(internalName As String, displayName As String, clientId As String)
            MyBase.New(internalName, displayName)
            Me.ClientId = clientId
        End Sub

        Public ReadOnly Property ClientId As String
        Public ReadOnly Property CommandControls As New CommandControls
    End Class

    Public Class CommandControls
        Inherits UiList(Of CommandControl)

        Public Function AddButton(ButtonDefinition As ButtonDefinition, Optional UseLargeIcon As Boolean = False, Optional ShowText As Boolean = True,
                                  Optional TargetControlInternalName As String = "", Optional InsertBeforeTargetControl As Boolean = False) As CommandControl
            Dim ctl As New CommandControl(ButtonDefinition.InternalName, ButtonDefinition.DisplayName, ControlTypeEnum.kButtonControl) With {
                .ControlDefinition = ButtonDefinition, .UseLargeIcon = UseLargeIcon, .ShowText = ShowText}
            Return Insert(ctl, TargetControlInternalName, InsertBeforeTargetControl)
        End Function

        Public Function AddSeparator(Optional TargetControlInternalName As String = "", Optional InsertBeforeTargetControl As Boolean = False) As CommandControl
            Return Insert(New CommandControl("", "", ControlTypeEnum.kSeparatorControl), TargetControlInternalName, InsertBeforeTargetControl)
        End Function
    End Class

    Public Class CommandControl
        Inherits UiItem

        Friend Sub New(internalName As String, displayName As String, type As ControlTypeEnum)
            MyBase.New(internalName, displayName)
            ControlType = type
        End Sub

        Public ReadOnly Property ControlType As ControlTypeEnum
        Public Property ControlDefinition As ControlDefinition
        Public Property UseLargeIcon As Boolean
        Public Property ShowText As Boolean
    End Class

#End Region

#Region "Command bars (context menus)"

    Public Class CommandBar
        Inherits UiItem

        Friend Sub New(internalName As String, displayName As String)
            MyBase.New(internalName, displayName)
        End Sub

        Public ReadOnly Property Controls As New CommandBarControls
    End Class

    Public Class CommandBarControls
        Inherits UiList(Of CommandBarControl)

        ''' <summary>A button; Before is the 1-based position it is inserted at (the end when missing).</summary>
        Public Function AddButton(ButtonDefinition As ButtonDefinition, Optional Before As Object = Nothing) As CommandBarControl
            Return Place(New CommandBarControl(ButtonDefinition.DisplayName, ControlTypeEnum.kButtonControl) With {.ControlDefinition = ButtonDefinition}, Before)
        End Function

        ''' <summary>A submenu showing the command bar.</summary>
        Public Function AddPopup(CommandBar As CommandBar, Optional Before As Object = Nothing) As CommandBarControl
            Return Place(New CommandBarControl(CommandBar.DisplayName, ControlTypeEnum.kPopupControl) With {.CommandBar = CommandBar}, Before)
        End Function

        Private Function Place(ctl As CommandBarControl, before As Object) As CommandBarControl
            ctl.Owner = List
            Dim pos = If(before Is Nothing, List.Count, Math.Min(Math.Max(CInt(before) - 1, 0), List.Count))
            List.Insert(pos, ctl)
            Return ctl
        End Function
    End Class

    Public Class CommandBarControl
        Inherits UiItem

        Friend Sub New(displayName As String, type As ControlTypeEnum)
            MyBase.New("", displayName)
            ControlType = type
        End Sub

        Public ReadOnly Property ControlType As ControlTypeEnum
        Public Property ControlDefinition As ControlDefinition
        ''' <summary>The submenu of a popup control.</summary>
        Public Property CommandBar As CommandBar
    End Class

#End Region

#Region "Dockable windows"

    Public Class DockableWindows
        Inherits UiList(Of DockableWindow)

        Public ReadOnly Property Events As New DockableWindowsEvents

        Public Function Add(ClientId As String, InternalName As String, Title As String) As DockableWindow
            Return Insert(New DockableWindow(Me, ClientId, InternalName, Title))
        End Function
    End Class

    ''' <summary>A window docked in Inventor; AddChild puts a form into it, Visible shows or hides that form.</summary>
    Public Class DockableWindow
        Inherits UiItem

        Private ReadOnly _owner As DockableWindows
        Private ReadOnly _children As New List(Of IntPtr)
        Private _visible As Boolean

        Friend Sub New(owner As DockableWindows, clientId As String, internalName As String, title As String)
            MyBase.New(internalName, title)
            _owner = owner
            Me.ClientId = clientId
        End Sub

        Public ReadOnly Property ClientId As String
        Public ReadOnly Property Caption As String
            Get
                Return DisplayName
            End Get
        End Property
        Public Property DockingState As DockingStateEnum = DockingStateEnum.kFloat
        Public Property Top As Integer
        Public Property Left As Integer
        Public Property Height As Integer = 400
        Public Property Width As Integer = 300
        ''' <summary>True when the user changed the window in an earlier session (the stand-in keeps none).</summary>
        Public ReadOnly Property IsCustomized As Boolean

        ''' <summary>
        ''' The handle is only recorded here, and the form is not placed into the window as Inventor
        ''' does. Only its Visible follows the window's Visible setter.
        ''' </summary>
        Public Sub AddChild(HWND As IntPtr)
            _children.Add(HWND)
        End Sub

        Public Sub Move(Top As Integer, Left As Integer, Height As Integer, Width As Integer)
            Me.Top = Top
            Me.Left = Left
            Me.Height = Height
            Me.Width = Width
        End Sub

        ''' <summary>Showing or hiding raises OnShow/OnHide before and after and shows or hides the child forms.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Exit Property
                If _owner.Events.RaiseVisibility(Me, value, EventTimingEnum.kBefore) <> HandlingCodeEnum.kEventNotHandled Then Exit Property
                _visible = value
                For Each hwnd In _children
                    Dim ctl = Windows.Forms.Control.FromHandle(hwnd)
                    If ctl IsNot Nothing Then ctl.Visible = value
                Next
                _owner.Events.RaiseVisibility(Me, value, EventTimingEnum.kAfter)
            End Set
        End Property
    End Class

#End Region

#Region "Browser"

    ''' <summary>The browser panes of a document: "Modell" (the model tree).</summary>
    Public Class BrowserPanes
        Inherits UiList(Of BrowserPane)

        Friend Sub New(doc As _Document)
            Dim internalName = "PmDefault"
            If doc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then internalName = "AmBrowserArrangement"
            If doc.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then internalName = "DlHierarchy"
            ActivePane = Insert(New BrowserPane(Me, doc, internalName, "Modell"))
        End Sub

        Public Property ActivePane As BrowserPane
    End Class

    Public Class BrowserPane
        Inherits UiItem

        Private ReadOnly _owner As BrowserPanes
        Private ReadOnly _doc As _Document
        Private _top As BrowserNode

        Friend Sub New(owner As BrowserPanes, doc As _Document, internalName As String, name As String)
            MyBase.New(internalName, name)
            _owner = owner
            _doc = doc
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return DisplayName
            End Get
        End Property

        ''' <summary>The document's node; below it a node per referenced document.</summary>
        Public ReadOnly Property TopNode As BrowserNode
            Get
                If _top Is Nothing Then _top = New BrowserNode(_doc, CType(_doc, Document)) With {.Expanded = True}
                Return _top
            End Get
        End Property

        Public Sub Activate()
            _owner.ActivePane = Me
        End Sub
    End Class

    Public Class BrowserNode
        Private ReadOnly _paneDoc As _Document
        Private _children As BrowserNodesEnumerator

        Friend Sub New(paneDoc As _Document, doc As Document)
            _paneDoc = paneDoc
            NativeObject = doc
            BrowserNodeDefinition = New BrowserNodeDefinition(doc)
        End Sub

        Public ReadOnly Property NativeObject As Object
        Public ReadOnly Property BrowserNodeDefinition As BrowserNodeDefinition
        Public Property Expanded As Boolean

        Public ReadOnly Property BrowserNodes As BrowserNodesEnumerator
            Get
                ' Children are one node per referenced document, with the Document as
                ' NativeObject. Inventor's model browser also lists features, work features and,
                ' in assemblies, one node per occurrence, whose NativeObject is the occurrence.
                If _children Is Nothing Then
                    _children = New BrowserNodesEnumerator
                    For Each d In CType(NativeObject, Document).ReferencedDocuments.List
                        _children.List.Add(New BrowserNode(_paneDoc, d))
                    Next
                End If
                Return _children
            End Get
        End Property

        ''' <summary>True when the pane's document has the node's document (or an occurrence of it) selected.</summary>
        Public ReadOnly Property Selected As Boolean
            Get
                Return _paneDoc.SelectSet.ContainsDocument(CType(NativeObject, Document))
            End Get
        End Property
    End Class

    Public Class BrowserNodeDefinition
        Friend Sub New(doc As Document)
            Parent = doc
        End Sub

        ''' <summary>The document the node stands for.</summary>
        Public ReadOnly Property Parent As Object
    End Class

    Public Class BrowserNodesEnumerator
        Inherits ListCollection(Of BrowserNode)
    End Class

#End Region

#Region "Selection, view, camera"

    ''' <summary>The selected objects of a document; Select also feeds running selection interactions.</summary>
    Public Class SelectSet
        Inherits ListCollection(Of Object)

        Public Sub [Select](Entity As Object)
            If Not List.Contains(Entity) Then List.Add(Entity)
            Dim app = Application.Current
            For Each i In app.CommandManager.Interactions.ToList()
                i.SelectEvents.RaiseSelect(Entity, app.ActiveView)
            Next
        End Sub

        Public Sub Clear()
            List.Clear()
        End Sub

        ''' <summary>True when the document or an object whose Definition.Document is it is selected.</summary>
        Friend Function ContainsDocument(doc As Document) As Boolean
            For Each o In List
                If o Is doc Then Return True
                Try
                    If CallByName(CallByName(o, "Definition", CallType.Get), "Document", CallType.Get) Is doc Then Return True
                Catch ex As Exception
                    ' An object without Definition.Document stands for no document.
                End Try
            Next
            Return False
        End Function
    End Class

    ''' <summary>The window of a document.</summary>
    Public Class View
        Friend Sub New(doc As _Document)
            Document = doc
        End Sub

        Public ReadOnly Property Document As Object
        Public ReadOnly Property Camera As New Camera
        Public Property Height As Integer = 768
        Public Property Width As Integer = 1024

        Public ReadOnly Property Caption As String
            Get
                Return CType(Document, _Document).DisplayName
            End Get
        End Property

        ''' <summary>
        ''' Animate is ignored. Inventor refits the view at once, but here Fit only clears the
        ''' pending extents, so GetExtents keeps reporting the old applied extents until
        ''' Camera.Apply is called.
        ''' </summary>
        Public Sub Fit(Optional Animate As Boolean = True)
            Camera.Fit()
        End Sub

        ''' <summary>Writes the view as an image (format from the extension); 0 takes the view's size.</summary>
        Public Sub SaveAsBitmap(FullFileName As String, Optional Width As Integer = 0, Optional Height As Integer = 0)
            ExportFile.WriteImage(FullFileName, If(Width > 0, Width, Me.Width), If(Height > 0, Height, Me.Height), False)
        End Sub

        ''' <summary>As SaveAsBitmap; the option TransparentBackground (Boolean) leaves the background transparent.</summary>
        Public Sub SaveAsBitmapWithOptions(FullFileName As String, Width As Integer, Height As Integer, Options As NameValueMap)
            ExportFile.WriteImage(FullFileName, If(Width > 0, Width, Me.Width), If(Height > 0, Height, Me.Height), Equals(Options("TransparentBackground"), True))
        End Sub
    End Class

    Public Class Camera
        ''' <summary>Visible model extents (cm): as set (SetExtents; Fit: Nothing, everything fits) and as applied.</summary>
        Private _pending, _applied As Double()

        Public Sub Fit()
            _pending = Nothing
        End Sub

        Public Sub SetExtents(Width As Double, Height As Double)
            _pending = {Width, Height}
        End Sub

        ''' <summary>Makes the changes take effect.</summary>
        Public Sub Apply()
            _applied = _pending
        End Sub

        ''' <summary>The applied extents; left unchanged while the camera fits everything.</summary>
        Public Sub GetExtents(ByRef Width As Double, ByRef Height As Double)
            ' Inventor always reports the visible extents. Here, after a fit, the ByRef arguments
            ' keep whatever values the caller passed in.
            If _applied Is Nothing Then Exit Sub
            Width = _applied(0)
            Height = _applied(1)
        End Sub
    End Class

#End Region

End Namespace
