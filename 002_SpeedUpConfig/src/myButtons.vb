Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Inventor
Imports SpeedUp_Config.myCnvLib
Imports SpeedUp_Config.myInvLib
Imports SpeedUp_Config.myLib

Friend Class myButtons : Inherits myButton


#Region "enums"
    ''' <summary>
    ''' Each member selects exactly one branch below; Parameter, OpenIdw and OpenPath only show a
    ''' "not implemented" message.
    ''' </summary>
    Enum CmdType
        About
        InfoText
        Parameter
        OpenIdw
        OpenPath
        Analyse
        SwitchEnv
        Purge
        Idwup
        Iptup
        Iamup
        IamPdf
        IdwPdf
        EditProps
        IdwOber
        IdwAbmass
        IDwPruef
        SwitchVlt
        ShowVlt
        CpyRepl1
        CpyRepl2
    End Enum
#End Region


#Region "Var"
    ''' <summary>
    ''' Set again at the start of every ExecuteCommand, so the other methods read the application
    ''' current at click time rather than at construction.
    ''' </summary>
    Private _oApp As Inventor.Application
    ''' <summary>
    ''' Captured once at construction; the command methods read Speedupsrv.Cfg afresh instead, so a
    ''' configuration replaced by SwitchEnv reaches later commands.
    ''' </summary>
    Private ReadOnly _myCfg As myLib.myCfgCls
    Private ReadOnly _mCmdType As CmdType
#End Region

    ''' <summary>
    ''' Supplies the owner window handle for the folder dialog in CopyAndReplace, so the dialog is
    ''' parented to whatever window is in front.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetForegroundWindow", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

    Sub New(displayName As String,
            internalName As String,
            commandType As Inventor.CommandTypesEnum,
            clientId As String,
            cmdType As CmdType,
            Optional description As String = "",
            Optional tooltip As String = "",
            Optional standardIconName As String = Nothing,
            Optional largeIconName As String = Nothing,
            Optional buttonDisplayType As ButtonDisplayEnum = ButtonDisplayEnum.kDisplayTextInLearningMode)

        ' The display, icon and id arguments go unchanged to the base class; only cmdType is kept
        ' here.
        MyBase.New(displayName, internalName, commandType, clientId, description, tooltip,
                   standardIconName, largeIconName, buttonDisplayType)
        Try
            _mCmdType = cmdType
        Catch ex As Exception
        End Try
        _myCfg = Speedupsrv.Cfg
    End Sub

    ''' <summary>
    ''' The context map from the execute event is not used; every click takes the same path as a
    ''' direct ExecuteCommand call.
    ''' </summary>
    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Protected Overrides Sub ExecuteCommand()
        Try
            _oApp = Speedupsrv.InventorApplication
            ' About, InfoText and SwitchEnv need no open document; every other type falls to Case
            ' Else.
            Select Case _mCmdType
                Case CmdType.About : ShowAbout()
                Case CmdType.InfoText : InfoForm.DockableWindow_Flip()
                Case CmdType.SwitchEnv
                    Dim frm = New frm_BasSetup
                    frm.ShowDialog()
                    ' Only a non-Nothing cfg from the dialog replaces the global configuration;
                    ' otherwise the previous one stays in effect.
                    If Not IsNothing(frm.cfg) Then Speedupsrv.Cfg = CType(frm.cfg, myLib.myCfgCls)
                    frm.Dispose()
                Case Else
                    _oApp = Speedupsrv.InventorApplication
                    ' Commands that work on a document are skipped silently when nothing is being
                    ' edited.
                    If _oApp.ActiveEditObject IsNot Nothing Then ToDoModul()
            End Select
        Catch ex As Exception
            ErrorCommon.Checkerror(ex, 0)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the configuration from Speedupsrv at call time and builds a new helper object for each
    ''' command, so no state carries over between clicks.
    ''' </summary>
    Private Sub ToDoModul()
        Dim cfg As myLib.myCfgCls = Speedupsrv.Cfg
        Try

            Dim controlDefs As ControlDefinitions = _oApp.CommandManager.ControlDefinitions

            Select Case _mCmdType
                Case CmdType.Purge
                    Dim oCnv As New myCnvLib.myCnv(_oApp, cfg)
                    oCnv.IdwPurge()
                Case CmdType.Idwup
                    Dim oCnv As New myCnvLib.myCnv(_oApp, cfg)
                    oCnv.IdwUp()
                Case CmdType.Iptup
                    Dim oCnv As New myCnvLib.myCnv(_oApp, cfg)
                    oCnv.IptUp()
                Case CmdType.Iamup
                    Dim oCnv As New myCnvLib.myCnv(_oApp, cfg)
                    oCnv.IamUp()
                Case CmdType.IamPdf
                    Dim myPdf = New myPdfLib.MyPdfCls(_oApp, cfg)
                    myPdf.Main_BomIAM()
                Case CmdType.IdwPdf
                    Dim myPdf = New myPdfLib.MyPdfCls(_oApp, cfg)
                    myPdf.Main_BomIDW()
                Case CmdType.Parameter : MessageBox.Show("Nicht implementiert !")
                Case CmdType.OpenIdw : MessageBox.Show("Nicht implementiert !")
                Case CmdType.OpenPath : MessageBox.Show("Nicht implementiert !")
                Case CmdType.Analyse : MachAnalyse()
                Case CmdType.CpyRepl1 : CopyAndReplace(False, cfg)
                Case CmdType.CpyRepl2 : CopyAndReplace(True, cfg)
                Case CmdType.EditProps : EditPropsFrm(cfg)
                Case CmdType.InfoText : InfoForm.DockableWindow_Flip()

                Case CmdType.SwitchVlt : Sw_Modell_Vault()
                Case CmdType.ShowVlt : Sw_My_Vault()

                Case CmdType.IdwOber : mod_IdwTools.OberflaechenSammelangabe()
                Case CmdType.IdwAbmass : mod_IdwTools.ErstelleAbmassTabelle()
                Case CmdType.IDwPruef : mod_IdwTools.ErstellePruefTabelle()

            End Select

            controlDefs = Nothing
        Catch ex As Exception
            ' Any exception from the helpers ends up here as a message box, so ExecuteCommand's
            ' handler does not see it.
            MessageBox.Show("Error in ToDoModul : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the active browser pane between the panes named "Modell" and "Vault"; any other
    ''' active pane is left as it is. Errors such as a missing pane are ignored.
    ''' </summary>
    Private Sub Sw_Modell_Vault()
        Try
            If _oApp.ActiveDocument.BrowserPanes.ActivePane.Name = "Modell" Then
                _oApp.ActiveDocument.BrowserPanes.Item("Vault").Activate()
            ElseIf _oApp.ActiveDocument.BrowserPanes.ActivePane.Name = "Vault" Then
                _oApp.ActiveDocument.BrowserPanes.Item("Modell").Activate()
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Flips the visibility of the dockable window keyed "SpdUpBr"; if that window does not exist,
    ''' the lookup throws and nothing changes.
    ''' </summary>
    Private Sub Sw_My_Vault()
        Try
            _oApp.UserInterfaceManager.DockableWindows.Item("SpdUpBr").Visible =
                Not _oApp.UserInterfaceManager.DockableWindows.Item("SpdUpBr").Visible
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowAbout()
        Using frm As New frm_AboutBox
            frm.AppEntryAssembly = System.Reflection.Assembly.GetExecutingAssembly()

            Dim appTitle = frm.AppTitle
            Dim appDescription = frm.AppDescription
            Dim appVersion = frm.AppVersion
            Dim appCopyright = frm.AppCopyright
            Dim appMoreInfo = frm.AppMoreInfo
            ' Replaces the default extra info with a new text that starts with a line break.
            appMoreInfo = System.Environment.NewLine
            appMoreInfo &= "http://www.ixritro.de/" & System.Environment.NewLine
            appMoreInfo &= "mailto:support@ixritro.de?subject=SpeedUpTools" & System.Environment.NewLine

            Dim aBox As New frm_AboutBox With {
                .AppEntryAssembly = Assembly.GetExecutingAssembly(),
                .AppTitle = appTitle,
                .AppDescription = appDescription,
                .AppVersion = appVersion,
                .AppCopyright = appCopyright,
                .AppMoreInfo = appMoreInfo,
                .AppDetailsButton = True
                }

            aBox.ShowDialog()
            aBox.Dispose()
            aBox = Nothing

        End Using
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that GetVariable requests raised while an expression is evaluated
    ''' reach myInvEval_GetVariable.
    ''' </summary>
    Private WithEvents _myInvEval As myPdfLib.myEvaluator

    ''' <summary>
    ''' Order: check the selection, work out source and target names, stop if the target exists,
    ''' find the drawing, copy the model and drawing, run the property form on the model copy,
    ''' repoint the drawing copy, then replace the occurrence. lReplaceAll goes to
    ''' ComponentOccurrence.Replace, where True replaces every occurrence of the same file.
    ''' </summary>
    Private Sub CopyAndReplace(ByVal lReplaceAll As Boolean, ByVal myCfg As myLib.myCfgCls)
        Try
            Dim oDoc As Document = _oApp.ActiveDocument
            Dim oDD As Document
            Dim MyToCopyName As String = ""

            If oDoc.SelectSet.Count = 0 Then
                MessageBox.Show("nichts ausgewählt !", "Speedup Meldung ....", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim oOcc As ComponentOccurrence

            ' An occurrence supplies its document through Definition. Other selected objects fall
            ' to the catch, which takes Document directly and leaves MyToCopyName empty.
            Try
                oDD = oDoc.SelectSet(1).Definition.Document
                MyToCopyName = oDoc.SelectSet(1).Name
                oOcc = oDoc.SelectSet(1)
            Catch
                oDD = oDoc.SelectSet(1).Document
                oOcc = oDoc.SelectSet(1)
            End Try

            ' An empty name, which the catch path above always produces, ends the command before
            ' anything is written.
            If MyToCopyName.Length = 0 Then
                MsgBox("myToCopyName.Length = 0")
                Exit Sub
            End If

            ' The iPart check runs only in iPart mode; an object without IsiPartMember counts as a
            ' normal part.
            Dim iPartmember = False
            If myCfg.Inv.iPartMode Then
                Try
                    iPartmember = oOcc.IsiPartMember
                Catch ex As Exception
                    iPartmember = False
                End Try
            End If

            myInvTools.SendToInfoWnd("--------------------")
            myInvTools.SendToInfoWnd("Copy and Replace ...")
            ' Suppresses application dialogs while files are opened and saved; every exit below
            ' turns it off again.
            _oApp.SilentOperation = True
            Dim FromFileName As String
            Dim ToFileName As String
            Dim ToFileNameIdw As String
            Dim ToFilePath As String
            Dim ToFileNameIdwTill As String

            If iPartmember Then
                ' For an iPart member, the first referenced file descriptor is treated as the
                ' factory, and its path goes to the shared selection form.
                Dim oRefDocDes As ReferencedFileDescriptor = oDD.ReferencedFileDescriptors().Item(1)

                Dim lRefDocFullFileName As String = oRefDocDes.FullFileName
                myInvTools.SendToInfoWnd("iPart : " & lRefDocFullFileName)

                Dim myDropForm As frm_SelectBibo = Speedupsrv.IpartsDropFormular

                myDropForm.iPartFullName = lRefDocFullFileName
                myDropForm.DropAktiv = False
                ' An empty factory path on the form aborts the copy.
                If myDropForm.iPartFullName.Length = 0 Then
                    myInvTools.SendToInfoWnd("Abgebrochen !!!")
                    _oApp.SilentOperation = False
                    Exit Sub
                End If

                _myInvEval = New myPdfLib.myEvaluator
                myPdfLib.myEvalFunctions.GetProperty("", oDD.PropertySets)
                myPdfLib.myEvalFunctions.GetParameter("", "V", oDD)
                myPdfLib.myEvalFunctions.GetParameterModel("", "V", oDD)
                myPdfLib.myEvalFunctions.GetParameterUser("", "V", oDD)

                Dim eFilename As String = ""
                Dim ePfad As String = ""

                Try
                    ' Evaluates the file name expression stored on the selection form; the
                    ' GetVariable handler supplies variable values. Invalid characters are
                    ' stripped. On failure, the expression and any partial result are written to
                    ' the info window and the command stops.
                    eFilename = CType(_myInvEval.Eval(myDropForm.VarianteEvalFile), String)
                    eFilename = MyTools.RemoveInvalidFileNameChars(eFilename)
                Catch ex As Exception

                    myInvTools.SendToInfoWnd("Abgebrochen !!! : " & ex.Message)
                    myInvTools.SendToInfoWnd("Eintrag Datenbank : " & myDropForm.VarianteEvalFile)
                    myInvTools.SendToInfoWnd("Ergebnis : " & eFilename)
                    _oApp.SilentOperation = False
                    Exit Sub
                End Try
                Try
                    ' Evaluates and cleans the target folder in the same way.
                    ePfad = CType(_myInvEval.Eval(myDropForm.VarianteEvalPfad), String)
                    ePfad = MyTools.RemoveInvalidPathNameChars(ePfad)
                Catch ex As Exception

                    myInvTools.SendToInfoWnd("Abgebrochen !!! : " & ex.Message)
                    myInvTools.SendToInfoWnd("Eintrag Datenbank : " & myDropForm.VarianteEvalPfad)
                    myInvTools.SendToInfoWnd("Ergebnis : " & ePfad)
                    _oApp.SilentOperation = False
                    Exit Sub
                End Try

                FromFileName = oDD.FullFileName
                ToFileName = ePfad & "\" & eFilename

                ' Expects the drawing beside the member file, with the same base name. The whole
                ' path is lowercased, e.g. "C:\A\Bolt.ipt" becomes "c:\a\bolt.idw".
                ToFileNameIdw = oDD.FullFileName.ToLower.Replace(".ipt", ".idw")
                ' Names the drawing copy after the evaluated file: folder "D:\P" and name
                ' "M8x20.ipt" give "D:\P\M8x20.idw".
                ToFileNameIdwTill = ePfad & "\" & IO.Path.GetFileNameWithoutExtension(eFilename) & ".idw"
            Else
                ' For a normal part or assembly, the user picks the target folder, starting in the
                ' workspace; cancelling aborts.
                Dim iOwner As IntPtr = GetForegroundWindow()

                Dim dlg As New FolderBrowserDialogEx.FolderBrowserDialogEx() With {
                    .Title = "Zielordner für neue Datei angeben ... ",
                    .SelectedPath = _oApp.FileLocations.Workspace,
                    .ShowEditbox = True,
                    .ShowNewFolderButton = True,
                    .RootFolder = System.Environment.SpecialFolder.Desktop,
                    .StartPosition = FormStartPosition.CenterParent
                    }
                Dim result = dlg.ShowDialog(iOwner)

                If result = DialogResult.OK Then
                    ToFilePath = dlg.SelectedPath
                Else
                    myInvTools.SendToInfoWnd("Abgebrochen (Ordner) !!")
                    _oApp.SilentOperation = False
                    Exit Sub
                End If

                Dim DD = IO.Path.GetFileNameWithoutExtension(oDD.FullFileName)
                Dim PP = IO.Path.GetDirectoryName(oDD.FullFileName)
                Dim EE = IO.Path.GetExtension(oDD.FullFileName)
                ' Sage comes from the DLL's number generator, and is "" when that call fails.
                Dim Sage = DocNextNumber(myCfg)

                FromFileName = oDD.FullFileName
                ToFileNameIdw = PP & "\" & DD & ".idw"

                ' Example: source "C:\W\Part1.ipt" and folder "D:\X". An empty Sage gives
                ' "D:\X\Part1_cpy.ipt" and "D:\X\Part1_cpy.idw"; Sage "1234" gives "D:\X\1234.ipt"
                ' and "D:\X\1234.idw".
                If Sage.Length = 0 Then
                    ToFileName = ToFilePath & "\" & DD & "_cpy" & EE
                    ToFileNameIdwTill = ToFilePath & "\" & DD & "_cpy.idw"
                Else
                    ToFileName = ToFilePath & "\" & Sage & EE
                    ToFileNameIdwTill = ToFilePath & "\" & Sage & ".idw"
                End If
            End If

            myInvTools.SendToInfoWnd("von Datei : " & FromFileName)
            myInvTools.SendToInfoWnd("nach Datei : " & ToFileName)


            ' An existing target stops the command before any file is written, and Explorer opens
            ' with that file selected.
            If IO.File.Exists(ToFileName) Then
                MessageBox.Show("Kopie liegt schon vor !", "Speedup ...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Process.Start("explorer.exe", "/select," & ToFileName)
                myInvTools.SendToInfoWnd("Kopie liegt schon vor ! Abgebrochen !!!")
                _oApp.SilentOperation = False
                Exit Sub
            End If

            ' If no drawing sits beside the source, the workspace is searched by file name; the
            ' user may then continue without a drawing.
            If Not IO.File.Exists(ToFileNameIdw) Then
                myInvTools.SendToInfoWnd("IDW im Workspace suchen : " & IO.Path.GetFileName(ToFileNameIdw))
                ToFileNameIdw = SearchIdw(_oApp.FileLocations.Workspace, IO.Path.GetFileName(ToFileNameIdw))
                If Not IO.File.Exists(ToFileNameIdw) Then
                    If MessageBox.Show("Keine Zeichnung gefunden ! Weiter ? ", "Speedup ...",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        myInvTools.SendToInfoWnd("Abgebrochen (Zeichnung) !! : " & ToFileNameIdw)
                        _oApp.SilentOperation = False
                        Exit Sub
                    End If
                End If
            End If

            ' File.Copy does not overwrite. The copy keeps the source attributes, so the read-only
            ' flag is cleared to allow saving the copy later.
            IO.File.Copy(FromFileName, ToFileName)
            SetFileReadOnly(ToFileName, False)

            ' Checked only after the model was copied, so the model copy is deleted again before
            ' stopping.
            If IO.File.Exists(ToFileNameIdwTill) Then
                MessageBox.Show("Kopie liegt schon vor !", "Speedup ...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Process.Start("explorer.exe", "/select," & ToFileNameIdwTill)
                IO.File.Delete(ToFileName)
                myInvTools.SendToInfoWnd("Kopie liegt schon vor ! Abgebrochen !!!")
                _oApp.SilentOperation = False
                Exit Sub
            End If

            If IO.File.Exists(ToFileNameIdw) Then
                IO.File.Copy(ToFileNameIdw, ToFileNameIdwTill)
                SetFileReadOnly(ToFileNameIdwTill, False)

                myInvTools.SendToInfoWnd("mit Zeichnung ...")
                myInvTools.SendToInfoWnd("von Datei : " & ToFileNameIdw)
                myInvTools.SendToInfoWnd("nach Datei : " & ToFileNameIdwTill)
            Else
                myInvTools.SendToInfoWnd("ohne Zeichnung ...")
            End If

            ' Opens the copy without showing it; DisplayName is set to "" on the opened copy.
            Dim oinvDoc As Document = _oApp.Documents.Open(ToFileName, False)
            oinvDoc.DisplayName = ""

            Dim Status As String = ""

            ' Without the form DLL, the copy is closed unsaved and Status stays "", so the check
            ' below removes both copies.
            If IO.File.Exists(myCfg.Inv.FrmDLLName) Then
                Status = EditPropsFrm(myCfg, oinvDoc)
                oinvDoc.Save()
                oinvDoc.Close(False)
            Else
                oinvDoc.Close(True)
            End If

            ' Any result other than "OK" from the property form deletes the model and drawing
            ' copies; errors while deleting are ignored.
            If Status <> "OK" Then
                myInvTools.SendToInfoWnd("Abgebrochen (Formular) !!!")
                Try
                    IO.File.Delete(ToFileName)
                    IO.File.Delete(ToFileNameIdwTill)
                Catch
                End Try
                _oApp.SilentOperation = False
                Exit Sub
            End If

            ' Redirects the drawing copy's first referenced file to the new model. If that fails,
            ' the details are logged and the drawing is still updated and saved.
            If IO.File.Exists(ToFileNameIdwTill) Then
                Dim oinvIDW As DrawingDocument = _oApp.Documents.Open(ToFileNameIdwTill, False)
                Dim oFile As Inventor.File = oinvIDW.File
                Try
                    Dim oRefDocDes As Inventor.FileDescriptor = oFile.ReferencedFileDescriptors.Item(1)
                    oRefDocDes.ReplaceReference(ToFileName)
                Catch ex As Exception
                    myInvTools.SendToInfoWnd("ON")
                    myInvTools.SendToInfoWnd("Achtung !")
                    myInvTools.SendToInfoWnd("Die Referenz konnte in der Kopie nicht ausgetauscht werden")
                    myInvTools.SendToInfoWnd("Die Datei : " & ToFileName)
                    myInvTools.SendToInfoWnd("ReferencedFileDescriptors : " & oFile.ReferencedFileDescriptors.Count)
                End Try
                oinvIDW.Update()
                oinvIDW.Save()
                oinvIDW.Close(False)
            End If


            ' An occurrence inside a subassembly is replaced while its parent is in edit mode, and
            ' editing returns to the previous level afterwards.
            If oOcc.ParentOccurrence IsNot Nothing Then
                oOcc.ParentOccurrence.Edit()
            End If
            oOcc.Replace(ToFileName, lReplaceAll)
            If oOcc.ParentOccurrence IsNot Nothing Then oOcc.ParentOccurrence.ExitEdit(ExitTypeEnum.kExitToPrevious)
            _oApp.SilentOperation = False


        Catch ex As Exception
            ' Errors from anywhere in the copy are logged and silent mode is reset; the closing
            ' lines below are written in both cases.
            myInvTools.SendToInfoWnd("Error in Copy und Replace ", ex)
            _oApp.SilentOperation = False
        End Try
        myInvTools.SendToInfoWnd("Fertig ...")
        myInvTools.SendToInfoWnd("--------------------")
    End Sub

    ''' <summary>
    ''' Collects every .idw file under the workspace and returns the first one whose file name
    ''' matches cIdw, ignoring case, in folder traversal order.
    ''' </summary>
    Private Function SearchIdw(ByVal cPath As String, ByVal cIdw As String) As String
        Dim liststr As New List(Of String)
        GetAllIdwInWorkSpace(cPath, liststr)
        Dim filterIdw = From cIdw0 In liststr Where IO.Path.GetFileName(cIdw0).ToLower = cIdw.ToLower
        Return filterIdw(0)
    End Function
    ''' <summary>
    ''' Walks the tree depth first, files before subfolders, and skips any subfolder whose path
    ''' contains "oldversions" in any case. An exception in a folder ends that folder's walk; files
    ''' already collected stay in the list.
    ''' </summary>
    Private Sub GetAllIdwInWorkSpace(ByVal strpath As String, ByRef lstfiles As List(Of String))
        Try
            Dim mystr As String() = Directory.GetFiles(strpath, "*.idw", SearchOption.TopDirectoryOnly)
            lstfiles.AddRange(mystr)

            Dim mystrdir As String() = Directory.GetDirectories(strpath, "*.*", SearchOption.TopDirectoryOnly)
            For Each childdir As String In mystrdir
                If childdir.ToLower.Contains("oldversions") Then Continue For
                GetAllIdwInWorkSpace(childdir, lstfiles)
            Next
        Catch ex As UnauthorizedAccessException
            Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Answers variable lookups from the evaluator in CopyAndReplace, using the shared iPart
    ''' selection form and the current configuration.
    ''' </summary>
    Private Sub myInvEval_GetVariable(myName As String, ByRef myVal As Object) _
        Handles _myInvEval.GetVariable
        Dim myDropForm As frm_SelectBibo = Speedupsrv.IpartsDropFormular
        mod_Tools.GetiPartsVars(_oApp, Speedupsrv.Cfg, myDropForm, myName, myVal)
    End Sub
    Private Sub SetFileReadOnly(fileName As String, setReadOnly As Boolean)
        ' Create a new FileInfo object.
        Dim fInfo As New FileInfo(fileName)

        ' Set the IsReadOnly property.
        fInfo.IsReadOnly = setReadOnly
    End Sub

    ''' <summary>
    ''' Opens the analysis form non-modally and returns at once.
    ''' </summary>
    Private Sub MachAnalyse()
        Dim mFrm As Form
        mFrm = New FrmAnalyse
        mFrm.Show()
    End Sub

    ''' <summary>
    ''' Returns the status text from the DLL's edit form. It returns "" when the DLL file is missing
    ''' or any step throws, which CopyAndReplace treats as cancelled.
    ''' </summary>
    Private Function EditPropsFrm(ByVal myCfg As myLib.myCfgCls,
                                  Optional ByVal oEditDoc As Document = Nothing) _
        As String

        Dim Status As String = ""
        Try

            Dim myReader As AddinDllReader
            If Not IO.File.Exists(myCfg.Inv.FrmDLLName) Then
                MessageBox.Show("Formular DLL nicht gefunden !", "Speedup",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            Else
                myReader = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
            End If
            ' Expects the config file next to the DLL with the same base name: "C:\X\Form.dll"
            ' gives "c:\x\form.config".
            myReader.Config = myCfg.Inv.FrmDLLName.ToLower.Replace(".dll", ".config")
            myReader.InvProg = Speedupsrv.InventorApplication
            If oEditDoc Is Nothing Then
                Dim oDoc As Document = _oApp.ActiveDocument

                ' In an assembly with nothing selected, the document being edited in place is used
                ' instead of the top assembly.
                If oDoc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject And oDoc.SelectSet.Count = 0 Then
                    oDoc = _oApp.ActiveEditDocument
                End If

                myReader.InvDoc = oDoc
                If oDoc.SelectSet.Count > 0 Then
                    If Not IsNothing(oDoc.SelectSet(1)) Then
                        ' The first selected item picks the target document: part and sheet metal
                        ' definitions give their own document, occurrences and proxies give their
                        ' definition's document, and any other type keeps the active document.
                        Select Case oDoc.SelectSet(1).Type()
                            Case ObjectTypeEnum.kAssemblyComponentDefinitionObject
                                myReader.InvDoc = oDoc
                            Case ObjectTypeEnum.kPartComponentDefinitionObject
                                myReader.InvDoc = oDoc.SelectSet(1).Document()

                            Case ObjectTypeEnum.kSheetMetalComponentDefinitionObject
                                myReader.InvDoc = oDoc.SelectSet(1).Document()

                            Case ObjectTypeEnum.kComponentOccurrenceObject
                                myReader.InvDoc = oDoc.SelectSet(1).Definition.Document()
                            Case ObjectTypeEnum.kComponentOccurrenceProxyObject
                                myReader.InvDoc = oDoc.SelectSet(1).Definition.Document()
                        End Select
                    End If
                End If
            Else
                myReader.InvDoc = oEditDoc
            End If

            ' Setting ShowFrm shows the form; ShowFrmStatus is read only after that.
            myReader.ShowFrm = "EDIT"
            Status = myReader.ShowFrmStatus
        Catch ex As Exception
            MessageBox.Show("Error in EditPropsFrm : " & ex.Message)
        End Try
        Return Status
    End Function

    ''' <summary>
    ''' The Static reader is created once, on the first call that finds the DLL, and reused
    ''' afterwards even if the configured DLL path changes. cName goes into Prop and the value read
    ''' back from Prop is returned.
    ''' </summary>
    Public Shared Function GetDllInfo(cName As String,
                                      myCfg As myLib.myCfgCls) As Object
        Static _myReader As AddinDllReader
        Try
            If IsNothing(_myReader) Then
                If IO.File.Exists(myCfg.Inv.FrmDLLName) Then
                    _myReader = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
                Else
                    MessageBox.Show("Formular DLL nicht gefunden !" & vbCrLf & vbCrLf & myCfg.Inv.FrmDLLName,
                                    "Speedup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If
            End If
            _myReader.Prop = cName
            Dim c = _myReader.Prop
            Return c
        Catch ex As Exception
            LgSpdUp.Main.LogException("GetDllInfo Error : ", ex)
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Unlike GetDllInfo, a missing DLL returns Nothing here with no message.
    ''' </summary>
    Public Shared Function GetComputerNamen(myCfg As myLib.myCfgCls) As Object
        ''' <summary>
        ''' Liefert Computernamen
        ''' </summary>

        Static _myReader As AddinDllReader
        Try
            If IsNothing(_myReader) Then
                If IO.File.Exists(myCfg.Inv.FrmDLLName) Then
                    _myReader = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
                Else
                    Return Nothing
                End If
            End If
            Dim c = _myReader.ComputerNamen
            Return c
        Catch ex As Exception
            LgSpdUp.Main.LogException("GetDllInfo Error : ", ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Builds its reader without checking that the DLL exists. Any failure is logged and the
    ''' document passed in is returned unchanged.
    ''' </summary>
    Public Shared Function DocSave(ByVal oDoc As Document,
                                   myCfg As myLib.myCfgCls) As Document
        ''' <summary>
        ''' Speichert Inv Doc mit Nummer
        ''' </summary>

        Static _dsReader As AddinDllReader
        Try
            If IsNothing(_dsReader) Then _dsReader = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
            _dsReader.Config = myCfg.Inv.FrmDLLName.ToLower.Replace(".dll", ".config")
            _dsReader.InvProg = Speedupsrv.InventorApplication
            _dsReader.InvDocSave = oDoc
            Dim c = _dsReader.InvDocSave
            Return c
        Catch ex As Exception
            LgSpdUp.Main.LogException("DocSave Error : ", ex)
        End Try
        Return oDoc
    End Function
    ''' <summary>
    ''' Returns the number from the DLL, or "" on any failure, which makes CopyAndReplace fall back
    ''' to the "_cpy" naming.
    ''' </summary>
    Public Shared Function DocNextNumber(myCfg As myLib.myCfgCls) As String
        ''' <summary>
        ''' Liefert nächste Durchlaufnummer
        ''' </summary>

        Static _doSgReader As AddinDllReader
        Try
            If IsNothing(_doSgReader) Then _doSgReader = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
            _doSgReader.InvProg = Speedupsrv.InventorApplication
            Dim c = _doSgReader.DocNextNumber
            Return c
        Catch ex As Exception
            LgSpdUp.Main.LogException("DocSave Error : ", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Works like DocSave through its own cached reader: it assigns the document to InvDocOpen and
    ''' returns what the property gives back, or the original document on failure.
    ''' </summary>
    Public Shared Function DocOpen(ByVal oDoc As Document,
                                   myCfg As myLib.myCfgCls) As Document
        Static _doReader As AddinDllReader
        Try
            If IsNothing(_doReader) Then _doReader = New AddinDllReader(myCfg.Inv.FrmDLLName, "toDoClass")
            _doReader.Config = myCfg.Inv.FrmDLLName.ToLower.Replace(".dll", ".config")
            _doReader.InvProg = Speedupsrv.InventorApplication
            _doReader.InvDocOpen = oDoc
            Dim c = _doReader.InvDocOpen
            Return c
        Catch ex As Exception
            LgSpdUp.Main.LogException("DocOpen Error : ", ex)
        End Try
        Return oDoc
    End Function
End Class
