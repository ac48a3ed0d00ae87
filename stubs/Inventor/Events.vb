' Stand-in for the Autodesk Inventor API (namespace Inventor): the event objects. The event signatures
' are Inventor's (HandlingCode ByRef); the stand-in raises them where Inventor does: documents opened,
' made, activated, saved and closed, projects activated, commands run, dockable windows shown or hidden,
' start-up finished and quit. The Raise functions return the handling code the handlers left.
Namespace Inventor

    Public Class ApplicationEvents
        Public Event OnOpenDocument(DocumentObject As _Document, FullDocumentName As String, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnInitializeDocument(DocumentObject As _Document, FullDocumentName As String, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnNewDocument(DocumentObject As _Document, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnActivateDocument(DocumentObject As _Document, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnDeactivateDocument(DocumentObject As _Document, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnSaveDocument(DocumentObject As _Document, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnCloseDocument(DocumentObject As _Document, FullDocumentName As String, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnCloseView(ViewObject As View, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        ''' <summary>
        ''' OnMigrateDocument and OnDocumentChange have no Raise function, and a Visual Basic event
        ''' can be raised only inside its own class, so this stub never fires them, unlike Inventor,
        ''' which raises OnDocumentChange when a document is edited.
        ''' </summary>
        Public Event OnMigrateDocument(DocumentObject As _Document, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnDocumentChange(DocumentObject As _Document, BeforeOrAfter As EventTimingEnum, ReasonsForChange As CommandTypesEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnActiveProjectChanged(ProjectObject As DesignProject, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnReady(BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnQuit(BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)

        Friend Function RaiseOpen(doc As _Document, name As String, timing As EventTimingEnum, ctx As NameValueMap) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnOpenDocument(doc, name, timing, ctx, code)
            Return code
        End Function

        Friend Function RaiseInitialize(doc As _Document, name As String, timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnInitializeDocument(doc, name, timing, New NameValueMap, code)
            Return code
        End Function

        Friend Function RaiseNew(doc As _Document, timing As EventTimingEnum, ctx As NameValueMap) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnNewDocument(doc, timing, ctx, code)
            Return code
        End Function

        Friend Function RaiseActivate(doc As _Document, timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnActivateDocument(doc, timing, New NameValueMap, code)
            Return code
        End Function

        Friend Function RaiseDeactivate(doc As _Document, timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnDeactivateDocument(doc, timing, New NameValueMap, code)
            Return code
        End Function

        Friend Function RaiseSave(doc As _Document, timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnSaveDocument(doc, timing, New NameValueMap, code)
            Return code
        End Function

        Friend Function RaiseClose(doc As _Document, name As String, timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnCloseDocument(doc, name, timing, New NameValueMap, code)
            Return code
        End Function

        Friend Function RaiseCloseView(view As View, timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnCloseView(view, timing, New NameValueMap, code)
            Return code
        End Function

        Friend Function RaiseProjectChanged(project As DesignProject, timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnActiveProjectChanged(project, timing, New NameValueMap, code)
            Return code
        End Function

        Friend Function RaiseReady(timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnReady(timing, New NameValueMap, code)
            Return code
        End Function

        Friend Function RaiseQuit(timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnQuit(timing, New NameValueMap, code)
            Return code
        End Function
    End Class

    ''' <summary>Ribbon, command bar and shortcut resets (made by the user in Inventor's options).</summary>
    Public Class UserInterfaceEvents
        ''' <summary>
        ''' Only OnResetRibbonInterface is raised in this stub. OnResetCommandBars and
        ''' OnResetShortcuts never fire, unlike Inventor, which raises them when the user resets
        ''' command bars or shortcuts.
        ''' </summary>
        Public Event OnResetCommandBars(CommandBars As ObjectsEnumerator, Context As NameValueMap)
        Public Event OnResetRibbonInterface(Context As NameValueMap)
        Public Event OnResetShortcuts(Context As NameValueMap)

        Friend Sub RaiseResetRibbonInterface(ctx As NameValueMap)
            RaiseEvent OnResetRibbonInterface(ctx)
        End Sub
    End Class

    Public Class UserInputEvents
        Public Event OnActivateCommand(CommandName As String, Context As NameValueMap)
        Public Event OnStartCommand(CommandID As CommandIDEnum)
        Public Event OnStopCommand(CommandID As CommandIDEnum)
        ''' <summary>
        ''' OnDrag has no Raise method here, so this stub never fires it, while Inventor raises it
        ''' as the user drags in the graphics window.
        ''' </summary>
        Public Event OnDrag(DragState As DragStateEnum, ShiftKeys As ShiftStateEnum, ModelPosition As Point, ViewPosition As Point2d, View As View, AdditionalInfo As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnContextMenu(SelectionDevice As SelectionDeviceEnum, AdditionalInfo As NameValueMap, CommandBar As CommandBar)

        Friend Sub RaiseActivateCommand(name As String, ctx As NameValueMap)
            RaiseEvent OnActivateCommand(name, ctx)
        End Sub

        Friend Sub RaiseStartCommand(id As CommandIDEnum)
            RaiseEvent OnStartCommand(id)
        End Sub

        Friend Sub RaiseStopCommand(id As CommandIDEnum)
            RaiseEvent OnStopCommand(id)
        End Sub

        Friend Sub RaiseContextMenu(device As SelectionDeviceEnum, bar As CommandBar)
            RaiseEvent OnContextMenu(device, New NameValueMap, bar)
        End Sub
    End Class

    Public Class FileUIEvents
        Public Event OnPopulateFileMetadata(FileMetadataObjects As ObjectsEnumerator, Formulae As String, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)

        Friend Function RaisePopulateFileMetadata(items As ObjectsEnumerator, formulae As String, ctx As NameValueMap) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            RaiseEvent OnPopulateFileMetadata(items, formulae, ctx, code)
            Return code
        End Function
    End Class

    Public Class DockableWindowsEvents
        Public Event OnShow(DockableWindow As DockableWindow, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)
        Public Event OnHide(DockableWindow As DockableWindow, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)

        ''' <summary>OnShow (visible) or OnHide.</summary>
        Friend Function RaiseVisibility(window As DockableWindow, visible As Boolean, timing As EventTimingEnum) As HandlingCodeEnum
            Dim code = HandlingCodeEnum.kEventNotHandled
            If visible Then
                RaiseEvent OnShow(window, timing, New NameValueMap, code)
            Else
                RaiseEvent OnHide(window, timing, New NameValueMap, code)
            End If
            Return code
        End Function
    End Class

    ''' <summary>A selection interaction: while started, SelectSet.Select raises SelectEvents.OnSelect.</summary>
    Public Class InteractionEvents
        Private ReadOnly _cm As CommandManager

        Friend Sub New(cm As CommandManager)
            _cm = cm
        End Sub

        Public Event OnTerminate()

        Public ReadOnly Property SelectEvents As New SelectEvents
        Public Property StatusBarText As String = ""

        Public Sub Start()
            If Not _cm.Interactions.Contains(Me) Then _cm.Interactions.Add(Me)
        End Sub

        ''' <summary>Ends the interaction (also when another command starts): OnTerminate.</summary>
        Public Sub [Stop]()
            If _cm.Interactions.Remove(Me) Then RaiseEvent OnTerminate()
        End Sub
    End Class

    Public Class SelectEvents
        Public Event OnSelect(JustSelectedEntities As ObjectsEnumerator, SelectionDevice As SelectionDeviceEnum, ModelPosition As Point, ViewPosition As Point2d, View As View)

        Friend ReadOnly Filters As New List(Of SelectionFilterEnum)

        Public Property SingleSelectEnabled As Boolean
        Public Property RestrictSelectionToOccurrence As ComponentOccurrence

        Public Sub AddSelectionFilter(Filter As SelectionFilterEnum)
            Filters.Add(Filter)
        End Sub

        Friend Sub RaiseSelect(entity As Object, view As View)
            Dim items As New ObjectsEnumerator
            items.List.Add(entity)
            ' The model and view positions are Nothing in this stub, whereas Inventor passes the
            ' picked point in model and view coordinates.
            RaiseEvent OnSelect(items, SelectionDeviceEnum.kGraphicsWindowSelection, Nothing, Nothing, view)
        End Sub
    End Class

End Namespace
