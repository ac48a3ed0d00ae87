Imports Inventor
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.IO
Imports System.ComponentModel
Imports System.Security.Permissions

Imports SpeedUp.myLib
Imports System.Windows.Forms

''' <summary>
''' There is one instance per ribbon button, and the command it runs is fixed by the CmdType passed
''' to the constructor and never changes afterwards.
''' </summary>
Class myButtons : Inherits myButton

    'Enumeration for commands in this explicit class:
    Public Enum CmdType
        ''' <summary>
        ''' Members take implicit integer values from zero in declaration order, so inserting a
        ''' member shifts the values of every member after it.
        ''' </summary>
        About               'Über...
        InfoText            'Hilfetext
        Parameter           'Parameter
        OpenIdw             'Zeichnung öffnen
        OpenPath            'Pfad öffnen
        Analyse             'Analyse
        SwitchEnv           'Umgebung umschalten
        Purge               'Komponenten löschen
        Idwup               'Update Zeichnung
        Iptup               'Update Teil
        Iamup               'Update Zusammenbau
        IamPdf              'PDF aus Zusammenbau erstellen
        IdwPdf              'PDF aus Zeichnung erstellen 
        EditProps           'Parameter bearbeiten    
        IdwOber             'Oberflächen Sammelangabe
        IdwAbmass           'Abmass Tabelle erstellen
        IDwPruef            'Prüftabelle erstellen
        SwitchVlt           'Umschalten Modell/Vault
        ShowVlt             'Vault einblenden
        CpyRepl1            'Kopieren und Replace single
        CpyRepl2            'Kopieren und Replace all
    End Enum

    ''' <summary>
    ''' Refreshed from SpeedUpSrv at the start of each ExecuteCommand, so the private helpers below
    ''' depend on ExecuteCommand having run first in the same click.
    ''' </summary>
    Private _oApp As Inventor.Application
    Private ReadOnly _myCfg As myCfgCls
    Private ReadOnly _mCmdType As CmdType

    ''' <summary>
    ''' Hands the ribbon-related arguments to the base class and keeps only the command type here;
    ''' by default the description and tooltip are empty and no icons are given.
    ''' </summary>
    Public Sub New(ByVal displayName As String, ByVal internalName As String, ByVal commandType As CommandTypesEnum, ByVal clientId As String,
                   ByVal cmdType As CmdType,
                   Optional ByVal description As String = "", Optional ByVal tooltip As String = "",
                   Optional ByVal standardIconName As String = Nothing, Optional ByVal largeIconName As String = Nothing,
                   Optional ByVal buttonDisplayType As ButtonDisplayEnum = ButtonDisplayEnum.kDisplayTextInLearningMode)
        MyBase.New(displayName, internalName, commandType, clientId, description, tooltip, standardIconName, largeIconName, buttonDisplayType)

        Try
            _mCmdType = cmdType '“Command” to execute for this button.
        Catch
        End Try
        _myCfg = SpeedUp.SpeedUpSrv.Cfg
    End Sub

    ''' <summary>
    ''' Entry point when the button definition fires; the context map is not consulted.
    ''' </summary>
    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As NameValueMap)

        'Call execute for this instance.
        ExecuteCommand()
    End Sub

    ''' <summary>
    ''' Dispatches on the stored command type; any exception escaping a branch is passed to
    ''' Checkerror with code 0 instead of propagating into Inventor.
    ''' </summary>
    Protected Overrides Sub ExecuteCommand()

        Try
            'application object
            _oApp = SpeedUp.SpeedUpSrv.InventorApplication

            Select Case _mCmdType

                Case CmdType.About
                    ShowAbout()

                Case CmdType.InfoText 'Infotext ein/ausblenden
                    ' Handled here so the info window can be toggled even when no document is
                    ' open.
                    InfoForm.DockableWindow_Flip()

                Case CmdType.SwitchEnv
                    'Parameter / Umgebung anzeigen
                    Dim myForm As New frm_BasSetup
                    ' The setup dialog is modal, so its Cfg is read only after the user closes it.
                    myForm.ShowDialog()

                    ' A non-null Cfg replaces the shared configuration; later commands pick it up
                    ' because they read SpeedUpSrv.Cfg on each call.
                    If Not IsNothing(myForm.Cfg) Then
                        SpeedUp.SpeedUpSrv.Cfg = CType(myForm.Cfg, myCfgCls)
                    End If
                    ' Disposed only after Cfg has been read from the form.
                    myForm.Dispose()

                Case Else
                    _oApp = SpeedUp.SpeedUpSrv.InventorApplication
                    ' Document-bound commands need an active edit object; without one the click
                    ' does nothing and shows no message.
                    If _oApp.ActiveEditObject IsNot Nothing Then
                        'Neues Doc offen
                        ToDoModul()
                    End If

            End Select

        Catch ex As Exception
            Checkerror(ex, 0)
        End Try
    End Sub


    ''' <summary>
    ''' Second dispatch for the document-bound commands. Conversion and PDF cases build a fresh
    ''' myCnv or MyPdfCls from the application and configuration, so no state carries over between
    ''' clicks. Errors here appear in a message box with their text and do not reach Checkerror.
    ''' </summary>
    Private Sub ToDoModul()

        ' Read once per call so every branch of this dispatch works with the same configuration
        ' object.
        Dim myCfg As myCfgCls = SpeedUp.SpeedUpSrv.Cfg

        Try
            ' Set a reference to the ControlDefinitions collection.
            Dim oCtrlDefs As ControlDefinitions
            oCtrlDefs = _oApp.CommandManager.ControlDefinitions

            'Menüs erledigen
            Select Case _mCmdType

                Case CmdType.Purge 'Komponenten löschen
                    Dim myPurge As New myCnvLib.myCnv(_oApp, myCfg)
                    myPurge.IdwPurge()

                Case CmdType.Idwup 'Update Zeichnung
                    Dim myIdwUP As New myCnvLib.myCnv(_oApp, myCfg)
                    myIdwUP.IdwUp()

                Case CmdType.Iptup 'Update Teil
                    Dim myIptUP As New myCnvLib.myCnv(_oApp, myCfg)
                    myIptUP.IptUp()

                Case CmdType.Iamup 'Update Zusammenbau
                    Dim myIamUP As New myCnvLib.myCnv(_oApp, myCfg)
                    myIamUP.IamUp()

                Case CmdType.IamPdf 'PDF aus Zusammenbau erstellen
                    Dim myIamPdf As New myPdfLib.MyPdfCls(_oApp, myCfg)
                    myIamPdf.Main_BomIAM()

                Case CmdType.IdwPdf 'PDF aus Zeichnung erstellen 
                    Dim myIamPdf As New myPdfLib.MyPdfCls(_oApp, myCfg)
                    myIamPdf.Main_BomIDW()

                Case CmdType.Parameter 'Parameter bearbeiten
                    MessageBox.Show("Nicht implementiert !")

                Case CmdType.OpenIdw 'Zeichnung öffnen
                    MessageBox.Show("Nicht implementiert !")

                Case CmdType.OpenPath 'Pfad öffnen
                    MessageBox.Show("Nicht implementiert !")

                Case CmdType.Analyse
                    MachAnalyse()

                Case CmdType.CpyRepl1
                    CopyAndReplace(False, myCfg)

                Case CmdType.CpyRepl2
                    CopyAndReplace(True, myCfg)

                Case CmdType.EditProps
                    EditPropsFrm(myCfg, Nothing)

                Case CmdType.InfoText 'Infotext ein/ausblenden
                    InfoForm.DockableWindow_Flip()

                Case CmdType.SwitchVlt   'Umschalten MyVault / Modell
                    Sw_Modell_Vault()

                Case CmdType.ShowVlt   'Vault anzeigen
                    Sw_My_Vault()

                Case CmdType.IdwOber 'Oberflächen Sammelangabe
                    ' The drawing tools are module calls and receive neither the application nor
                    ' the configuration from here.
                    mod_IdwTools.OberflaechenSammelangabe()

                Case CmdType.IdwAbmass 'Abmassentabelle
                    mod_IdwTools.ErstelleAbmassTabelle()

                Case CmdType.IDwPruef 'Prüftabelle erstellen
                    mod_IdwTools.ErstellePruefTabelle()

            End Select

            oCtrlDefs = Nothing

        Catch ex As Exception
            MessageBox.Show("Error in ToDoModul : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between the browser panes named "Modell" and "Vault" of the active document; an
    ''' active pane with any other name leaves things unchanged, and failures such as no active
    ''' document or a missing pane are swallowed.
    ''' </summary>
    Private Sub Sw_Modell_Vault()
        'Auswahl zwischen Browser-Vault und Modell
        Try
            If _oApp.ActiveDocument.BrowserPanes.ActivePane.Name = "Modell" Then
                _oApp.ActiveDocument.BrowserPanes("Vault").Activate()
            ElseIf _oApp.ActiveDocument.BrowserPanes.ActivePane.Name = "Vault" Then
                _oApp.ActiveDocument.BrowserPanes("Modell").Activate()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Inverts the visibility of the dockable window with internal name "SpdUpBr"; an error, for
    ''' example when that window is not registered, is ignored.
    ''' </summary>
    Private Sub Sw_My_Vault()
        'Browser-Vault Anzeige toggeln
        Try
            _oApp.UserInterfaceManager.DockableWindows("SpdUpBr").Visible = Not _oApp.UserInterfaceManager.DockableWindows("SpdUpBr").Visible
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads the assembly-derived texts from a first about box, then shows a second box filled with
    ''' those texts, the contact lines as more-info text and the details button enabled.
    ''' </summary>
    Private Sub ShowAbout()
        Using MyAbout As New frm_AboutBox

            MyAbout.AppEntryAssembly = System.Reflection.Assembly.GetExecutingAssembly

            Dim cTitle As String = MyAbout.AppTitle
            Dim cDiscr As String = MyAbout.AppDescription
            Dim cVersi As String = MyAbout.AppVersion
            Dim cCpyRg As String = MyAbout.AppCopyright
            Dim cMoreI As String = MyAbout.AppMoreInfo
            ' Replaces rather than extends AppMoreInfo: the shown text is a blank line followed by
            ' the web and mail contact lines.
            cMoreI = System.Environment.NewLine
            cMoreI = cMoreI & "http://www.tools-vendor.example/" & System.Environment.NewLine
            cMoreI = cMoreI & "mailto:support@tools-vendor.example?subject=SpeedUpTools" & System.Environment.NewLine

            Dim myAboutDlg As New frm_AboutBox
            myAboutDlg.AppEntryAssembly = System.Reflection.Assembly.GetExecutingAssembly
            myAboutDlg.AppTitle = cTitle
            myAboutDlg.AppDescription = cDiscr
            myAboutDlg.AppVersion = cVersi
            myAboutDlg.AppCopyright = cCpyRg
            myAboutDlg.AppMoreInfo = cMoreI
            myAboutDlg.AppDetailsButton = True

            myAboutDlg.ShowDialog()
            myAboutDlg.Dispose()

            myAboutDlg = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Declared WithEvents so its GetVariable event reaches myInvEval_GetVariable; assigning a new
    ''' evaluator for each iPart copy rewires that handler automatically.
    ''' </summary>
    Private WithEvents _myInvEval As myPdfLib.myEvaluator

    ''' <summary>
    ''' Copies the file behind the first selected occurrence under a new name, copies its drawing
    ''' beside it and replaces the occurrence with the copy; lReplaceAll is passed on to Replace.
    ''' SilentOperation is switched on before any file work, so every early return after that point
    ''' switches it back off. Progress and cancellations go to the info window.
    ''' </summary>
    Private Sub CopyAndReplace(lReplaceAll As Boolean, ByVal myCfg As myCfgCls)

        Try
            Dim oDoc As Document = _oApp.ActiveDocument
            Dim oDocCpynOK As Document
            Dim myToCopyName As String = ""

            ' Only the first selected item is used; an empty selection stops before anything is
            ' changed.
            If oDoc.SelectSet.Count = 0 Then
                MessageBox.Show("nichts ausgewählt !", "Speedup Meldung ....", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim cMP As String = ""
            Dim cMF As String = ""
            Dim cMV As String = ""
            Dim cDocIdw As String = ""
            Dim myToCopyFullname As String = ""
            Dim oOcc As ComponentOccurrence

            Try
                ' An occurrence yields its document through Definition.Document; if that fails,
                ' the selection's own Document is used and the name stays unread.
                oDocCpynOK = oDoc.SelectSet(1).Definition.Document
                myToCopyName = oDoc.SelectSet(1).Name
                oOcc = oDoc.SelectSet(1)
            Catch
                oDocCpynOK = oDoc.SelectSet(1).Document
                'Vielleicht das Wurzelteil ?
                oOcc = oDoc.SelectSet(1)
            End Try

            ' Stops when no name could be read from the selection above.
            If myToCopyName.Length = 0 Then
                MsgBox("myToCopyName.Length = 0")
                Exit Sub
            End If

            Dim lIpt As Boolean = False
            ' iPart handling applies only when the configuration enables iPartMode and the
            ' occurrence reports itself as an iPart member; an error reading that flag counts as
            ' not a member.
            If myCfg.Inv.iPartMode Then
                Try
                    lIpt = oOcc.IsiPartMember
                Catch ex As Exception
                    lIpt = False
                End Try
            End If

            myInvLib.myInvTools.SendToInfoWnd("--------------------")
            myInvLib.myInvTools.SendToInfoWnd("Copy and Replace ...")
            _oApp.SilentOperation = True
            If lIpt Then
                ' The member's first referenced file is taken as the iPart's base part; its full
                ' name goes to the shared drop form, whose evaluation strings then supply the
                ' target file and folder.
                Dim oRefDoc As ReferencedFileDescriptor = oDocCpynOK.ReferencedFileDescriptors.Item(1) 'Basisteil des iPart
                Dim cIpartFullname As String = oRefDoc.FullFileName
                myInvLib.myInvTools.SendToInfoWnd("iPart : " & cIpartFullname)

                Dim myIpartForm = SpeedUp.SpeedUpSrv.IpartsDropFormular
                myIpartForm.iPartFullname = cIpartFullname
                myIpartForm.DropAktiv = False

                ' An empty iPart name stops the copy before any evaluation or file work.
                If myIpartForm.iPartFullname.Length = 0 Then
                    myInvLib.myInvTools.SendToInfoWnd("Abgebrochen !!!")
                    _oApp.SilentOperation = False
                    Exit Sub
                End If

                ' A fresh evaluator is created and the myEvalFunctions calls are given the member
                ' document's property sets and parameters before Eval runs; Eval can raise
                ' GetVariable, answered by myInvEval_GetVariable.
                _myInvEval = New myPdfLib.myEvaluator()
                myPdfLib.myEvalFunctions.GetProperty("", oDocCpynOK.PropertySets)
                myPdfLib.myEvalFunctions.GetParameter("", "V", oDocCpynOK)
                myPdfLib.myEvalFunctions.GetParameterModel("", "V", oDocCpynOK)
                myPdfLib.myEvalFunctions.GetParameterUser("", "V", oDocCpynOK)

                Try
                    ' The target file name is evaluated from the form's VarianteEvalFile and
                    ' stripped of characters not allowed in file names; on failure the expression
                    ' and partial result are logged and the command stops.
                    cMF = _myInvEval.Eval(myIpartForm.VarianteEvalFile)
                    cMF = myLib.MyTools.RemoveInvalidFileNameChars(cMF)
                Catch ex As Exception
                    myInvLib.myInvTools.SendToInfoWnd("Abgebrochen !!! : " & ex.Message)
                    myInvLib.myInvTools.SendToInfoWnd("Eintrag Datenbank : " & myIpartForm.VarianteEvalFile)
                    myInvLib.myInvTools.SendToInfoWnd("Ergebnis : " & cMF)
                    _oApp.SilentOperation = False
                    Exit Sub
                End Try
                Try
                    ' The target folder is evaluated from VarianteEvalPfad the same way and
                    ' created if absent; CreateDirectory does nothing when it already exists.
                    cMP = _myInvEval.Eval(myIpartForm.VarianteEvalPfad)
                    cMP = myLib.MyTools.RemoveInvalidPathNameChars(cMP)
                    System.IO.Directory.CreateDirectory(cMP)
                Catch ex As Exception
                    myInvLib.myInvTools.SendToInfoWnd("Abgebrochen !!! : " & ex.Message)
                    myInvLib.myInvTools.SendToInfoWnd("Eintrag Datenbank : " & myIpartForm.VarianteEvalPfad)
                    myInvLib.myInvTools.SendToInfoWnd("Ergebnis : " & cMP)
                    _oApp.SilentOperation = False
                    Exit Sub
                End Try

                myToCopyFullname = oDocCpynOK.FullFileName
                ' The drawing is looked for beside the member under the same stem, for example
                ' C:\Work\Bolt.ipt gives c:\work\bolt.idw, since ToLower runs before the extension
                ' swap.
                cDocIdw = oDocCpynOK.FullFileName.ToLower.Replace(".ipt", ".idw")
                ' The new drawing takes the evaluated file's stem, e.g. cMF "M8x20.ipt" gives cMV
                ' "M8x20.idw".
                cMV = System.IO.Path.GetFileNameWithoutExtension(cMF) & ".idw"

            Else
                ' The foreground window, normally Inventor, becomes the owner of the folder
                ' dialog. Mono's user32 has no GetForegroundWindow: there the dialog has no owner.
                Dim fh As IntPtr = IntPtr.Zero
                Try
                    fh = GetForegroundWindow() 'Hwnd
                Catch ex As EntryPointNotFoundException
                End Try
                ' The folder dialog starts in the Inventor workspace and allows typed paths and
                ' new folders; cancelling ends the command.
                Dim folderDlg As New FolderBrowserDialogEx.FolderBrowserDialogEx
                folderDlg.Title = "Zielordner für neue Datei angeben ... "
                folderDlg.SelectedPath = _oApp.FileLocations.Workspace
                folderDlg.ShowEditbox = True
                folderDlg.ShowNewFolderButton = True
                folderDlg.RootFolder = System.Environment.SpecialFolder.Desktop
                folderDlg.StartPosition = FormStartPosition.CenterParent
                Dim ret As DialogResult = folderDlg.ShowDialog(fh)

                If ret = DialogResult.OK Then
                    cMP = folderDlg.SelectedPath
                Else
                    myInvLib.myInvTools.SendToInfoWnd("Abgebrochen (Ordner) !!")
                    _oApp.SilentOperation = False
                    Exit Sub
                End If
                Dim cName As String = System.IO.Path.GetFileNameWithoutExtension(oDocCpynOK.FullFileName)
                Dim cPath As String = System.IO.Path.GetDirectoryName(oDocCpynOK.FullFileName)
                Dim cExt As String = System.IO.Path.GetExtension(oDocCpynOK.FullFileName)
                ' Asks the form DLL for the next document number; DocNextNumber also returns an
                ' empty string on any error, which selects the _cpy fallback below.
                Dim cNNr As String = DocNextNumber(myCfg)

                'Voreinstellungen
                myToCopyFullname = oDocCpynOK.FullFileName
                ' Outside iPart mode the drawing is looked for beside the source file under the
                ' same stem.
                cDocIdw = cPath & "\" & cName & ".idw"
                ' For example Bracket.ipt becomes Bracket_cpy.ipt and Bracket_cpy.idw without a
                ' number, or 100234.ipt and 100234.idw when cNNr is "100234".
                If cNNr.Length = 0 Then
                    cMF = cName & "_cpy" & cExt
                    cMV = cName & "_cpy.idw"
                Else
                    cMF = cNNr & cExt
                    cMV = cNNr & ".idw"
                End If
            End If

            myInvLib.myInvTools.SendToInfoWnd("von Datei : " & myToCopyFullname)
            myInvLib.myInvTools.SendToInfoWnd("nach Datei : " & cMP & "\" & cMF)

            'Kopieziel darf nicht existieren !
            If System.IO.File.Exists(cMP & "\" & cMF) Then
                ' An existing target is never overwritten: it is selected in Explorer and the
                ' command stops before anything is copied.
                MessageBox.Show("Kopie liegt schon vor !", "Speedup ...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Process.Start("explorer.exe", "/select," & cMP & "\" & cMF)
                myInvLib.myInvTools.SendToInfoWnd("Kopie liegt schon vor ! Abgebrochen !!!")
                _oApp.SilentOperation = False
                Exit Sub
            End If

            'IDW suchen
            If Not System.IO.File.Exists(cDocIdw) Then
                ' When the drawing is not beside the source, the whole workspace is searched by
                ' file name; the user may continue without a drawing, and then only the model file
                ' is copied.
                myInvLib.myInvTools.SendToInfoWnd("IDW im Workspace suchen : " & System.IO.Path.GetFileName(cDocIdw))
                cDocIdw = SearchIdw(_oApp.FileLocations.Workspace, System.IO.Path.GetFileName(cDocIdw))
                If Not System.IO.File.Exists(cDocIdw) Then
                    If MessageBox.Show("Keine Zeichnung gefunden ! Weiter ? ", "Speedup ...",
                         MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        myInvLib.myInvTools.SendToInfoWnd("Abgebrochen (Zeichnung) !! : " & cDocIdw)
                        _oApp.SilentOperation = False
                        Exit Sub
                    End If
                End If
            End If

            ' File.Copy carries the source's read-only attribute over, so it is cleared on the
            ' copy before Inventor opens and saves it.
            System.IO.File.Copy(myToCopyFullname, cMP & "\" & cMF)
            SetFileReadOnly(cMP & "\" & cMF, False)

            'Kopieziel darf nicht existieren !
            If System.IO.File.Exists(cMP & "\" & cMV) Then
                ' If the drawing target already exists, the model copy just made is deleted again
                ' so no half result is left behind.
                MessageBox.Show("Kopie liegt schon vor !", "Speedup ...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Process.Start("explorer.exe", "/select," & cMP & "\" & cMV)
                System.IO.File.Delete(cMP & "\" & cMF)
                myInvLib.myInvTools.SendToInfoWnd("Kopie liegt schon vor ! Abgebrochen !!!")
                _oApp.SilentOperation = False
                Exit Sub
            Else
                If System.IO.File.Exists(cDocIdw) Then
                    System.IO.File.Copy(cDocIdw, cMP & "\" & cMV)
                    SetFileReadOnly(cMP & "\" & cMV, False)
                    myInvLib.myInvTools.SendToInfoWnd("mit Zeichnung ...")
                    myInvLib.myInvTools.SendToInfoWnd("von Datei : " & cDocIdw)
                    myInvLib.myInvTools.SendToInfoWnd("nach Datei : " & cMP & "\" & cMV)
                Else
                    myInvLib.myInvTools.SendToInfoWnd("ohne Zeichnung ...")
                End If
            End If

            ' The copy is opened without a visible window.
            Dim oDocOpen As Document = _oApp.Documents.Open(cMP & "\" & cMF, False)
            oDocOpen.DisplayName = ""
            Dim retFrm As String = ""

            ' With the form DLL present, the copy is edited through EditPropsFrm, then saved and
            ' closed; without it, Close(True) closes without saving and retFrm stays empty, which
            ' the next check treats as a cancel.
            If System.IO.File.Exists(myCfg.Inv.FrmDLLName) Then
                retFrm = EditPropsFrm(myCfg, oDocOpen) 'Dokument editieren
                oDocOpen.Save()
                oDocOpen.Close(False)
            Else
                oDocOpen.Close(True)
            End If

            ' Only the exact string "OK" from the form continues; anything else deletes both
            ' copies, and a failed delete is logged without skipping the SilentOperation reset.
            If retFrm <> "OK" Then
                myInvLib.myInvTools.SendToInfoWnd("Abgebrochen (Formular) !!!")

                'löschen !
                Try
                    System.IO.File.Delete(cMP & "\" & cMF)
                    System.IO.File.Delete(cMP & "\" & cMV)
                Catch ex As Exception
                    myInvLib.myInvTools.SendToInfoWnd("Error in Copy und Replace ", ex)
                End Try

                _oApp.SilentOperation = False

                Exit Sub
            End If


            If System.IO.File.Exists(cMP & "\" & cMV) Then
                ' The copied drawing still references the original model, so its first referenced
                ' file is repointed at the copy; if that fails it is reported and the drawing is
                ' still updated and saved.
                Dim oDrwDoc As DrawingDocument = _oApp.Documents.Open(cMP & "\" & cMV, False)
                Dim oFile As Inventor.File = oDrwDoc.File

                Try
                    Dim oFileDesc As FileDescriptor = oFile.ReferencedFileDescriptors.Item(1)
                    ' Inform the file to replace itself with the new file name.
                    oFileDesc.ReplaceReference(cMP & "\" & cMF)
                Catch ex As Exception
                    myInvLib.myInvTools.SendToInfoWnd("ON")
                    myInvLib.myInvTools.SendToInfoWnd("Achtung !")
                    myInvLib.myInvTools.SendToInfoWnd("Die Referenz konnte in der Kopie nicht ausgetauscht werden")
                    myInvLib.myInvTools.SendToInfoWnd("Die Datei : " & cMP & "\" & cMF)
                    myInvLib.myInvTools.SendToInfoWnd("ReferencedFileDescriptors : " & oFile.ReferencedFileDescriptors.Count)
                End Try

                oDrwDoc.Update()
                oDrwDoc.Save()
                oDrwDoc.Close(False)
            End If

            ' For an occurrence inside a subassembly, the parent is put into in-place edit so
            ' Replace acts within it, and that edit is left again afterwards.
            If oOcc.ParentOccurrence IsNot Nothing Then
                oOcc.ParentOccurrence.Edit()
            End If
            'Komponente austauschen
            oOcc.Replace(cMP & "\" & cMF, lReplaceAll)
            If oOcc.ParentOccurrence IsNot Nothing Then
                oOcc.ParentOccurrence.ExitEdit(ExitTypeEnum.kExitToPrevious)
            End If
            _oApp.SilentOperation = False

        Catch ex As Exception
            ' Unexpected errors are logged and SilentOperation reset; the closing lines below
            ' follow both a normal finish and a caught error.
            myInvLib.myInvTools.SendToInfoWnd("Error in Copy und Replace ", ex)
            _oApp.SilentOperation = False
        End Try

        myInvLib.myInvTools.SendToInfoWnd("Fertig ...")
        myInvLib.myInvTools.SendToInfoWnd("--------------------")
    End Sub

    ''' <summary>
    ''' Collects every .idw below cPath and returns the first path, in traversal order, whose file
    ''' name matches cIdw ignoring case; for example "Bracket.IDW" matches ...\Sub\bracket.idw.
    ''' </summary>
    Private Function SearchIdw(cPath As String, cIdw As String) As String

        Dim mylist As Generic.List(Of String) = New Generic.List(Of String)
        GetAllIdwInWorkSpace(cPath, mylist)
        Dim results = From cIdw0 In mylist
                      Where System.IO.Path.GetFileName(cIdw0).ToLower = cIdw.ToLower
        Return results(0)
    End Function

    ''' <summary>
    ''' Depth-first walk: files of the current folder are added before its subfolders are visited.
    ''' Folders whose full path contains "oldversions" in any case are skipped, and an error reading
    ''' a folder ends the walk of that folder only, keeping files already added.
    ''' </summary>
    Private Sub GetAllIdwInWorkSpace(ByVal strpath As String,
                                     ByRef lstfiles As List(Of String))
        Try
            'Iterate through all of the idw files within the current folder
            Dim MyFiles As String() = Directory.GetFiles(strpath, "*.idw", SearchOption.TopDirectoryOnly)
            lstfiles.AddRange(MyFiles)

            'Iterate through all of it's sub-directories
            Dim MyDir As String
            For Each MyDir In Directory.GetDirectories(strpath, "*.*", SearchOption.TopDirectoryOnly)
                'Eliminate all back-up files
                If MyDir.ToLower.Contains("oldversions") Then
                Else
                    GetAllIdwInWorkSpace(MyDir, lstfiles)
                End If
            Next
        Catch UnauthEx As UnauthorizedAccessException
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Win32 call returning the handle of the foreground window, used as owner of the folder
    ''' dialog.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

    ''' <summary>
    ''' Answers the evaluator's variable lookups during the iPart file and folder evaluation by
    ''' delegating to GetiPartsVars with the current configuration and drop form; myVal is ByRef, so
    ''' the value flows back into Eval.
    ''' </summary>
    Private Sub myInvEval_GetVariable(myName As String, ByRef myVal As Object) Handles _myInvEval.GetVariable
        'Entweder aus iProp-Table des iAssy oder
        Dim myIpartForm = SpeedUp.SpeedUpSrv.IpartsDropFormular
        mod_Tools.GetiPartsVars(_oApp, SpeedUp.SpeedUpSrv.Cfg, myIpartForm, myName, myVal)
    End Sub

    ''' <summary>
    ''' Callers here only pass False, right after copying, so the copies become writable.
    ''' </summary>
    Private Sub SetFileReadOnly(ByVal fileName As String, ByVal setReadOnly As Boolean)
        Dim fInfo As New FileInfo(fileName)
        fInfo.IsReadOnly = setReadOnly
    End Sub

    ''' <summary>
    ''' Shown modeless, so the command returns while the analysis window stays open.
    ''' </summary>
    Private Sub MachAnalyse()
        Dim myForm As New FrmAnalyse()
        myForm.Show()
    End Sub

    'Funktion FormAnforderung
    Private Function EditPropsFrm(myCfg As myCfgCls, Optional ByVal oEditDoc As Document = Nothing) As String
        EditPropsFrm = ""
        Try

            If Not System.IO.File.Exists(myCfg.Inv.FrmDLLName) Then
                MessageBox.Show("Formular DLL nicht gefunden !", "Speedup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                EditPropsFrm = ""
                Exit Function
            End If

            Dim _dllRd As New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
            ' The config path is the DLL path lower-cased with .dll swapped for .config, e.g.
            ' C:\Forms\Frm.dll gives c:\forms\frm.config.
            _dllRd.Config = myCfg.Inv.FrmDLLName.ToLower.Replace(".dll", ".config")
            _dllRd.InvProg = SpeedUp.SpeedUpSrv.InventorApplication
            If oEditDoc Is Nothing Then
                'Dokument ist nicht übergeben worden, also im invProg suchen
                Dim oDoc As Document = _oApp.ActiveDocument
                ' An assembly with nothing selected may be in in-place edit of a component, so the
                ' active edit document is used instead.
                If oDoc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject And oDoc.SelectSet.Count = 0 Then
                    'vielleich wird momentan ein Teil unter dem iAssy editiert
                    'Editieren eines Sammlung-Objektes (Zusammenbau oder Teil) aktivert
                    oDoc = _oApp.ActiveEditDocument
                End If
                _dllRd.InvDoc = oDoc

                ' A selection overrides that choice: part and sheet-metal definitions and
                ' occurrences map to their own document, an assembly definition keeps the
                ' assembly, and any other type leaves InvDoc as set above.
                If oDoc.SelectSet.Count > 0 Then
                    If Not IsNothing(oDoc.SelectSet(1)) Then
                        Select Case oDoc.SelectSet(1).Type
                            Case ObjectTypeEnum.kAssemblyComponentDefinitionObject
                                _dllRd.InvDoc = oDoc
                            Case ObjectTypeEnum.kPartComponentDefinitionObject
                                _dllRd.InvDoc = oDoc.SelectSet(1).Document
                            Case ObjectTypeEnum.kSheetMetalComponentDefinitionObject
                                _dllRd.InvDoc = oDoc.SelectSet(1).Document
                            Case ObjectTypeEnum.kComponentOccurrenceObject
                                _dllRd.InvDoc = oDoc.SelectSet(1).Definition.Document
                            Case ObjectTypeEnum.kComponentOccurrenceProxyObject
                                _dllRd.InvDoc = oDoc.SelectSet(1).Definition.Document
                        End Select
                    End If
                End If
            Else
                _dllRd.InvDoc = oEditDoc
            End If

            ' ShowFrm is set before ShowFrmStatus is read, and CopyAndReplace needs that status to
            ' be exactly "OK" to keep the copy.
            _dllRd.ShowFrm = "EDIT"
            EditPropsFrm = _dllRd.ShowFrmStatus

        Catch ex As Exception
            MessageBox.Show("Error in EditPropsFrm : " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' The reader lives in a Static local shared by all callers, so the DLL is loaded on the first
    ''' call that finds it and reused afterwards; while the file is missing, each call shows a
    ''' message and returns Nothing. The name is written to Prop and the value read back from Prop.
    ''' </summary>
    Public Shared Function GetDllInfo(ByVal cName As String, ByVal myCfg As myCfgCls)
        Static _dllReader As AddinDllReader
        Try
            If IsNothing(_dllReader) Then
                '15.06.2021 Pfad Verbessert
                If System.IO.File.Exists(myCfg.Inv.FrmDLLName) Then
                    _dllReader = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
                Else
                    MessageBox.Show("Formular DLL nicht gefunden !" & vbCrLf & vbCrLf & myCfg.Inv.FrmDLLName, "Speedup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If
            End If
            _dllReader.Prop = cName
            Return _dllReader.Prop

        Catch ex As Exception
            myLib.LgSpdUp.Main.LogException("GetDllInfo Error : ", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same caching as GetDllInfo but silent: a missing DLL returns Nothing without a message, and
    ''' errors are logged under the GetDllInfo label.
    ''' </summary>
    Public Shared Function GetComputerNamen(ByVal myCfg As myCfgCls)
        Static _dllNamen As AddinDllReader
        Try
            If IsNothing(_dllNamen) Then
                '15.06.2021 Pfad Verbessert
                If System.IO.File.Exists(myCfg.Inv.FrmDLLName) Then
                    _dllNamen = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
                Else
                    Return Nothing
                End If
            End If
            Return _dllNamen.ComputerNamen

        Catch ex As Exception
            myLib.LgSpdUp.Main.LogException("GetDllInfo Error : ", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The reader is created without checking the file, so a missing DLL surfaces as a logged
    ''' exception and the reader stays unset for the next try. Config and application are set on
    ''' every call; the document goes in through InvDocSave, whatever that property yields is
    ''' returned, and the input document is returned on error.
    ''' </summary>
    Public Shared Function DocSave(ByVal oDoc As Document, ByVal myCfg As myCfgCls) As Document
        Static _dllDocSave As AddinDllReader
        Try
            If IsNothing(_dllDocSave) Then
                _dllDocSave = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
            End If
            _dllDocSave.Config = myCfg.Inv.FrmDLLName.ToLower.Replace(".dll", ".config")
            _dllDocSave.InvProg = SpeedUp.SpeedUpSrv.InventorApplication
            _dllDocSave.InvDocSave = oDoc
            Return _dllDocSave.InvDocSave

        Catch ex As Exception
            myLib.LgSpdUp.Main.LogException("DocSave Error : ", ex)
        End Try
        Return oDoc
    End Function


    ''' <summary>
    ''' Returns the number string from the cached reader, or an empty string on any error;
    ''' CopyAndReplace treats empty as no number.
    ''' </summary>
    Public Shared Function DocNextNumber(ByVal myCfg As myCfgCls) As String
        Static _dllDocNNr As AddinDllReader
        Try
            If IsNothing(_dllDocNNr) Then
                _dllDocNNr = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
            End If
            _dllDocNNr.InvProg = SpeedUp.SpeedUpSrv.InventorApplication
            Return _dllDocNNr.DocNextNumber

        Catch ex As Exception
            myLib.LgSpdUp.Main.LogException("DocSave Error : ", ex)
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Works like DocSave through InvDocOpen: the document goes in, whatever the property yields
    ''' comes back, and the input document is returned when anything throws.
    ''' </summary>
    Public Shared Function DocOpen(ByVal oDoc As Document, ByVal myCfg As myCfgCls) As Document
        Static _dllDocOpen As AddinDllReader
        Try
            If IsNothing(_dllDocOpen) Then
                _dllDocOpen = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
            End If
            _dllDocOpen.Config = myCfg.Inv.FrmDLLName.ToLower.Replace(".dll", ".config")
            _dllDocOpen.InvProg = SpeedUp.SpeedUpSrv.InventorApplication
            _dllDocOpen.InvDocOpen = oDoc
            Return _dllDocOpen.InvDocOpen

        Catch ex As Exception
            myLib.LgSpdUp.Main.LogException("DocOpen Error : ", ex)
        End Try
        Return oDoc
    End Function

End Class 'myButtons
