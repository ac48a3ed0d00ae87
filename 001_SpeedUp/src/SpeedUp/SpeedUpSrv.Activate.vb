Imports System.Runtime.CompilerServices
Imports Inventor

Imports SpeedUp.myLib
Imports SpeedUp.myInvLib

<Assembly: InternalsVisibleTo("SpeedUp.Tests")>

Namespace SpeedUp
    Partial Public Class SpeedUpSrv

#Region "Activate / Deactivate"

        ''' <summary>
        ''' Inventor loads the add-in: application, info window and configuration first, then the
        ''' licence. Without a licence it reports that and makes nothing more.
        ''' </summary>
        Public Sub Activate(ByVal addInSiteObject As Inventor.ApplicationAddInSite, ByVal firstTime As Boolean) Implements Inventor.ApplicationAddInServer.Activate
            Try
                ' Prepare must run first. It sets _oApp, the client id, the info window and
                ' _myCfg, and both the licence check (FrmMode, GetComputerNamen) and CreateAddIn
                ' read them. Any exception from here on is caught below, passed to
                ' ErrorCommon.Checkerror and logged, so Inventor gets no exception from Activate
                ' and whatever was made before the failure stays.
                Prepare(addInSiteObject.Application)

                ' Licence as in the setup program: a computer listed by the form DLL, else the
                ' licence helper.
                Dim lOk As Boolean = False
                ' The form-DLL route is tried only when form mode is on in the configuration;
                ' otherwise lOk stays False and the licence helper decides.
                If _myCfg.Inv.FrmMode Then
                    Dim cCnp As String = CStr(myButtons.GetComputerNamen(_myCfg))
                    If Not IsNothing(cCnp) Then
                        ' The machine name is wrapped in '#' on both sides so only a whole entry
                        ' matches. With "#PC1#PC12#", machine "PC1" finds "#PC1#", while machine
                        ' "PC" finds no "#PC#" and gets no licence this way. Contains compares
                        ' case-sensitively, so "pc1" would not match "#PC1#".
                        If cCnp.Contains("#" & System.Environment.MachineName & "#") Then
                            lOk = True
                        End If
                    End If
                End If

                ' Both branches fill the same three fields, so the rest of the class reads the
                ' licence state the same way whichever route gave it.
                If lOk Then
                    _licRegistered = True
                    _licFirma = "Liz. übers Formular : " & _myCfg.Inv.FrmDLLName
                    _licPcName = System.Environment.MachineName
                Else
                    ' The licence helper is only loaded when the form route gave no licence; it is
                    ' kept in _oLic.
                    _oLic = New LicInfo("SpeedUp_Helper.dll", LgSpdUp.Si)
                    _licRegistered = _oLic.RegisterStatus
                    _licFirma = _oLic.Frima
                    _licPcName = _oLic.PcName
                End If

                ' Without a licence, Activate returns before CreateAddIn. No iPart window,
                ' buttons, handlers or ribbon exist then, while the info window and configuration
                ' from Prepare remain; the Nothing checks in Deactivate cover this state.
                If Not _licRegistered Then
                    myInvTools.SendToInfoWnd("Keine Lizenz gefunden!")
                    MessageBox.Show("Keine Lizenz gefunden!" & vbNewLine & vbNewLine & "SpeedUp wird nicht geladen !", "Fataler Fehler !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                CreateAddIn()
            Catch ex As Exception
                ErrorCommon.Checkerror(ex, 0)
                LgSpdUp.Main.LogException("Activate", ex)
            End Try
        End Sub

        ''' <summary>
        ''' What the add-in needs before the licence check: the application, its client id, the
        ''' info window and the configuration (the buttons copy it when they are made).
        ''' </summary>
        Friend Sub Prepare(ByVal oApp As Inventor.Application)
            _oApp = oApp
            ' The client id comes from the add-in GUID of this class. It is passed to the info
            ' window, the iPart window and every button, so they are registered under this add-in.
            _thisGuidString = AddInGuid(GetType(SpeedUpSrv))
            _myInfoForm = New InfoForm(_oApp, _thisGuidString, 0)
            _myCfg = New myCfgCls(eDeploy.RunNormal)
        End Sub

        ''' <summary>
        ''' Everything the add-in makes behind the licence check: iPart window, buttons, event
        ''' handlers and the ribbon tab.
        ''' </summary>
        Friend Sub CreateAddIn()
            ' The drop form is made first because its window handle is hosted in the dockable
            ' window created next.
            _frmDrop = New frm_SelectBibo(_myCfg)
            _myBiboBrowser = _oApp.UserInterfaceManager.DockableWindows.Add(_thisGuidString, "SPEEDUP_IPART", "iPart Bibliothek")
            _myBiboBrowser.AddChild(_frmDrop.Handle)
            ' The position is restored under the key "iPartBrowser", the same key Deactivate saves
            ' it under before deleting the window.
            MyTools.PositionLoad(_myBiboBrowser, "iPartBrowser")
            ' The iPart window is only shown when iPart mode is on in the configuration; it is
            ' created either way.
            _myBiboBrowser.Visible = _myCfg.Inv.iPartMode

            ' Each button gets a display name, an internal name "SpeedUp:…", an Inventor command
            ' type, the client id, the CmdType that selects its action, and two texts. A new
            ' button also needs a field in the list Deactivate walks, or its definition is not
            ' deleted on unload.
            _mAboutButton = New myButtons("Über SpeedUp", "SpeedUp:About", CommandTypesEnum.kQueryOnlyCmdType, _thisGuidString, myButtons.CmdType.About, "Über SpeedUp", "Version und Lizenz")
            _mInfoButton = New myButtons("Info", "SpeedUp:InfoText", CommandTypesEnum.kQueryOnlyCmdType, _thisGuidString, myButtons.CmdType.InfoText, "Hilfetext", "Infofenster ein-/ausblenden")
            _paramButton = New myButtons("Parameter", "SpeedUp:Parameter", CommandTypesEnum.kNonShapeEditCmdType, _thisGuidString, myButtons.CmdType.Parameter, "Parameter", "Parameter")
            _idwOpButton = New myButtons("Zeichnung öffnen", "SpeedUp:OpenIdw", CommandTypesEnum.kFileOperationsCmdType, _thisGuidString, myButtons.CmdType.OpenIdw, "Zeichnung öffnen", "Zeichnung öffnen")
            _pathOButton = New myButtons("Pfad öffnen", "SpeedUp:OpenPath", CommandTypesEnum.kQueryOnlyCmdType, _thisGuidString, myButtons.CmdType.OpenPath, "Pfad öffnen", "Pfad öffnen")
            _analyseButton = New myButtons("Analyse", "SpeedUp:Analyse", CommandTypesEnum.kQueryOnlyCmdType, _thisGuidString, myButtons.CmdType.Analyse, "Analyse", "Referenzen analysieren")
            _SwitchEnvButton = New myButtons("Umgebung", "SpeedUp:SwitchEnv", CommandTypesEnum.kQueryOnlyCmdType, _thisGuidString, myButtons.CmdType.SwitchEnv, "Umgebung umschalten", "Konfiguration umschalten")
            _cpyRepl1Button = New myButtons("Kopieren und Ersetzen", "SpeedUp:CpyRepl1", CommandTypesEnum.kReferencesChangeCmdType, _thisGuidString, myButtons.CmdType.CpyRepl1, "Kopieren und Ersetzen", "Kopieren und eine Komponente ersetzen")
            _cpyRepl2Button = New myButtons("Kopieren und alle Ersetzen", "SpeedUp:CpyRepl2", CommandTypesEnum.kReferencesChangeCmdType, _thisGuidString, myButtons.CmdType.CpyRepl2, "Kopieren und alle Ersetzen", "Kopieren und alle Komponenten ersetzen")
            _edPrpButton = New myButtons("Eigenschaften", "SpeedUp:EditProps", CommandTypesEnum.kFilePropertyEditCmdType, _thisGuidString, myButtons.CmdType.EditProps, "Parameter bearbeiten", "Eigenschaften im Formular bearbeiten")
            _mUpIptButton = New myButtons("Update Teil", "SpeedUp:Iptup", CommandTypesEnum.kShapeEditCmdType, _thisGuidString, myButtons.CmdType.Iptup, "Update Teil", "Teil aktualisieren")
            _mUpIamButton = New myButtons("Update Zusammenbau", "SpeedUp:Iamup", CommandTypesEnum.kShapeEditCmdType, _thisGuidString, myButtons.CmdType.Iamup, "Update Zusammenbau", "Zusammenbau aktualisieren")
            _mUpIdwButton = New myButtons("Update Zeichnung", "SpeedUp:Idwup", CommandTypesEnum.kNonShapeEditCmdType, _thisGuidString, myButtons.CmdType.Idwup, "Update Zeichnung", "Zeichnung aktualisieren")
            _mPgIdwButton = New myButtons("Bereinigen", "SpeedUp:Purge", CommandTypesEnum.kNonShapeEditCmdType, _thisGuidString, myButtons.CmdType.Purge, "Komponenten löschen", "Nicht verwendete Stile und Definitionen löschen")
            _mPdfIamButton = New myButtons("PDF Zusammenbau", "SpeedUp:IamPdf", CommandTypesEnum.kQueryOnlyCmdType, _thisGuidString, myButtons.CmdType.IamPdf, "PDF aus Zusammenbau erstellen", "PDF aus Zusammenbau erstellen")
            _mPdfIdwButton = New myButtons("PDF Zeichnung", "SpeedUp:IdwPdf", CommandTypesEnum.kQueryOnlyCmdType, _thisGuidString, myButtons.CmdType.IdwPdf, "PDF aus Zeichnung erstellen", "PDF aus Zeichnung erstellen")
            _mOberSammelButton = New myButtons("Oberflächen", "SpeedUp:IdwOber", CommandTypesEnum.kNonShapeEditCmdType, _thisGuidString, myButtons.CmdType.IdwOber, "Oberflächen Sammelangabe", "Oberflächen Sammelangabe erstellen")
            _mPassListeButton = New myButtons("Abmaße", "SpeedUp:IdwAbmass", CommandTypesEnum.kNonShapeEditCmdType, _thisGuidString, myButtons.CmdType.IdwAbmass, "Abmass Tabelle erstellen", "Abmass Tabelle erstellen")
            _mPruefListeButton = New myButtons("Prüfmaße", "SpeedUp:IDwPruef", CommandTypesEnum.kNonShapeEditCmdType, _thisGuidString, myButtons.CmdType.IDwPruef, "Prüftabelle erstellen", "Prüftabelle erstellen")

            ' The event source objects are kept in fields so that HandlersOn(False) removes the
            ' handlers from the same objects they were added to.
            _mApplicationEvents = _oApp.ApplicationEvents
            _mUserInterfaceEvents = _oApp.UserInterfaceManager.UserInterfaceEvents
            _mUserInputEvents = _oApp.CommandManager.UserInputEvents
            _mFileUiEvents = _oApp.FileUIEvents
            _mDockableWindowsEvents = _oApp.UserInterfaceManager.DockableWindows.Events
            ' Handlers are connected only after the iPart window and all buttons exist, so no
            ' event reaches code that uses a button not yet made.
            HandlersOn(True)

            CreateOrUpdateRibbonInterface()
        End Sub

        ''' <summary>
        ''' Inventor unloads the add-in: handlers off, window position kept, buttons and windows
        ''' deleted.
        ''' </summary>
        Public Sub Deactivate() Implements Inventor.ApplicationAddInServer.Deactivate
            Try
                If _mApplicationEvents IsNot Nothing Then HandlersOn(False)

                If _myBiboBrowser IsNot Nothing Then
                    ' The position is saved before Delete while the window still exists, so the
                    ' next CreateAddIn can restore it.
                    MyTools.PositionSave(_myBiboBrowser, "iPartBrowser")
                    _myBiboBrowser.Delete()
                End If

                ' The list names every button field made in CreateAddIn. Nothing entries, from an
                ' add-in that never passed the licence check, are skipped one by one.
                For Each oButton As myButtons In {_mAboutButton, _mInfoButton, _paramButton, _idwOpButton, _pathOButton, _analyseButton, _SwitchEnvButton,
                                                 _cpyRepl1Button, _cpyRepl2Button, _edPrpButton, _mUpIptButton, _mUpIamButton, _mUpIdwButton, _mPgIdwButton,
                                                 _mPdfIamButton, _mPdfIdwButton, _mOberSammelButton, _mPassListeButton, _mPruefListeButton}
                    ' Deleting the definitions removes the commands from Inventor, so they do not
                    ' stay registered after the add-in is unloaded.
                    If oButton IsNot Nothing Then oButton.ButtonDefinition.Delete()
                Next

                If _myInfoForm IsNot Nothing Then InfoForm.DockableWindow_Hide()
            Catch ex As Exception
                ' Errors are only logged here, so unloading goes on and the references below are
                ' released in every case.
                LgSpdUp.Main.LogException("Deactivate", ex)
            End Try

            ' These fields are cleared after the Try, even when a step above failed, so this
            ' object keeps no references to Inventor objects or to its windows.
            _mApplicationEvents = Nothing
            _mUserInterfaceEvents = Nothing
            _mUserInputEvents = Nothing
            _mFileUiEvents = Nothing
            _mDockableWindowsEvents = Nothing
            _myBiboBrowser = Nothing
            _frmDrop = Nothing
            _myInfoForm = Nothing
            _oApp = Nothing
        End Sub

        ''' <summary>
        ''' Connects (lOn) or disconnects every event handler of this class.
        ''' </summary>
        Private Sub HandlersOn(ByVal lOn As Boolean)
            ' Both branches must name the same 24 event/method pairs on the same source fields. A
            ' handler added here without its RemoveHandler stays connected after unload.
            If lOn Then
                AddHandler _mApplicationEvents.OnSaveDocument, AddressOf myAppEvent_OnSaveDocument
                AddHandler _mApplicationEvents.OnOpenDocument, AddressOf myAppEvent_OnOpenDocument
                AddHandler _mApplicationEvents.OnActivateDocument, AddressOf myAppEvent_OnActivateDocument
                AddHandler _mApplicationEvents.OnActiveProjectChanged, AddressOf myAppEvent_OnActiveProjectChanged
                AddHandler _mApplicationEvents.OnCloseDocument, AddressOf myAppEvent_OnCloseDocument
                AddHandler _mApplicationEvents.OnCloseView, AddressOf myAppEvent_OnCloseView
                AddHandler _mApplicationEvents.OnDeactivateDocument, AddressOf myAppEvent_OnDeactivateDocument
                AddHandler _mApplicationEvents.OnMigrateDocument, AddressOf myAppEvent_OnMigrateDocument
                AddHandler _mApplicationEvents.OnDocumentChange, AddressOf myAppEvent_OnDocumentChange
                AddHandler _mApplicationEvents.OnInitializeDocument, AddressOf myAppEvent_OnInitializeDocument
                AddHandler _mApplicationEvents.OnNewDocument, AddressOf myAppEvent_OnNewDocument
                AddHandler _mApplicationEvents.OnReady, AddressOf myAppEvent_OnReady
                AddHandler _mApplicationEvents.OnQuit, AddressOf myAppEvent_OnQuit
                AddHandler _mUserInterfaceEvents.OnResetCommandBars, AddressOf myUserInterFaceEvent_OnResetCommandBars
                AddHandler _mUserInterfaceEvents.OnResetRibbonInterface, AddressOf myUserInterFaceEvent_OnResetRibbonInterface
                AddHandler _mUserInterfaceEvents.OnResetShortcuts, AddressOf UserInterfaceEvents_OnResetShortcuts
                AddHandler _mUserInputEvents.OnActivateCommand, AddressOf UserInputEvents_OnActivateCommand
                AddHandler _mUserInputEvents.OnDrag, AddressOf UserInputEvents_OnDrag
                AddHandler _mUserInputEvents.OnStartCommand, AddressOf UserInputEvents_OnStartCommand
                AddHandler _mUserInputEvents.OnStopCommand, AddressOf UserInputEvents_OnStopCommand
                AddHandler _mUserInputEvents.OnContextMenu, AddressOf UserInputEvents_OnContextMenu
                AddHandler _mFileUiEvents.OnPopulateFileMetadata, AddressOf m_FileUiEvents_OnPopulateFileMetadata
                AddHandler _mDockableWindowsEvents.OnHide, AddressOf DockableWindowsEvents_OnHide
                AddHandler _mDockableWindowsEvents.OnShow, AddressOf DockableWindowsEvents_OnShow
            Else
                ' RemoveHandler only detaches when it names the same event object and method as
                ' the AddHandler, which is why the source fields must not be replaced between
                ' connect and disconnect.
                RemoveHandler _mApplicationEvents.OnSaveDocument, AddressOf myAppEvent_OnSaveDocument
                RemoveHandler _mApplicationEvents.OnOpenDocument, AddressOf myAppEvent_OnOpenDocument
                RemoveHandler _mApplicationEvents.OnActivateDocument, AddressOf myAppEvent_OnActivateDocument
                RemoveHandler _mApplicationEvents.OnActiveProjectChanged, AddressOf myAppEvent_OnActiveProjectChanged
                RemoveHandler _mApplicationEvents.OnCloseDocument, AddressOf myAppEvent_OnCloseDocument
                RemoveHandler _mApplicationEvents.OnCloseView, AddressOf myAppEvent_OnCloseView
                RemoveHandler _mApplicationEvents.OnDeactivateDocument, AddressOf myAppEvent_OnDeactivateDocument
                RemoveHandler _mApplicationEvents.OnMigrateDocument, AddressOf myAppEvent_OnMigrateDocument
                RemoveHandler _mApplicationEvents.OnDocumentChange, AddressOf myAppEvent_OnDocumentChange
                RemoveHandler _mApplicationEvents.OnInitializeDocument, AddressOf myAppEvent_OnInitializeDocument
                RemoveHandler _mApplicationEvents.OnNewDocument, AddressOf myAppEvent_OnNewDocument
                RemoveHandler _mApplicationEvents.OnReady, AddressOf myAppEvent_OnReady
                RemoveHandler _mApplicationEvents.OnQuit, AddressOf myAppEvent_OnQuit
                RemoveHandler _mUserInterfaceEvents.OnResetCommandBars, AddressOf myUserInterFaceEvent_OnResetCommandBars
                RemoveHandler _mUserInterfaceEvents.OnResetRibbonInterface, AddressOf myUserInterFaceEvent_OnResetRibbonInterface
                RemoveHandler _mUserInterfaceEvents.OnResetShortcuts, AddressOf UserInterfaceEvents_OnResetShortcuts
                RemoveHandler _mUserInputEvents.OnActivateCommand, AddressOf UserInputEvents_OnActivateCommand
                RemoveHandler _mUserInputEvents.OnDrag, AddressOf UserInputEvents_OnDrag
                RemoveHandler _mUserInputEvents.OnStartCommand, AddressOf UserInputEvents_OnStartCommand
                RemoveHandler _mUserInputEvents.OnStopCommand, AddressOf UserInputEvents_OnStopCommand
                RemoveHandler _mUserInputEvents.OnContextMenu, AddressOf UserInputEvents_OnContextMenu
                RemoveHandler _mFileUiEvents.OnPopulateFileMetadata, AddressOf m_FileUiEvents_OnPopulateFileMetadata
                RemoveHandler _mDockableWindowsEvents.OnHide, AddressOf DockableWindowsEvents_OnHide
                RemoveHandler _mDockableWindowsEvents.OnShow, AddressOf DockableWindowsEvents_OnShow
            End If
        End Sub

#End Region

    End Class
End Namespace
