' Acts as the Inventor add-in server object. It keeps the shared application, configuration and
' iPart drop form in fields, builds the add-in's ribbon tabs, and holds the handlers for
' application, user-input, file-UI and dockable-window events. Each handler first passes its
' arguments to Log_Event, which writes only while _lEv is set, and the application and
' dockable-window handlers then return kEventNotHandled. Handlers cooperate through shared flags.
' OnNewDocument arms _lIdwAutoSave, and OnStopCommand uses it to save the drawing. The iPart
' library drop runs across OnActivateCommand, OnPopulateFileMetadata, OnSaveDocument and
' OnStopCommand, all keyed on _frmDrop.DropAktiv.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Inventor

Imports SpeedUp.myLib
Imports SpeedUp.myInvLib
Imports SpeedUp.myPdfLib

Imports SI = Gurock.SmartInspect

Namespace SpeedUp
    <ProgId("SpeedUp.SpeedUpSrv"), GuidAttribute("7c04d6b9-32c1-4708-a643-0b18776da3a8"), ComVisibleAttribute(True)>
    Partial Public Class SpeedUpSrv
        Implements Inventor.ApplicationAddInServer


#Region "Fields"

        ''' <summary>
        ''' Shared so that the static InventorApplication property can hand out the running Inventor
        ''' instance. Every handler below reads the active document, the UI manager or the command
        ''' manager through it.
        ''' </summary>
        Private Shared _oApp As Inventor.Application
        ''' <summary>
        ''' Licence flag, exposed read-only through the static Registered property.
        ''' </summary>
        Private Shared _licRegistered As Boolean
        ''' <summary>
        ''' Shared configuration. Its Inv section holds the switches FrmMode, iPartMode, CnvMode,
        ''' PdfMode, ScaMode, DisMode and PrtMode, which gate the features in this class. Handlers
        ''' dereference it without a check, so it must be assigned before any event arrives.
        ''' </summary>
        Private Shared _myCfg As myCfgCls
        ''' <summary>
        ''' Each button wrapper supplies a ButtonDefinition. CreateOrUpdateRibbonInterface places
        ''' these on the ribbons and OnContextMenu places some of them on right-click menus.
        ''' WithEvents lets this class handle events raised by the wrappers.
        ''' </summary>
        Private WithEvents _mAboutButton As myButtons
        Private WithEvents _mInfoButton As myButtons
        Private WithEvents _paramButton As myButtons
        Private WithEvents _idwOpButton As myButtons
        Private WithEvents _pathOButton As myButtons
        Private WithEvents _analyseButton As myButtons
        Private WithEvents _SwitchEnvButton As myButtons
        ''' <summary>
        ''' _cpyRepl1Button and _cpyRepl2Button always sit on the assembly ribbon. They are also
        ''' offered in the assembly context menu when exactly one component occurrence is selected,
        ''' whether or not FrmMode is on.
        ''' </summary>
        Private WithEvents _cpyRepl1Button As myButtons
        Private WithEvents _cpyRepl2Button As myButtons
        ''' <summary>
        ''' Shown on part, sheet-metal, assembly and presentation ribbons and menus while FrmMode is
        ''' on. For drawings, the form DLL must also report FRM_IDW as YES.
        ''' </summary>
        Private WithEvents _edPrpButton As myButtons
        Private WithEvents _mUpIptButton As myButtons
        Private WithEvents _mUpIamButton As myButtons
        Private WithEvents _mUpIdwButton As myButtons
        Private WithEvents _mPgIdwButton As myButtons
        Private WithEvents _mPdfIamButton As myButtons
        Private WithEvents _mPdfIdwButton As myButtons
        Private WithEvents _mOberSammelButton As myButtons
        Private WithEvents _mPassListeButton As myButtons
        Private WithEvents _mPruefListeButton As myButtons
        ''' <summary>
        ''' Event source objects. WithEvents on these fields lets handlers attach through Handles
        ''' clauses or AddHandler for as long as the fields hold the objects.
        ''' </summary>
        Private WithEvents _mUserInterfaceEvents As Inventor.UserInterfaceEvents
        Private WithEvents _mFileUiEvents As Inventor.FileUIEvents
        Private WithEvents _mApplicationEvents As Inventor.ApplicationEvents
        Private WithEvents _mDockableWindowsEvents As Inventor.DockableWindowsEvents
        ''' <summary>
        ''' Not declared WithEvents, so the UserInputEvents_* handlers can only be attached to this
        ''' object with AddHandler.
        ''' </summary>
        Private _mUserInputEvents As Inventor.UserInputEvents
        ''' <summary>
        ''' Passed as the client id to every ribbon tab and panel created in
        ''' CreateOrUpdateRibbonInterface. It starts as an empty string.
        ''' </summary>
        Private _thisGuidString As String = ""
        Private _myInfoForm As InfoForm
        Private _hwndDic As Dictionary(Of Document, IntPtr)
        ''' <summary>
        ''' Shared iPart library drop form. Its DropAktiv, DropKindAktiv, NotSavedIAM and stored
        ''' file and browser names carry the drop state from one event handler to the next.
        ''' </summary>
        Private Shared _frmDrop As frm_SelectBibo
        ''' <summary>
        ''' Dockable window whose position OnQuit saves under the key iPartBrowser before Inventor
        ''' closes.
        ''' </summary>
        Private _myBiboBrowser As Inventor.DockableWindow
        ''' <summary>
        ''' Master switch for tracing. While it is False, every Log_Event call returns on its first
        ''' line, so no log entry is built.
        ''' </summary>
        Private _lEv As Boolean = False
        ''' <summary>
        ''' Drawing autosave flag. OnNewDocument sets it and OnStopCommand consumes it after
        ''' kCreateDrawingViewCommand. It is also cleared when a document is opened, before any
        ''' save, and when the default command stops.
        ''' </summary>
        Private _lIdwAutoSave As Boolean = False
        ''' <summary>
        ''' _licFirma and _licPcName below are only printed to the info window in OnReady.
        ''' </summary>
        Private _oLic As LicInfo
        Private _licFirma As String
        Private _licPcName As String
        ''' <summary>
        ''' Property snapshot of the document being edited, taken when an iPart table row is
        ''' computed. OnStopCommand restores and releases it when the default command ends the drop.
        ''' </summary>
        Private _propSave As InvPropsCls
        ''' <summary>
        ''' Early-exit flag for the recursive GetSelectedItems search. Each caller resets it to
        ''' False before starting a search.
        ''' </summary>
        Private _lExit As Boolean = False
        ''' <summary>
        ''' Selected browser node found by GetSelectedItems. The iPart command cases read its
        ''' definition right after the search returns.
        ''' </summary>
        Private _oNode As BrowserNode
#End Region

#Region "Public Methods"

        Public Shared ReadOnly Property Registered() As Boolean
            Get
                Return _licRegistered
            End Get
        End Property

        ''' <summary>
        ''' Static access to the Inventor instance for code that holds no reference to this add-in
        ''' object.
        ''' </summary>
        Public Shared ReadOnly Property InventorApplication() As Inventor.Application
            Get
                Return _oApp
            End Get
        End Property

        ''' <summary>
        ''' Static accessor that lets code outside this class read and change the same drop form
        ''' state that the handlers here use.
        ''' </summary>
        Public Shared ReadOnly Property IpartsDropFormular() As frm_SelectBibo
            Get
                Return _frmDrop
            End Get
        End Property

        ''' <summary>
        ''' The setter replaces the shared configuration, then reports the new state to the info
        ''' window. It prints the assembly version and the XML file, the form DLL if that file
        ''' exists, and the debug file and level if the debug file exists.
        ''' </summary>
        Public Shared Property Cfg() As myCfgCls
            Get
                Return _myCfg
            End Get
            Set(value As myCfgCls)
                _myCfg = value

                ' The version is read from the executing assembly, which is this add-in's own DLL.
                Dim thisAssemName As System.Reflection.AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName()
                myInvTools.SendToInfoWnd("Konfiguration geändert ...")
                myInvTools.SendToInfoWnd("Version : " & thisAssemName.Version.ToString)
                myInvTools.SendToInfoWnd("Konfig  : " & _myCfg.FullXmlFileName)
                ' The form DLL line is printed only when the configured file exists on disk.
                If IO.File.Exists(_myCfg.Inv.FrmDLLName) Then
                    myInvTools.SendToInfoWnd("Formular : " & _myCfg.Inv.FrmDLLName)
                End If

                ' The debug file is the SpeedUp.sic beside the add-in, which LgSpdUp loads.
                If IO.File.Exists(LgSpdUp.SicFile) Then
                    myInvTools.SendToInfoWnd("Debug . : " & LgSpdUp.SicFile)
                    ' Only the Debug level gets an extra line; any other level prints nothing
                    ' more.
                    Select Case LgSpdUp.Main.Level
                        Case SI.Level.Debug
                            myInvTools.SendToInfoWnd("Debug . : Debug")
                        Case Else

                    End Select
                End If

                myInvTools.SendToInfoWnd("und weiter gehts ...")
            End Set
        End Property

        ''' <summary>
        ''' Inventor reads ClientId to identify the add-in. AddInGuid builds it from the
        ''' GuidAttribute on this class, so it is that GUID in braces, or an empty string if the
        ''' attribute cannot be read.
        ''' </summary>
        Public ReadOnly Property ClientIdString() As String Implements Inventor.ApplicationAddInServer.ClientId
            Get
                Return AddInGuid(GetType(SpeedUpSrv))
            End Get
        End Property

        Public ReadOnly Property InfoWin() As InfoForm
            Get
                Return _myInfoForm
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing, so no automation object is offered to other Inventor clients.
        ''' </summary>
        Public ReadOnly Property Automation() As Object Implements Inventor.ApplicationAddInServer.Automation
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Required member of ApplicationAddInServer. The body is empty, so a call does nothing.
        ''' </summary>
        Public Sub ExecuteCommand(ByVal commandId As Integer) Implements Inventor.ApplicationAddInServer.ExecuteCommand
        End Sub
#End Region

#Region "Event Handlers"

        ''' <summary>
        ''' Only logs the command-bar reset; the Try block contains no work, so nothing is rebuilt
        ''' here.
        ''' </summary>
        Private Sub myUserInterFaceEvent_OnResetCommandBars(ByVal commandBars As Inventor.ObjectsEnumerator, ByVal context As Inventor.NameValueMap)
            LgSpdUp.Main.LogMessage("UserInterfaceEvents_OnResetCommandBars ")
            Try

            Catch ex As Exception
                LgSpdUp.Main.LogException("OnResetCommandBars", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Dispatches on the internal command name. The print command stamps a date on drawings.
        ''' Component deselect and change-component feed the iPart drop form. Computing an iPart row
        ''' starts a drop and snapshots the edited document's properties. Any other command name is
        ''' only traced.
        ''' </summary>
        Private Sub UserInputEvents_OnActivateCommand(ByVal commandName As String, ByVal context As Inventor.NameValueMap)
            Log_Event(_lEv, EvType.OnActivateCommand, commandName, Nothing, Nothing, context)
            Select Case commandName
                Case "AppFilePrintCmd"
                    ' AppFilePrintCmd: only drawing documents, and only while PrtMode is on, get a
                    ' print-date stamp.
                    Dim oDoc = _oApp.ActiveDocument

                    If oDoc.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then

                        If _myCfg.Inv.PrtMode Then

                            Try
                                LgSpdUp.Main.LogMessage("OnActivateCommand: " & commandName & " " & context.Count.ToString)
                                ' A configured PrtNam is used as is. If it is empty, the value
                                ' comes from myButtons.GetDllInfo with the key DRUCKDATUM.
                                Dim myStr As String = _myCfg.Inv.PrtNam
                                If myStr = "" Then myStr = CStr(myButtons.GetDllInfo("DRUCKDATUM", _myCfg))
                                ' Any exception from reading the name or stamping the date is
                                ' swallowed, so this handler always returns normally.
                                mod_PrintDate.SetPrintDate(_oApp.ActiveDocument, myStr)
                            Catch ex As System.Exception
                            End Try

                        End If
                    End If

                ' While a drop is running under iPartMode, this command sets DropKindAktiv.
                ' OnStopCommand clears it again when the default command stops.
                Case "AssemblyPlaceDeselComponentCmd"

                    If _myCfg.Inv.iPartMode Then
                        If _frmDrop.DropAktiv Then
                            _frmDrop.DropKindAktiv = True
                        End If
                    End If

                ' Not gated by iPartMode. It finds the selected node in the AmBrowserArrangement
                ' pane and takes the first file referenced by that node's document as the iPart.
                ' It then marks the drop active on the form and snapshots the edit document's
                ' properties.
                Case "PartComputeiPartRowCtxCmd"

                    ' Reset before the search; otherwise a flag left over from an earlier search
                    ' would stop the recursion at its first step.
                    _lExit = False
                    Dim oBrwsPanel As BrowserPane = _oApp.ActiveDocument.BrowserPanes.Item("AmBrowserArrangement")
                    GetSelectedItems(oBrwsPanel.TopNode.BrowserNodes)
                    Dim oBrwsNodeDefi As BrowserNodeDefinition = _oNode.BrowserNodeDefinition
                    Dim oBrwsPartDoc As _Document = oBrwsNodeDefi.Parent
                    ' Item(1) is the first referenced file of the node's document. Its full name
                    ' becomes iPartFullname on the drop form and is echoed to the info window.
                    Dim oRefFileDesc As ReferencedFileDescriptor = oBrwsPartDoc.ReferencedFileDescriptors.Item(1)
                    myInvTools.SendToInfoWnd("Tabelle aktiviert ...")
                    myInvTools.SendToInfoWnd("iPart             " & oRefFileDesc.FullFileName())


                    _frmDrop.DropAktiv = True
                    _frmDrop.iPartFullname = oRefFileDesc.FullFileName

                    ' The properties of the document being edited are saved here. OnStopCommand
                    ' restores them when the default command ends the drop.
                    _propSave = New InvPropsCls(_oApp.ActiveEditDocument)
                    _propSave.Save()

                ' Same node lookup as the row-compute case, but it runs only under iPartMode and
                ' takes no property snapshot.
                Case "AssemblyChangeComponentCmd"
                    If _myCfg.Inv.iPartMode Then
                        _lExit = False
                        Dim oBrwsPanel As BrowserPane = _oApp.ActiveDocument.BrowserPanes.Item("AmBrowserArrangement")
                        GetSelectedItems(oBrwsPanel.TopNode.BrowserNodes)
                        Dim oBrwsNodeDefi As BrowserNodeDefinition = _oNode.BrowserNodeDefinition
                        Dim oBrwsPartDoc As _Document = oBrwsNodeDefi.Parent
                        Dim oRefFileDesc As ReferencedFileDescriptor = oBrwsPartDoc.ReferencedFileDescriptors.Item(1)

                        Dim myFullname = oRefFileDesc.FullFileName
                        myInvTools.SendToInfoWnd("Komponente ändern ...")
                        myInvTools.SendToInfoWnd("iPart             " & oRefFileDesc.FullFileName())

                        _frmDrop.DropAktiv = True
                        _frmDrop.iPartFullname = myFullname
                    End If

            End Select
        End Sub
        ''' <summary>
        ''' Depth-first search of the browser tree that enters only expanded nodes. A selected node
        ''' is stored in _oNode and _lExit is set, which stops each enclosing level. Example: root
        ''' children A, expanded and holding selected A2, then B, not selected. The outer loop
        ''' recurses into A, finds A2 and sets _lExit; back in the outer loop B fails the Selected
        ''' test, the _lExit test exits, and _oNode is A2. If nothing is selected, _oNode keeps its
        ''' previous value.
        ''' </summary>
        Private Sub GetSelectedItems(ByVal nodes As BrowserNodesEnumerator)
            For Each oItem In nodes
                Dim oNode As BrowserNode = oItem
                If oNode.Selected Then
                    _lExit = True
                    _oNode = oNode
                    Exit Sub
                End If
                ' Reached after a deeper call returns. It makes a hit found inside a child stop
                ' this level's loop as well.
                If _lExit Then Exit Sub

                ' Collapsed branches are skipped, so a selected node inside a collapsed branch is
                ' not found.
                If oNode.Expanded Then
                    GetSelectedItems(oNode.BrowserNodes)
                End If
            Next
        End Sub


        ''' <summary>
        ''' Only traces the drag; HandlingCode is left as it was passed in.
        ''' </summary>
        Private Sub UserInputEvents_OnDrag(ByVal DragState As Inventor.DragStateEnum, ByVal ShiftKeys As Inventor.ShiftStateEnum, ByVal ModelPosition As Inventor.Point, ByVal ViewPosition As Inventor.Point2d, ByVal View As Inventor.View, ByVal AdditionalInfo As Inventor.NameValueMap, ByRef HandlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.OnDrag)
        End Sub

        ''' <summary>
        ''' Only traces the started command.
        ''' </summary>
        Private Sub UserInputEvents_OnStartCommand(ByVal commandId As Inventor.CommandIDEnum)
            Log_Event(_lEv, EvType.OnStartCommand, commandId)
        End Sub
        ''' <summary>
        ''' Stopping the default command closes an iPart drop and resets silent mode and autosave.
        ''' Stopping the create-drawing-view command performs the pending drawing autosave. Other
        ''' command ids are only traced.
        ''' </summary>
        Private Sub UserInputEvents_OnStopCommand(ByVal commandId As Inventor.CommandIDEnum)
            Log_Event(_lEv, EvType.OnStopCommand, commandId)

            Select Case commandId
                Case CommandIDEnum.kDefaultCommand
                    If _myCfg.Inv.iPartMode Then

                        ' Only an active drop is closed: both drop flags are cleared and the saved
                        ' properties are restored once. The Nothing check makes a second stop
                        ' harmless.
                        If _frmDrop.DropAktiv Then
                            _frmDrop.DropKindAktiv = False
                            _frmDrop.DropAktiv = False
                            If Not IsNothing(_propSave) Then
                                _propSave.Restore()
                                _propSave = Nothing
                            End If
                            myInvTools.SendToInfoWnd("Bibliothek iPart Ende ...")
                        End If
                    End If
                    ' SilentOperation is switched on by the drop branch of OnSaveDocument. Every
                    ' stop of the default command turns it off and clears the autosave flag,
                    ' whether or not a drop was running.
                    _oApp.SilentOperation = False
                    _lIdwAutoSave = False

                Case CommandIDEnum.kCreateDrawingViewCommand

                    If _lIdwAutoSave Then
                        Dim myDrwSheets As DrawingDocument = CType(_oApp.ActiveDocument, DrawingDocument)
                        ' Autosave happens only if the first sheet already holds at least one
                        ' view; otherwise the info window says that nothing was saved.
                        If myDrwSheets.Sheets.Item(1).DrawingViews.Count > 0 Then

                            ' The drawing name comes from the first referenced document: same
                            ' folder and base name, with the extension .idw. Example: Shaft.ipt in
                            ' folder D gives D\Shaft.idw. The drawing also takes over the model's
                            ' display name before Save is called.
                            Dim iStr As String = myDrwSheets.AllReferencedDocuments.Item(1).FullFileName()
                            Dim iDisName As String = myDrwSheets.AllReferencedDocuments.Item(1).DisplayName()

                            iStr = IO.Path.GetDirectoryName(iStr) & "\" & IO.Path.GetFileNameWithoutExtension(iStr) & ".idw"

                            myDrwSheets.DisplayName = iDisName
                            myDrwSheets.FullFileName = iStr

                            myInvTools.SendToInfoWnd("AutoSave f�r IDW : " & myDrwSheets.FullFileName)
                            myDrwSheets.Save()
                        Else
                            myInvTools.SendToInfoWnd("Kein Autosave, da keine Ansicht")
                        End If
                    End If
                    ' Cleared after every stop of the create-view command, saved or not, so the
                    ' autosave happens at most once per armed drawing.
                    _lIdwAutoSave = False
            End Select
        End Sub

        ''' <summary>
        ''' Adds this add-in's buttons to the right-click menu. What is added depends on the active
        ''' environment's internal name, FrmMode, the number of selected items and the type of the
        ''' first one. In an assembly the selection is read from the edit document, so a component
        ''' edited in place supplies its own selection.
        ''' </summary>
        Private Sub UserInputEvents_OnContextMenu(ByVal SelectionDevice As Inventor.SelectionDeviceEnum, ByVal AdditionalInfo As Inventor.NameValueMap, ByVal commandBar As Inventor.CommandBar)
            Dim myDoc As Document = _oApp.ActiveDocument
            Dim myUim As UserInterfaceManager = _oApp.UserInterfaceManager

            ' The environment's internal name goes into the fullDocumentName slot, which Log_Event
            ' prints only for OnContextMenu.
            Log_Event(_lEv, EvType.OnContextMenu, SelectionDevice, myUim.ActiveEnvironment.InternalName)

            If myDoc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
                myDoc = _oApp.ActiveEditDocument
            End If

            Dim oSs As SelectSet = myDoc.SelectSet

            If oSs.Count > 0 Then
                If Not IsNothing(oSs.Item(1)) Then
                    ' [Enum].GetName turns the first selected item's numeric object type into its
                    ' ObjectTypeEnum name for the log line.
                    Dim myTpx As String = [Enum].GetName(GetType(ObjectTypeEnum), oSs.Item(1).Type)
                    LgSpdUp.Main.LogMessage("gew�hlt : " & myTpx)
                Else
                    LgSpdUp.Main.LogMessage("nichts ausgew�hlt ! ( oSs.Item(1) = notthing )")
                End If
            Else
                LgSpdUp.Main.LogMessage("nichts ausgew�hlt ! ( Count = 0 )")
            End If

            Try
                ' Only the sheet-metal, part, assembly and drawing environments get extra buttons;
                ' any other environment leaves the menu unchanged.
                Select Case myUim.ActiveEnvironment.InternalName
                    Case "MBxSheetMetalEnvironment"
                        If _myCfg.Inv.FrmMode Then
                            ' With nothing selected the edit button is still offered. With a
                            ' selection it appears only for a part or sheet-metal component
                            ' definition or a component occurrence. The second argument 2 inserts
                            ' it before the control at index 2.
                            If oSs.Count = 0 Then
                                commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                            Else
                                If Not IsNothing(oSs.Item(1)) Then
                                    If oSs.Item(1).Type = ObjectTypeEnum.kPartComponentDefinitionObject Then
                                        commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                    ElseIf oSs.Item(1).Type = ObjectTypeEnum.kComponentOccurrenceObject Then
                                        commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                    ElseIf oSs.Item(1).Type = ObjectTypeEnum.kSheetMetalComponentDefinitionObject Then
                                        commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                    End If
                                End If
                            End If
                        End If
                    ' Same rules as the sheet-metal case.
                    Case "PMxPartEnvironment"
                        If _myCfg.Inv.FrmMode Then
                            If oSs.Count = 0 Then
                                commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                            Else
                                If oSs.Item(1).Type = ObjectTypeEnum.kPartComponentDefinitionObject Then
                                    commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                ElseIf oSs.Item(1).Type = ObjectTypeEnum.kComponentOccurrenceObject Then
                                    commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                ElseIf oSs.Item(1).Type = ObjectTypeEnum.kSheetMetalComponentDefinitionObject Then
                                    commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                End If
                            End If
                        End If

                    ' With FrmMode on, an empty selection gets the edit button and a single
                    ' occurrence gets the edit button plus both _cpyRepl buttons. A single
                    ' assembly definition or occurrence proxy gets only the edit button, and more
                    ' than one item adds nothing. With FrmMode off, only a single occurrence adds
                    ' the two _cpyRepl buttons.
                    Case "AMxAssemblyEnvironment"
                        If _myCfg.Inv.FrmMode Then
                            Select Case oSs.Count
                                Case 0
                                    commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                Case 1
                                    If Not IsNothing(oSs.Item(1)) Then
                                        If oSs.Item(1).Type = ObjectTypeEnum.kComponentOccurrenceObject Then
                                            commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                            commandBar.Controls.AddButton(_cpyRepl1Button.ButtonDefinition, 2)
                                            commandBar.Controls.AddButton(_cpyRepl2Button.ButtonDefinition, 2)

                                            ' The same buttons are also placed in the submenu
                                            ' whose display name is Komponente, found by scanning
                                            ' the menu's popup controls. The loop bound is read
                                            ' once, and the buttons added to the submenu do not
                                            ' change the top-level count.
                                            For i = 1 To commandBar.Controls.Count
                                                If commandBar.Controls.Item(i).ControlType = ControlTypeEnum.kPopupControl Then
                                                    Dim oCbco As CommandBarControl = commandBar.Controls.Item(i)
                                                    If oCbco.DisplayName = "Komponente" Then
                                                        oCbco.CommandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                                        oCbco.CommandBar.Controls.AddButton(_cpyRepl1Button.ButtonDefinition, 2)
                                                        oCbco.CommandBar.Controls.AddButton(_cpyRepl2Button.ButtonDefinition, 2)
                                                    End If
                                                End If
                                            Next
                                        ElseIf oSs.Item(1).Type = ObjectTypeEnum.kAssemblyComponentDefinitionObject Then
                                            commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)

                                        ElseIf oSs.Item(1).Type = ObjectTypeEnum.kComponentOccurrenceProxyObject Then
                                            commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                        Else
                                        End If
                                    End If

                                Case Is > 1
                            End Select
                        Else
                            Select Case oSs.Count
                                Case 1
                                    If Not IsNothing(oSs.Item(1)) Then
                                        If oSs.Item(1).Type = ObjectTypeEnum.kComponentOccurrenceObject Then
                                            commandBar.Controls.AddButton(_cpyRepl1Button.ButtonDefinition, 2)
                                            commandBar.Controls.AddButton(_cpyRepl2Button.ButtonDefinition, 2)

                                            For i = 1 To commandBar.Controls.Count
                                                If commandBar.Controls.Item(i).ControlType = ControlTypeEnum.kPopupControl Then
                                                    Dim oCbco As CommandBarControl = commandBar.Controls.Item(i)
                                                    If oCbco.DisplayName = "Komponente" Then
                                                        oCbco.CommandBar.Controls.AddButton(_cpyRepl1Button.ButtonDefinition, 2)
                                                        oCbco.CommandBar.Controls.AddButton(_cpyRepl2Button.ButtonDefinition, 2)
                                                    End If
                                                End If
                                            Next
                                        Else
                                        End If
                                    End If

                                Case Is > 1
                            End Select
                        End If
                    ' Drawings get the edit button only when GetDllInfo returns YES for FRM_IDW,
                    ' the same condition used for the drawing ribbon.
                    Case "DLxDrawingEnvironment"
                        If _myCfg.Inv.FrmMode Then
                            If _myCfg.Inv.FrmMode Then
                                Dim myString As String = CStr(myButtons.GetDllInfo("FRM_IDW", _myCfg))
                                If myString = "YES" Then
                                    commandBar.Controls.AddButton(_edPrpButton.ButtonDefinition, 2)
                                End If
                            End If
                        End If
                End Select
            Catch ex As Exception
                ' Any failure while extending the menu is logged and not rethrown; buttons added
                ' before the failure stay in the menu.
                LgSpdUp.Main.LogException("OnContextMenu", ex)
            End Try
        End Sub

        ''' <summary>
        ''' When Inventor resets the ribbon, the add-in's tabs are rebuilt by
        ''' CreateOrUpdateRibbonInterface, which first deletes any old copy.
        ''' </summary>
        Private Sub myUserInterFaceEvent_OnResetRibbonInterface(ByVal context As Inventor.NameValueMap)
            Log_Event(_lEv, EvType.OnResetRibbonInterface, context:=context)
            Try
                CreateOrUpdateRibbonInterface()
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("OnResetRibbonInterface", ex)
            End Try
        End Sub

        Private Sub UserInterfaceEvents_OnResetShortcuts(ByVal context As Inventor.NameValueMap)
            Log_Event(_lEv, EvType.OnResetShortcuts, context:=context)
        End Sub


#Region "Evaluator"

        ''' <summary>
        ''' Evaluator used to build names for new iPart variants. OnSaveDocument creates a new one
        ''' for each first save, and WithEvents routes its GetVariable requests to
        ''' myInvEval_GetVariable.
        ''' </summary>
        Private WithEvents _myInvEval As myEvaluator

#End Region

#Region "Document"

        ''' <summary>
        ''' Before a save it applies the form hook, names and places new iPart drop variants,
        ''' presets their properties, and may copy a drawing's view scale to a property. After a
        ''' save it clears NotSavedIAM. Errors are logged, and Inventor always gets
        ''' kEventNotHandled.
        ''' </summary>
        Private Sub myAppEvent_OnSaveDocument(oSaveDoc As _Document, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_Save______Document, oSaveDoc, , beforeOrAfter, context)

            Try
                Select Case beforeOrAfter

                    Case EventTimingEnum.kBefore

                        _lIdwAutoSave = False

                        If _myCfg.Inv.FrmMode Then
                            ' DocSave may return a different document object; from here on that
                            ' object replaces oSaveDoc for the rest of the handler.
                            oSaveDoc = myButtons.DocSave(oSaveDoc, _myCfg)
                        End If

                        ' iPart Library Drop
                        If _myCfg.Inv.iPartMode And _frmDrop.DropAktiv Then

                            ' Suppresses Inventor dialogs while the variant is saved. The
                            ' default-command branch of OnStopCommand turns it off again.
                            _oApp.SilentOperation = True

                            ' Wenn obliegt und keine verzeichnis oder Name definiert ist, Muss Buchse grad erst erzeugt worden sein.
                            If _frmDrop.DropFullFileName.Length = 0 Then
                                ' A new evaluator is created for each variant. The four
                                ' myEvalFunctions calls are made against the saved document's
                                ' property sets and parameters before any Eval call below.
                                _myInvEval = New myEvaluator
                                myEvalFunctions.GetProperty("", oSaveDoc.PropertySets)
                                myEvalFunctions.GetParameter("", "V", oSaveDoc)
                                myEvalFunctions.GetParameterModel("", "V", oSaveDoc)
                                myEvalFunctions.GetParameterUser("", "V", oSaveDoc)

                                Try
                                    ' BrowserName is an expression evaluated into the display
                                    ' name. If evaluation throws, the exception message becomes
                                    ' the display name, so the failure shows up in the browser.
                                    oSaveDoc.DisplayName = _myInvEval.Eval(_frmDrop.BrowserName)
                                Catch ex As Exception
                                    oSaveDoc.DisplayName = ex.Message
                                End Try

                                Dim myVarFile As String = ""
                                Dim myVarPath As String = ""

                                Try
                                    ' The file and folder expressions are evaluated separately,
                                    ' and each result goes through MyTools character filtering for
                                    ' file names or path names before it is used.
                                    myVarFile = _myInvEval.Eval(_frmDrop.VarianteEvalFile)
                                    myVarFile = MyTools.RemoveInvalidFileNameChars(myVarFile)

                                    myVarPath = _myInvEval.Eval(_frmDrop.VarianteEvalPfad)
                                    myVarPath = MyTools.RemoveInvalidPathNameChars(myVarPath)

                                    ' A missing folder is created. If creation fails, the user is
                                    ' shown the message and the drop form's root folder is used
                                    ' instead.
                                    If Not IO.Directory.Exists(myVarPath) Then
                                        Try
                                            IO.Directory.CreateDirectory(myVarPath)
                                        Catch MyERR As Exception
                                            MessageBox.Show("Pfad : " & myVarPath & vbCrLf & vbCrLf & "Meldung : " & MyERR.Message & vbCrLf & vbCrLf & "Pfad wird in die Root gesetzt!", "Fehler beim Pfad anlegen !  ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            myVarPath = _frmDrop.root
                                        End Try
                                    End If

                                    ' The full name is the folder, a backslash and the file name.
                                    ' The form stores it as both the variant and drop file name,
                                    ' so the next save of this variant takes the Else branch
                                    ' below.
                                    oSaveDoc.FullFileName = myVarPath & "\" & myVarFile

                                    _frmDrop.VarianteFullFileName = oSaveDoc.FullFileName
                                    _frmDrop.DropFullFileName = oSaveDoc.FullFileName
                                    _frmDrop.DropBrowsername = oSaveDoc.DisplayName

                                Catch ex As Exception
                                    ' Any naming failure is shown to the user, the expressions and
                                    ' their partial results are written to the info window, and
                                    ' the document is given a fixed error file name instead.
                                    MessageBox.Show("Fehler in Namenserzeugung : " & ex.Message, "SpeedUp iPart Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    myInvTools.SendToInfoWnd("VarianteEvalFile . " & _frmDrop.VarianteEvalFile)
                                    myInvTools.SendToInfoWnd("Dateiname  ....... " & myVarFile)
                                    myInvTools.SendToInfoWnd("VarianteEvalPfad . " & _frmDrop.VarianteEvalPfad)
                                    myInvTools.SendToInfoWnd("Pfad ............. " & myVarPath)
                                    oSaveDoc.FullFileName = "c:\TEMP\ERROR.IPT"
                                End Try

                                Try
                                    Dim myProps As ArrayList = _frmDrop.VariantenPropertyData
                                    Dim myDocProp As New InvPropsCls(oSaveDoc)
                                    myInvTools.SendToInfoWnd("Property Vorbelegung : ")
                                    For Each itm In myProps
                                        Dim myKey As String = CStr(itm(0))
                                        If myKey.Length > 0 Then
                                            ' The key must contain ->, and the property name is
                                            ' taken from index 3 on. The prefix must therefore be
                                            ' exactly one character, and an empty name after the
                                            ' marker skips the row.
                                            If InStr(myKey, "->") > 0 Then
                                                Dim myPrpName As String = myKey.Substring(3)
                                                Dim myKeyType = myKey.Substring(0, 1)
                                                If myPrpName.Length > 0 Then
                                                    myInvTools.SendToInfoWnd("   " + myKeyType + "->" + myPrpName + "  -  " + itm(1))

                                                    ' A prefix other than U, I, D or E is ignored
                                                    ' without a message.
                                                    Select Case myKeyType
                                                        Case "U"
                                                            myDocProp.User(myPrpName, "", InvPropsCls.ValExpEnum.Expression) = itm(1)
                                                        Case "I"
                                                            ' [Enum].Parse needs the text after -> to match an
                                                            ' enum member name exactly. A mismatch throws, the
                                                            ' catch below shows it, and the rows after it are
                                                            ' not applied.
                                                            Dim myStr As PropertiesForSummaryInformationEnum = [Enum].Parse(GetType(PropertiesForSummaryInformationEnum), myPrpName)
                                                            myDocProp.InvSum(myStr, InvPropsCls.ValExpEnum.Expression) = itm(1)
                                                        Case "D"
                                                            Dim myStr As PropertiesForDocSummaryInformationEnum = [Enum].Parse(GetType(PropertiesForDocSummaryInformationEnum), myPrpName)
                                                            myDocProp.DocSum(myStr, InvPropsCls.ValExpEnum.Expression) = itm(1)
                                                        Case "E"
                                                            Dim myStr As PropertiesForDesignTrackingPropertiesEnum = [Enum].Parse(GetType(PropertiesForDesignTrackingPropertiesEnum), myPrpName)
                                                            myDocProp.Design(myStr, InvPropsCls.ValExpEnum.Expression) = itm(1)
                                                    End Select
                                                End If
                                            End If
                                        End If
                                    Next itm
                                    myInvTools.SendToInfoWnd("Save Variante : " & oSaveDoc.FullDocumentName)
                                Catch ex As Exception
                                    MessageBox.Show("Fehler in Der Property Vorbelegung : " & ex.Message, "SpeedUp Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try

                            Else
                                ' Later saves of a drop reuse stored names. A document without a
                                ' file name gets the stored browser name and file name; one that
                                ' already has a file name keeps it.
                                Try
                                    If oSaveDoc.FullFileName.Length = 0 Then
                                        oSaveDoc.DisplayName = _frmDrop.DropBrowsername
                                        myInvTools.SendToInfoWnd("Save f�r Variante .. " & oSaveDoc.FullDocumentName)
                                        oSaveDoc.FullFileName = _frmDrop.DropFullFileName
                                    Else
                                        myInvTools.SendToInfoWnd("Save f�r Variante ... " & oSaveDoc.FullDocumentName)
                                    End If
                                Catch ex As Exception
                                    LgSpdUp.Main.LogException("Der Fehler der keiner ist ", ex)
                                End Try
                            End If

                        End If

                        ' Only drawings are handled here. With ScaMode on and at least one
                        ' referenced document, ScaleToProp.FirstViewScaleToProp is called with the
                        ' property name from ScaNam. Part and assembly documents fall through
                        ' unchanged.
                        Select Case oSaveDoc.DocumentType

                            Case DocumentTypeEnum.kDrawingDocumentObject
                                If _myCfg.Inv.ScaMode Then
                                    Dim oIdwDoc = CType(oSaveDoc, DrawingDocument)
                                    If oIdwDoc.ReferencedDocuments.Count > 0 Then
                                        ScaleToProp.FirstViewScaleToProp(oSaveDoc, _myCfg.Inv.ScaNam)
                                    End If
                                End If

                            Case DocumentTypeEnum.kPartDocumentObject

                            Case DocumentTypeEnum.kAssemblyDocumentObject

                        End Select

                    Case EventTimingEnum.kAfter
                        ' A completed save clears NotSavedIAM, the flag that OnNewDocument sets
                        ' for new assemblies under iPartMode.
                        If _myCfg.Inv.iPartMode Then
                            _frmDrop.NotSavedIAM = False
                        End If

                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("On_Save___Document", ex)

            End Try

            ' Set after the Try block, so even a save that failed in this handler is reported as
            ' not handled.
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub
        ''' <summary>
        ''' Opening any document cancels a pending drawing autosave; otherwise only the event is
        ''' traced.
        ''' </summary>
        Private Sub myAppEvent_OnOpenDocument(oDoc As _Document, ByVal fullDocumentName As String, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_Open______Document, oDoc, fullDocumentName, beforeOrAfter, context)

            _lIdwAutoSave = False

            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' Builds one trace entry: the event name, a before/after tag, an event-specific detail
        ''' and, when oObj is a document, its file name. It then adds per-event lines and every
        ''' context entry, and writes the result to the main logger. Nothing happens while lEv is
        ''' False.
        ''' </summary>
        Private Sub Log_Event(ByVal lEv As Boolean, cProc As EvType, Optional oObj As Object = Nothing, Optional fullDocumentName As String = Nothing, Optional beforeOrAfter As EventTimingEnum = Nothing, Optional context As NameValueMap = Nothing)
            If Not lEv Then Exit Sub

            Dim myBAout As String = ""
            Dim myInfo As String = ""


            ' The timing tag is padded so that kBefore, kAfter and kAbort entries line up in the
            ' log.
            If Not IsNothing(beforeOrAfter) Then

                Select Case beforeOrAfter
                    Case EventTimingEnum.kBefore
                        myBAout = " - _kBefore_"
                    Case EventTimingEnum.kAfter
                        myBAout = " - _kAfter__"
                    Case EventTimingEnum.kAbort
                        myBAout = " - _kAbort__"
                End Select
            End If

            ' For OnContextMenu the fullDocumentName slot carries the environment name, not a file
            ' name.
            If cProc = EvType.OnContextMenu Then
                myInfo = " - " & fullDocumentName
            End If

            ' For OnActivateCommand, oObj carries the command name string.
            If cProc = EvType.OnActivateCommand Then myInfo = " - " + oObj

            ' For start and stop, oObj carries the CommandIDEnum, printed by its enum name.
            If cProc = EvType.OnStopCommand Then
                Dim myStopCommand As CommandIDEnum = CType(oObj, CommandIDEnum)
                myInfo = " - " & myStopCommand.ToString
            End If

            If cProc = EvType.OnStartCommand Then
                Dim myStartCommand As CommandIDEnum = CType(oObj, CommandIDEnum)
                myInfo = " - " & myStartCommand.ToString
            End If

            ' For document changes, oObj carries the CommandTypesEnum reasons. Only a single exact
            ' value is named; a combination of flags matches no case and adds nothing.
            If cProc = EvType.On_Change____Document Then
                Select Case CType(oObj, CommandTypesEnum)
                    Case CommandTypesEnum.kEditMaskCmdType
                        myInfo = " - " & "kEditMaskCmdType"
                    Case CommandTypesEnum.kFileOperationsCmdType
                        myInfo = " - " & "kFileOperationsCmdType"
                    Case CommandTypesEnum.kFilePropertyEditCmdType
                        myInfo = " - " & "kFilePropertyEditCmdType"
                    Case CommandTypesEnum.kNonShapeEditCmdType
                        myInfo = " - " & "kNonShapeEditCmdType"
                    Case CommandTypesEnum.kQueryOnlyCmdType
                        myInfo = " - " & "kQueryOnlyCmdType"
                    Case CommandTypesEnum.kReferencesChangeCmdType
                        myInfo = " - " & "kReferencesChangeCmdType"
                    Case CommandTypesEnum.kSchemaChangeCmdType
                        myInfo = " - " & "kSchemaChangeCmdType"
                    Case CommandTypesEnum.kShapeEditCmdType
                        myInfo = " - " & "kShapeEditCmdType"
                    Case CommandTypesEnum.kUpdateWithReferencesCmdType
                        myInfo = " - " & "kUpdateWithReferencesCmdType"
                End Select
            End If

            ' oObj is tried as a document. When it is a string, enum, window or Nothing, the
            ' conversion or the FullFileName call throws, and that error is ignored.
            Try
                Dim myDoc As _Document = oObj
                myInfo = myInfo & "- " & myDoc.FullFileName
            Catch ex As Exception
            End Try


            ' ClsLog gathers the header and the Log calls below; WriteLog sends the whole entry to
            ' LgSpdUp.Main at the end.
            Dim logg As New ClsLog(cProc.ToString & myBAout & myInfo)

            Try
                Select Case cProc
                    Case EvType.On_Migrate___Document

                    Case EvType.On_Change____Document

                    ' Open, close, initialize and file-metadata events log the name slot, writing
                    ' the word Nothing when none was passed.
                    Case EvType.On_Open______Document
                        If Not IsNothing(fullDocumentName) Then
                            logg.Log("cProc", "fullDocumentName", fullDocumentName)
                        Else
                            logg.Log("cProc", "fullDocumentName", "Nothing")
                        End If

                    Case EvType.On_Save______Document

                    Case EvType.On_Close_____Document
                        If Not IsNothing(fullDocumentName) Then
                            logg.Log("cProc", "fullDocumentName", fullDocumentName)
                        Else
                            logg.Log("cProc", "fullDocumentName", "Nothing")
                        End If

                    Case EvType.On_Activate__Document

                    Case EvType.On_DeactivateDocument

                    Case EvType.On_InitializeDocument
                        If Not IsNothing(fullDocumentName) Then
                            logg.Log("cProc", "cDocName", fullDocumentName)
                        Else
                            logg.Log("cProc", "cDocName", "Nothing")
                        End If

                    Case EvType.OnPopulateFileMetadata
                        If Not IsNothing(fullDocumentName) Then
                            logg.Log("cProc", "formulae", fullDocumentName)
                        Else
                            logg.Log("cProc", "formulae", "Nothing")
                        End If

                        ' For file metadata, oObj is the FileMetadata collection, and each item's
                        ' display name and file name are logged.
                        Dim oItm As ObjectsEnumerator = oObj
                        If Not IsNothing(oItm) Then
                            Try
                                For Each itm In oItm
                                    logg.Log("cProc", "FileMetadataObjects", itm.DisplayName)
                                    logg.Log("cProc", "FileMetadataObjects", itm.FileName)
                                Next
                            Catch ex As Exception
                                logg.Log("cProc", "FileMetadataObjects EX", ex.Message)
                            End Try
                        End If

                    Case EvType.OnActivateCommand

                    Case EvType.OnStopCommand

                    Case EvType.OnStartCommand

                    ' Dockable-window, view and project events log the object's caption or file
                    ' name; an error while reading it is logged in its place.
                    Case EvType.OnShow
                        Dim myDoW As DockableWindow = oObj
                        If Not IsNothing(myDoW) Then
                            Try
                                logg.Log("cProc", "DockableWindow", myDoW.Caption)
                            Catch ex As Exception
                                logg.Log("cProc", "DockableWindow EX", ex.Message)
                            End Try

                        End If

                    Case EvType.OnHide
                        Dim myDoW As DockableWindow = oObj
                        If Not IsNothing(myDoW) Then
                            Try
                                logg.Log("cProc", "DockableWindow", myDoW.Caption)
                            Catch ex As Exception
                                logg.Log("cProc", "DockableWindow EX", ex.Message)
                            End Try

                        End If

                    Case EvType.OnCloseView
                        Dim myDoW As Inventor.View = oObj
                        If Not IsNothing(myDoW) Then
                            Try
                                logg.Log("cProc", "viewObject", myDoW.Caption)
                            Catch ex As Exception
                                logg.Log("cProc", "viewObject EX", ex.Message)
                            End Try
                        End If

                    Case EvType.OnActiveProjectChanged
                        Dim myProject As DesignProject = oObj
                        If Not IsNothing(myProject) Then
                            Try
                                logg.Log("cProc", "DesignProject", myProject.FullFileName)
                            Catch ex As Exception
                                logg.Log("cProc", "DesignProject EX", ex.Message)
                            End Try
                        End If
                    Case EvType.OnContextMenu
                        logg.Log("cProc", "OnContextMenu", "OnContextMenu")

                End Select

                ' Every entry of the context map is logged. An error while enumerating is logged
                ' in place of the remaining entries.
                If Not IsNothing(context) Then
                    Try
                        For Each itm In context
                            logg.Log("context", "context", itm)
                        Next
                    Catch ex As Exception
                        logg.Log("context", "context", ex.Message)
                    End Try
                End If

            Catch ex As Exception

            End Try

            ' Written even when building the detail lines failed, because that failure is
            ' swallowed by the empty Catch above.
            logg.WriteLog(LgSpdUp.Main, Nothing)

        End Sub

        ''' <summary>
        ''' During an active drop under iPartMode, every proposed file name becomes drop-active-
        ''' plus mod_Tools.UniqueFileName plus .ipt and is marked overridden, and the event is
        ''' reported handled. Otherwise the names stay as proposed and the event is reported not
        ''' handled.
        ''' </summary>
        Private Sub m_FileUiEvents_OnPopulateFileMetadata(fileMetadataObjects As ObjectsEnumerator, formulae As String, context As NameValueMap, ByRef handlingCode As HandlingCodeEnum)
            Log_Event(_lEv, EvType.OnPopulateFileMetadata, fileMetadataObjects, formulae, Nothing, context:=context)

            ' An empty collection leaves handlingCode exactly as it was passed in.
            If fileMetadataObjects.Count > 0 Then
                handlingCode = HandlingCodeEnum.kEventNotHandled

                ' Inventor Library iPart Variant
                If _myCfg.Inv.iPartMode Then
                    If _frmDrop.DropAktiv Then

                        For Each fileMd As FileMetadata In fileMetadataObjects
                            fileMd.FileName = "drop-active-" & mod_Tools.UniqueFileName() & ".ipt"
                            fileMd.FileNameOverridden = True
                        Next fileMd

                        handlingCode = HandlingCodeEnum.kEventHandled
                    End If
                End If


            End If

        End Sub
        ''' <summary>
        ''' After a document is activated with DisMode on, the configured commands are processed by
        ''' CmdDisable again.
        ''' </summary>
        Private Sub myAppEvent_OnActivateDocument(oDoc As _Document, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_Activate__Document, oDoc, , beforeOrAfter, context)

            Try
                Select Case beforeOrAfter

                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter
                        If _myCfg.Inv.DisMode Then
                            CmdDisable()
                        End If
                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("OnActivateDocument", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' After the active project changes with DisMode on, CmdDisable runs again.
        ''' </summary>
        Private Sub myAppEvent_OnActiveProjectChanged(projectObject As DesignProject, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.OnActiveProjectChanged, projectObject, , beforeOrAfter, context:=context)

            Try
                Select Case beforeOrAfter

                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter
                        If _myCfg.Inv.DisMode Then
                            CmdDisable()
                        End If
                    Case EventTimingEnum.kAbort
                End Select

            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("OnActiveProjectChanged", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' Only traces the close; each timing case is empty.
        ''' </summary>
        Private Sub myAppEvent_OnCloseDocument(oDoc As _Document, ByVal fullDocumentName As String, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_Close_____Document, oDoc, fullDocumentName, beforeOrAfter, context)

            Select Case beforeOrAfter
                Case EventTimingEnum.kBefore
                Case EventTimingEnum.kAfter
                Case EventTimingEnum.kAbort
            End Select
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub
        ''' <summary>
        ''' After a view closes with DisMode on, CmdDisable runs again.
        ''' </summary>
        Private Sub myAppEvent_OnCloseView(viewObject As Inventor.View, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.OnCloseView, viewObject, , beforeOrAfter, context:=context)

            Try
                Select Case beforeOrAfter
                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter

                        If _myCfg.Inv.DisMode Then
                            CmdDisable()
                        End If

                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("OnCloseView", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' Only traces the deactivation.
        ''' </summary>
        Private Sub myAppEvent_OnDeactivateDocument(oDoc As _Document, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_DeactivateDocument, oDoc, , beforeOrAfter, context)

            Select Case beforeOrAfter
                Case EventTimingEnum.kBefore
                Case EventTimingEnum.kAfter
                Case EventTimingEnum.kAbort
            End Select
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' Only traces; the document's full name is passed in the name slot.
        ''' </summary>
        Private Sub myAppEvent_OnMigrateDocument(oDoc As _Document, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_Migrate___Document, oDoc, oDoc.FullDocumentName, beforeOrAfter, context)
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' reasonsForChange is passed as oObj so that Log_Event can name the change type.
        ''' </summary>
        Private Sub myAppEvent_OnDocumentChange(oDoc As _Document, beforeOrAfter As EventTimingEnum, reasonsForChange As CommandTypesEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_Change____Document, reasonsForChange, oDoc.FullDocumentName, beforeOrAfter, context)

            Try
                Select Case beforeOrAfter
                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter
                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("OnDocumentChange", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub
        ''' <summary>
        ''' Only traces initialization; the document name goes in the name slot.
        ''' </summary>
        Private Sub myAppEvent_OnInitializeDocument(oDoc As _Document, cDocName As String, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_InitializeDocument, oDoc, cDocName, beforeOrAfter, context)

            Try
                Select Case beforeOrAfter
                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter
                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("OnInitializeDocument", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub
        ''' <summary>
        ''' After a new document is created: with DisMode on, commands are disabled; new assemblies
        ''' are marked unsaved under iPartMode; new drawings may arm the autosave flag.
        ''' </summary>
        Private Sub myAppEvent_OnNewDocument(oDoc As _Document, beforeOrAfter As EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.On_New_______Document, oDoc, , beforeOrAfter, context)

            Try
                Select Case beforeOrAfter
                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter

                        If _myCfg.Inv.DisMode Then
                            CmdDisable()
                        End If

                        ' A new assembly is not saved yet: no library drop until it is.
                        If _myCfg.Inv.iPartMode AndAlso oDoc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then
                            _frmDrop.NotSavedIAM = True
                        End If

                        ' For new drawings, autosave is armed when the first context entry's text
                        ' contains IDW in any letter case. A new drawing created while the flag is
                        ' still set clears it without arming it again.
                        If oDoc.DocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
                            Try
                                If _lIdwAutoSave Then
                                    _lIdwAutoSave = False
                                Else
                                    ' The context map is enumerated as a plain sequence and its
                                    ' first element converted to text. An empty map makes
                                    ' ElementAtOrDefault return Nothing, ToString throws, and the
                                    ' empty catch leaves the flag unset.
                                    Dim myActionName As String = CType(context, IEnumerable).Cast(Of Object)().ElementAtOrDefault(0).ToString
                                    If myActionName.ToUpper.IndexOf("IDW") >= 0 Then
                                        _lIdwAutoSave = True
                                    End If
                                End If
                            Catch ex1 As Exception
                            End Try
                        End If


                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("On_New____Document", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' Once Inventor is ready, the info dockable window is looked up before the first
        ''' SendToInfoWnd call. The handler then prints version, licence owner, machine,
        ''' configuration and debug state. On kAfter with DisMode on it runs CmdDisable, and it
        ''' finishes with a ready message.
        ''' </summary>
        Private Sub myAppEvent_OnReady(beforeOrAfter As Inventor.EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.OnReady, beforeOrAfter:=beforeOrAfter, context:=context)

            Try
                InfoForm.DockableWindow_Find(_oApp.UserInterfaceManager)

                Dim thisAssemName As System.Reflection.AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName()
                myInvTools.SendToInfoWnd("Version : " & thisAssemName.Version.ToString)

                myInvTools.SendToInfoWnd("für ....: " & _licFirma)
                myInvTools.SendToInfoWnd("auf ... : " & _licPcName)
                myInvTools.SendToInfoWnd("Konfig : " & _myCfg.FullXmlFileName)
                If IO.File.Exists(_myCfg.Inv.FrmDLLName) Then
                    myInvTools.SendToInfoWnd("Formular : " & _myCfg.Inv.FrmDLLName)
                End If

                If IO.File.Exists(LgSpdUp.SicFile) Then
                    myInvTools.SendToInfoWnd("Debug . : " & LgSpdUp.SicFile)
                    Select Case LgSpdUp.Main.Level
                        Case SI.Level.Debug
                            myInvTools.SendToInfoWnd("Debug . : Debug")
                        Case Else

                    End Select

                End If

                Select Case beforeOrAfter

                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter
                        If _myCfg.Inv.DisMode Then
                            CmdDisable()
                        End If
                    Case EventTimingEnum.kAbort
                End Select
                myInvTools.SendToInfoWnd("startklar ... ")
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("OnReady", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' Before Inventor quits, the library browser window's position is saved under
        ''' iPartBrowser; the other timings do nothing.
        ''' </summary>
        Private Sub myAppEvent_OnQuit(beforeOrAfter As Inventor.EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.OnQuit, beforeOrAfter:=beforeOrAfter, context:=context)

            Try
                Select Case beforeOrAfter
                    Case EventTimingEnum.kBefore
                        MyTools.PositionSave(_myBiboBrowser, "iPartBrowser")
                    Case EventTimingEnum.kAfter
                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("OnQuit", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' After a dockable window is hidden with DisMode on, CmdDisable runs again.
        ''' </summary>
        Private Sub DockableWindowsEvents_OnHide(ByVal dockableWindow As Inventor.DockableWindow, beforeOrAfter As Inventor.EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.OnHide, dockableWindow, , beforeOrAfter, context:=context)

            Try
                Select Case beforeOrAfter

                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter
                        If _myCfg.Inv.DisMode Then
                            CmdDisable()
                        End If
                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("Doclable OnHide", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub


        ''' <summary>
        ''' Only traces the window being shown; the timing cases do nothing.
        ''' </summary>
        Private Sub DockableWindowsEvents_OnShow(ByVal dockableWindow As Inventor.DockableWindow, beforeOrAfter As Inventor.EventTimingEnum, ByVal context As Inventor.NameValueMap, ByRef handlingCode As Inventor.HandlingCodeEnum)
            Log_Event(_lEv, EvType.OnShow, dockableWindow, , beforeOrAfter, context:=context)

            Try
                Select Case beforeOrAfter

                    Case EventTimingEnum.kBefore
                    Case EventTimingEnum.kAfter
                    Case EventTimingEnum.kAbort
                End Select
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("Doclable OnShow", ex)
            End Try
            handlingCode = HandlingCodeEnum.kEventNotHandled
        End Sub

        ''' <summary>
        ''' The evaluator asks for a variable by name, and mod_Tools.GetiPartsVars fills myVal using
        ''' the application, configuration and drop form.
        ''' </summary>
        Private Sub myInvEval_GetVariable(ByVal myName As String, ByRef myVal As Object) Handles _myInvEval.GetVariable
            mod_Tools.GetiPartsVars(_oApp, _myCfg, _frmDrop, myName, myVal)
        End Sub

#End Region


#End Region

#Region "Ribbon"

        ''' <summary>
        ''' Covers the ZeroDoc, Part, Assembly, Presentation and Drawing ribbons in turn. For each
        ''' it deletes the add-in's tab if present, adds the tab and one panel again, and adds
        ''' buttons according to the configuration switches. About and Info are the last two buttons
        ''' on every panel.
        ''' </summary>
        Private Sub CreateOrUpdateRibbonInterface()
            Dim rb As Inventor.Ribbon
            rb = _oApp.UserInterfaceManager.Ribbons.Item("ZeroDoc")
            ' Delete throws when the tab does not exist yet, as on first load. The error is
            ' ignored, so the Add that follows works both on first load and after a reset.
            Try
                rb.RibbonTabs("id_sut_Std").Delete()
            Catch
            End Try

            ' *******************  T : A : B : S :     *******************
            Dim oRibbonTab As Inventor.RibbonTab = rb.RibbonTabs.Add("SpeedUp Tools", "id_sut_Std", _thisGuidString, "", False, False)
            ' *******************  P : A : N : E : L :     *******************
            Dim oRibbonPanel As Inventor.RibbonPanel = oRibbonTab.RibbonPanels.Add("SpeedUp Tools", "SuTstdPanel0", _thisGuidString, "", False)
            ' *******************  B : U : T : T : O : N :     *******************

            oRibbonPanel.CommandControls.AddButton(_SwitchEnvButton.ButtonDefinition, False, True, "", False)

            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mAboutButton.ButtonDefinition, False, True, "", False)

            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mInfoButton.ButtonDefinition, False, True, "", False)


            ' ipt
            rb = _oApp.UserInterfaceManager.Ribbons.Item("Part")
            ' Part ribbon: the conversion button needs CnvMode and the edit button needs FrmMode.
            ' Mode buttons pass True for a large icon, while About and Info pass False.
            Try
                rb.RibbonTabs("id_sut_Ipt").Delete()
            Catch
            End Try

            ' *******************  T : A : B : S :     *******************
            oRibbonTab = rb.RibbonTabs.Add("SpeedUp Tools", "id_sut_Ipt", _thisGuidString, "", False, False)
            ' *******************  P : A : N : E : L :     *******************
            oRibbonPanel = oRibbonTab.RibbonPanels.Add("SpeedUp Tools", "SuTiptPanel0", _thisGuidString, "", False)
            ' *******************  B : U : T : T : O : N :     *******************
            If _myCfg.Inv.CnvMode Then
                ' AddButton arguments: button definition, large icon, show text, target control
                ' and insert-before flag. The empty target and False append the button at the end.
                oRibbonPanel.CommandControls.AddButton(_mUpIptButton.ButtonDefinition, True, True, "", False)
            End If
            If _myCfg.Inv.FrmMode Then
                oRibbonPanel.CommandControls.AddButton(_edPrpButton.ButtonDefinition, True, True, "", False)
            End If
            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mAboutButton.ButtonDefinition, False, True, "", False)

            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mInfoButton.ButtonDefinition, False, True, "", False)

            ' iam
            rb = _oApp.UserInterfaceManager.Ribbons.Item("Assembly")
            ' Assembly ribbon: conversion, PDF and edit buttons depend on the configuration, while
            ' analyse, both _cpyRepl buttons, About and Info are always added.
            Try
                rb.RibbonTabs("id_sut_Iam").Delete()
            Catch ex As Exception
            End Try

            ' *******************  T : A : B : S :     *******************
            oRibbonTab = rb.RibbonTabs.Add("SpeedUp Tools", "id_sut_Iam", _thisGuidString, "", False, False)
            ' *******************  P : A : N : E : L :     *******************
            oRibbonPanel = oRibbonTab.RibbonPanels.Add("SpeedUp Tools", "SuTiamPanel0", _thisGuidString, "", False)
            ' *******************  B : U : T : T : O : N :     *******************
            If _myCfg.Inv.CnvMode Then
                oRibbonPanel.CommandControls.AddButton(_mUpIamButton.ButtonDefinition, True, True, "", False)
            End If

            ' The assembly PDF button needs both the general PdfMode and the assembly-specific
            ' PdfIAM switch.
            If _myCfg.Inv.PdfMode And _myCfg.Inv.PdfIAM Then
                oRibbonPanel.CommandControls.AddButton(_mPdfIamButton.ButtonDefinition, True, True, "", False)
            End If

            If _myCfg.Inv.FrmMode Then
                oRibbonPanel.CommandControls.AddButton(_edPrpButton.ButtonDefinition, True, True, "", False)
            End If

            ' *******************  S : E : P : A : R : A : T : O : R     *******************
            oRibbonPanel.CommandControls.AddSeparator("", False)
            ' *******************  B : U : T : T : O : N :     *******************

            oRibbonPanel.CommandControls.AddButton(_analyseButton.ButtonDefinition, False, True, "", False)
            ' The _cpyRepl buttons are added to the assembly ribbon regardless of FrmMode.
            oRibbonPanel.CommandControls.AddButton(_cpyRepl1Button.ButtonDefinition, False, True, "", False)
            oRibbonPanel.CommandControls.AddButton(_cpyRepl2Button.ButtonDefinition, False, True, "", False)

            ' *******************  S : E : P : A : R : A : T : O : R     *******************
            oRibbonPanel.CommandControls.AddSeparator("", False)
            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mAboutButton.ButtonDefinition, False, True, "", False)

            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mInfoButton.ButtonDefinition, False, True, "", False)



            ' ipn
            rb = _oApp.UserInterfaceManager.Ribbons.Item("Presentation")
            ' Presentation ribbon: only the edit button is conditional, and a separator always
            ' precedes About and Info.
            Try
                rb.RibbonTabs("id_sut_Ipn").Delete()
            Catch
            End Try

            ' *******************  T : A : B : S :     *******************
            oRibbonTab = rb.RibbonTabs.Add("SpeedUp Tools", "id_sut_Ipn", _thisGuidString, "", False, False)
            ' *******************  P : A : N : E : L :     *******************
            oRibbonPanel = oRibbonTab.RibbonPanels.Add("SpeedUp Tools", "SuTipnPanel0", _thisGuidString, "", False)
            ' *******************  B : U : T : T : O : N :     *******************
            If _myCfg.Inv.FrmMode Then
                oRibbonPanel.CommandControls.AddButton(_edPrpButton.ButtonDefinition, True, True, "", False)
            End If
            ' *******************  S : E : P : A : R : A : T : O : R     *******************
            oRibbonPanel.CommandControls.AddSeparator("", False)
            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mAboutButton.ButtonDefinition, False, True, "", False)
            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mInfoButton.ButtonDefinition, False, True, "", False)

            ' idw
            rb = _oApp.UserInterfaceManager.Ribbons.Item("Drawing")
            ' Drawing ribbon: conversion, PDF and edit buttons depend on the configuration.
            ' Analyse, the three list buttons, About and Info are always added.
            Try
                rb.RibbonTabs("id_sut_Idw").Delete()
            Catch
            End Try

            ' *******************  T : A : B : S :     *******************
            oRibbonTab = rb.RibbonTabs.Add("SpeedUp Tools", "id_sut_Idw", _thisGuidString, "", False, False)
            ' *******************  P : A : N : E : L :     *******************
            oRibbonPanel = oRibbonTab.RibbonPanels.Add("SpeedUp Tools", "SuTidwPanel0", _thisGuidString, "", False)
            ' *******************  B : U : T : T : O : N :     *******************

            'Cnv
            If _myCfg.Inv.CnvMode Then
                ' CnvMode adds two drawing buttons, _mUpIdwButton and _mPgIdwButton.
                oRibbonPanel.CommandControls.AddButton(_mUpIdwButton.ButtonDefinition, True, True, "", False)
                oRibbonPanel.CommandControls.AddButton(_mPgIdwButton.ButtonDefinition, True, True, "", False)
            End If
            ' *******************  B : U : T : T : O : N :     *******************

            'Pdf
            If _myCfg.Inv.PdfMode And _myCfg.Inv.PdfIDW Then
                ' The drawing PDF button needs PdfMode together with PdfIDW, and is preceded by
                ' its own separator.
                oRibbonPanel.CommandControls.AddSeparator("", False)
                oRibbonPanel.CommandControls.AddButton(_mPdfIdwButton.ButtonDefinition, True, True, "", False)
            End If

            'Bib
            If _myCfg.Inv.FrmMode Then
                ' The same FRM_IDW check as in OnContextMenu keeps the drawing ribbon and the
                ' drawing menu consistent.
                Dim myString As String = CStr(myButtons.GetDllInfo("FRM_IDW", _myCfg))
                If myString = "YES" Then
                    oRibbonPanel.CommandControls.AddSeparator("", False)
                    oRibbonPanel.CommandControls.AddButton(_edPrpButton.ButtonDefinition, True, True, "", False)
                End If

            End If


            ' *******************  S : E : P : A : R : A : T : O : R     *******************
            oRibbonPanel.CommandControls.AddSeparator("", False)

            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_analyseButton.ButtonDefinition, False, True, "", False)
            ' *******************  S : E : P : A : R : A : T : O : R     *******************
            oRibbonPanel.CommandControls.AddSeparator("", False)

            ' *******************  B : U : T : T : O : N :     *******************

            oRibbonPanel.CommandControls.AddButton(_mOberSammelButton.ButtonDefinition, False, True, "", False)

            ' *******************  B : U : T : T : O : N :     *******************

            oRibbonPanel.CommandControls.AddButton(_mPassListeButton.ButtonDefinition, False, True, "", False)

            ' *******************  B : U : T : T : O : N :     *******************

            oRibbonPanel.CommandControls.AddButton(_mPruefListeButton.ButtonDefinition, False, True, "", False)

            ' *******************  S : E : P : A : R : A : T : O : R     *******************
            oRibbonPanel.CommandControls.AddSeparator("", False)

            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mAboutButton.ButtonDefinition, False, True, "", False)

            ' *******************  B : U : T : T : O : N :     *******************
            oRibbonPanel.CommandControls.AddButton(_mInfoButton.ButtonDefinition, False, True, "", False)

        End Sub

        ''' <summary>
        ''' Returns the GUID of the given type's Guid attribute in braces.
        ''' </summary>
        Private Function AddInGuid(ByVal t As Type) As String
            Dim guidString As String = ""
            Try
                ' Inherited attributes are not searched. If the type carries no GuidAttribute,
                ' attributes(0) throws, the empty catch swallows it, and the empty string is
                ' returned.
                Dim attributes As Object() = t.GetCustomAttributes(GetType(GuidAttribute), False)
                Dim guidAttribute As GuidAttribute = CType(attributes(0), GuidAttribute)
                guidString = "{" + guidAttribute.Value.ToString() + "}"
            Catch
            End Try

            Return guidString
        End Function


        ''' <summary>
        ''' Disables every control definition named in DisCmdList, or deletes it when DisCmdDel is
        ''' True. Each name is handled in its own Try. A name not found, including one already
        ''' deleted by an earlier call, is logged as ERROR and the loop goes on.
        ''' </summary>
        Private Sub CmdDisable()
            Dim dislist As ArrayList = _myCfg.Inv.DisCmdList

            LgSpdUp.Main.LogMessage(String.Format("CmdDisable - Anzahl der Befehle : {0} ", dislist.Count))

            For Each cmd In dislist
                Try
                    Dim CD As ControlDefinition = _oApp.CommandManager.ControlDefinitions(cmd)
                    If Not _myCfg.Inv.DisCmdDel Then
                        CD.Enabled = False
                    Else
                        CD.Delete()
                    End If
                    LgSpdUp.Main.LogMessage(String.Format("CmdDisable -  : {0} ", cmd))
                Catch
                    LgSpdUp.Main.LogMessage(String.Format("CmdDisable - ERROR  : {0} ", cmd))
                End Try
            Next

        End Sub

#End Region

        ''' <summary>
        ''' Event identifiers for Log_Event, whose names are printed with ToString. The document
        ''' event names are padded with underscores to 21 characters each, so they line up in the
        ''' log.
        ''' </summary>
        Public Enum EvType As Integer
            OnActiveProjectChanged = 0
            OnPopulateFileMetadata = 1
            On_InitializeDocument = 2
            On_New_______Document = 3
            On_Open______Document = 4
            On_Save______Document = 5
            On_Close_____Document = 6
            On_Change____Document = 7
            On_Migrate___Document = 8
            On_DeactivateDocument = 9
            On_Activate__Document = 10
            OnContextMenu = 11
            OnStopCommand = 12
            OnStartCommand = 13
            OnReady = 14
            OnQuit = 15
            OnHide = 16
            OnShow = 17
            OnDrag = 18
            OnResetCommandBars = 19
            OnActivateCommand = 20
            OnResetShortcuts = 21
            OnResetRibbonInterface = 22
            OnCloseView = 23
        End Enum

    End Class

End Namespace
