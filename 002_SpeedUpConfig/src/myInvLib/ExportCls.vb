' Exports an open Inventor document into a chosen file format and logs each step. A caller
' constructs it with the document, sets ExportFileName and Format (plus optional flags), calls
' PublishFile, and finally calls Close. The constructor switches the application into silent
' operation, and only Close switches it back. PublishFile exports only when the target is missing
' or older than the source. It then dispatches by format to the CAD export routine, the image
' routine, the parts-list routine or a JT copy save. Errors are logged, turn the log colour
' OrangeRed and are forwarded through ErrorCommon.SendError instead of being rethrown.
Option Explicit Off
Option Strict Off
Imports SpeedUp_Config.myLib

Namespace myInvLib
Partial Public Class ExportCls

    ''' <summary>
    ''' Target formats understood by PublishFile. BMP, JPG, PNG, TIFF, TIF and GIF go to the image
    ''' routine, and XLS and CSV go to the parts-list routine. JT goes to a copy save, PDF3D has its
    ''' own routine, and every other member goes to Export.
    ''' </summary>
    Public Enum ExportFormat
        PDF
        PDF3D
        STP
        STL
        IGS
        DWF
        DWFX
        SAT
        DWG
        DXF
        CSV
        XLS
        BMP
        JPG
        PNG
        TIFF
        TIF
        GIF
        JT
    End Enum

    ''' <summary>
    ''' Category string passed as the first argument of most log calls in this class, so its entries
    ''' can be grouped.
    ''' </summary>
    Private Const CLog As String = "InvExport"

    ''' <summary>
    ''' Both are set once in the constructor; the application is taken from the document's Parent,
    ''' so the export runs in the instance that owns the document.
    ''' </summary>
    Private ReadOnly _oInvApp As Inventor.Application = Nothing
    Private ReadOnly _oInvDoc As Inventor.Document = Nothing
    Private ReadOnly _oIni As New cls_INI.INIFile

    ''' <summary>
    ''' Until Format is set this holds PDF, the enum member with value 0.
    ''' </summary>
    Private _cFormat As ExportFormat
    ''' <summary>
    ''' Source path from the document's FullFileName; its last write time is compared with the
    ''' target's to decide whether an export is due.
    ''' </summary>
    Private _cQuelFile As String = ""
    Private _cZielFile As String = ""
    Private _cZielZip As String = ""
    Private _cParaFile As String = ""
    Private _lZippen As Boolean = False
    ''' <summary>
    ''' PublishFile resets this to False. PublishXLS sets it to True and clears it again once any
    ''' sheet has a parts list, so True afterwards means the call finished without producing a file.
    ''' </summary>
    Private _lOkAndNoFile As Boolean = False
    Private _myCfg As myLib.myCfgCls
    Private ReadOnly _myLog As ClsLog

    ''' <summary>
    ''' Turning SilentOperation on suppresses Inventor dialogs during export. It stays on for the
    ''' whole application until Close is called, so every instance must be closed.
    ''' </summary>
    Sub New(oDoc As Inventor.Document)
        _oInvDoc = oDoc
        _cQuelFile = _oInvDoc.FullFileName
        _oInvApp = DirectCast(_oInvDoc.Parent, Inventor.Application)
        _oInvApp.SilentOperation = True
        _myLog = New ClsLog(CLog)
        _myLog.Log(CLog, "InvExport Parameter", "New Class with Document")
        _myLog.LogFile(CLog, "InvExport Parameter", _cQuelFile)

    End Sub

    ''' <summary>
    ''' Only restores SilentOperation and logs; the document stays open.
    ''' </summary>
    Sub Close()
        _oInvApp.SilentOperation = False
        _MyLog.Log(CLog, "InvExport Parameter", "Close Class")
    End Sub

    Public Property ExportFileName As String
        Set(value As String)
            _cZielFile = value
        End Set
        Get
            Return _cZielFile
        End Get
    End Property

    Public Property Cfg As myLib.myCfgCls
        Set(value As myLib.myCfgCls)
            _myCfg = value
        End Set
        Get
            Return _myCfg
        End Get
    End Property

    Public ReadOnly Property ExportFileExist As Boolean
        Get
            Return System.IO.File.Exists(_cZielFile)
        End Get
    End Property
    ''' <summary>
    ''' True when the target is missing or the source was written later than the target, which is
    ''' exactly when PublishFile exports. Because Or evaluates both sides, GetLastWriteTime also
    ''' runs for a missing target; it then returns a date in 1601 instead of throwing, so the
    ''' comparison is harmless.
    ''' </summary>
    Public ReadOnly Property ExportFileAktuell As Boolean
        Get
            Dim lOk As Boolean = False
            If Not System.IO.File.Exists(_cZielFile) Or
                     System.IO.File.GetLastWriteTime(_cQuelFile) > System.IO.File.GetLastWriteTime(_cZielFile) _
                     Then lOk = True
            Return lOk
        End Get
    End Property

    Public ReadOnly Property Log As ArrayList
        Get
            Return _myLog.Array
        End Get
    End Property

    Public ReadOnly Property LogColor As Drawing.Color
        Get
            Return _myLog.Color
        End Get
    End Property

    Public Sub WriteExportLog(value As Gurock.SmartInspect.Session)
        _myLog.WriteLog(value)
    End Sub


    ''' <summary>
    ''' Reflects the no-file outcome of the last PublishFile call; a caller may set it, but
    ''' PublishFile resets it at the start.
    ''' </summary>
    Public Property NoExportFile As Boolean
        Set(value As Boolean)
            _lOkAndNoFile = value
        End Set
        Get
            Return _lOkAndNoFile
        End Get
    End Property

    Public Property ParameterFile As String
        Get
            Return _cParaFile
        End Get
        Set(value As String)
            _cParaFile = value
        End Set
    End Property
    ''' <summary>
    ''' Only checks that the file exists; its content is not read here.
    ''' </summary>
    Public ReadOnly Property ParameterFileOk As Boolean
        Get
            Return System.IO.File.Exists(_cParaFile)
        End Get
    End Property

    Public Property Zippen As Boolean
        Get
            Return _lZippen
        End Get
        Set(value As Boolean)
            _lZippen = value
        End Set
    End Property

    Public Property Format As ExportFormat
        Set(value As ExportFormat)
            _cFormat = value
        End Set
        Get
            Return _cFormat
        End Get
    End Property

    ''' <summary>
    ''' Runs one export for the current Format and target name. Nothing is thrown to the caller: any
    ''' failure is logged and reported, so callers check ExportFileExist or NoExportFile to learn
    ''' the outcome.
    ''' </summary>
    Public Sub PublishFile()
        _lOkAndNoFile = False

        Try
            ' Example: a source saved at 10:05 with a target from 09:00 is exported again. A
            ' target from 10:30 goes to the Else branch, which only logs that both are current.
            If Not System.IO.File.Exists(_cZielFile) Or
                     System.IO.File.GetLastWriteTime(_cQuelFile) > System.IO.File.GetLastWriteTime(_cZielFile) _
                     Then

                _MyLog.LogFile(CLog, "PublishFile cQuelFile", _cQuelFile)
                _MyLog.LogFile(CLog, "PublishFile cZielFile", _cZielFile)
                _MyLog.Log(CLog, "PublishFile cFormat", _cFormat.ToString)


                Select Case _cFormat
                    Case ExportFormat.PDF
                        Export()
                    Case ExportFormat.PDF3D
                        ExportPdf3D()
                    Case ExportFormat.DWF
                        Export()
                    Case ExportFormat.DWFX
                        Export()
                    Case ExportFormat.DWG
                        Export()
                    Case ExportFormat.DXF
                        Export()
                    Case ExportFormat.STP
                        Export()
                    Case ExportFormat.STL
                        Export()
                    Case ExportFormat.IGS
                        Export()
                    Case ExportFormat.SAT
                        Export()

                    Case ExportFormat.BMP
                        PublishPic()
                    Case ExportFormat.JPG
                        PublishPic()
                    Case ExportFormat.PNG
                        PublishPic()
                    Case ExportFormat.TIFF
                        PublishPic()
                    Case ExportFormat.TIF
                        PublishPic()
                    Case ExportFormat.GIF
                        PublishPic()

                    Case ExportFormat.XLS
                        PublishXLS("XLS")
                    Case ExportFormat.CSV
                        PublishXLS("CSV")

                    Case ExportFormat.JT
                        PublishJt()

                    ' Reachable only for a value outside the enum, because each member has its own
                    ' Case; this is a Windows Forms box, so Inventor's silent operation does not
                    ' suppress it.
                    Case Else
                        Windows.Forms.MessageBox.Show("Dateiendung wird nicht unterstützt")
                End Select
            Else
                _MyLog.LogFile(CLog, "PublishFile Quelle akuell : ", _cQuelFile)
                _MyLog.LogFile(CLog, "PublishFile Ziel akuell : ", _cZielFile)
            End If


        Catch myErr As Exception
            ' The colour marks the log as failed for callers reading LogColor.
            _MyLog.Color = Drawing.Color.OrangeRed
            _MyLog.Log(CLog, "ERROR PublishFile", myErr.Message)
            _MyLog.Log(CLog, "ERROR PublishFile", myErr.StackTrace)
            ErrorCommon.SendError(myErr, clsSimplDump.dump.LibSpeedup)

        End Try
    End Sub

    ''' <summary>
    ''' With the copy flag True, SaveAs writes a copy under the lower-cased target name while the
    ''' open document keeps its own file name. Errors are handled here, so PublishFile's Catch is
    ''' not reached.
    ''' </summary>
    Private Sub PublishJt()
        Try
            _MyLog.Log(CLog, "PublishJt", _cZielFile)
            _oInvDoc.SaveAs(_cZielFile.ToLower, True)

        Catch myErr As Exception
            _MyLog.Color = Drawing.Color.OrangeRed
            _MyLog.Log(CLog, "PublishJt", myErr.Message)
            _MyLog.Log(CLog, "PublishJt", myErr.StackTrace)
            ErrorCommon.SendError(myErr, clsSimplDump.dump.LibSpeedup)
        End Try
    End Sub
    ''' <summary>
    ''' Drawings are rendered sheet by sheet, while parts, assemblies and presentations share the
    ''' view-based routine. Any other document type produces no file and no log entry.
    ''' </summary>
    Private Sub PublishPic()
        Select Case _oInvDoc.DocumentType

            Case Inventor.DocumentTypeEnum.kDrawingDocumentObject
                PublishPicIdw()

            Case Inventor.DocumentTypeEnum.kPartDocumentObject
                PublishPicIam()

            Case Inventor.DocumentTypeEnum.kAssemblyDocumentObject
                PublishPicIam()

            Case Inventor.DocumentTypeEnum.kPresentationDocumentObject
                PublishPicIam()
        End Select

    End Sub
    ''' <summary>
    ''' For each sheet it activates the sheet, resizes the active view to a pixel size derived from
    ''' the sheet, fits the camera to the sheet extents and saves the bitmap. It then restores the
    ''' previous view size.
    ''' </summary>
    Private Sub PublishPicIdw()
        Dim iWidth As Integer
        Dim iHeight As Integer
        Dim iHeightAlt As Integer
        Dim iWidthAlt As Integer
        Dim cName As String

        _MyLog.Log(CLog, "PublishPicIdw", _cZielFile)

        cName = _cZielFile
        ' Removes the target and every earlier per-sheet image with the same stem and extension,
        ' so a drawing that lost sheets leaves no stale pictures.
        ClearFile(_cZielFile)

        Dim oInvDoc As Inventor.DrawingDocument = DirectCast(_oInvDoc, Inventor.DrawingDocument)
        For Each oSheet As Inventor.Sheet In oInvDoc.Sheets
            ' One sheet writes straight to the target name. With several sheets, each file gets
            ' the sheet name appended, with colons replaced because they are not valid in file
            ' names. Example: target c:\out\plan.png and sheet Blatt:2 give
            ' c:\out\plan_Blatt_2.png, saved lower-cased.
            If oInvDoc.Sheets.Count = 1 Then
                'nichts Tun / cName=zFile
            Else
                cName = System.IO.Path.GetDirectoryName(_cZielFile) & "\" &
                                  System.IO.Path.GetFileNameWithoutExtension(_cZielFile) & "_" &
                                  Replace(oSheet.Name, ":", "_") & System.IO.Path.GetExtension(_cZielFile)
            End If

            _MyLog.Log(CLog, "active Sheet " & oSheet.Name)
            _MyLog.Log(CLog, "active File " & cName)

            ' Activation makes this sheet the content of the application's active view, which the
            ' following steps resize and save.
            oSheet.Activate()
            Select Case oSheet.Size

                ' A4 uses fixed pixel sizes, with width and height swapped between portrait and
                ' landscape; all other sizes are computed from the sheet dimensions.
                Case Inventor.DrawingSheetSizeEnum.kA4DrawingSheetSize

                    If oSheet.Orientation = Inventor.PageOrientationTypeEnum.kPortraitPageOrientation Then
                        _MyLog.Log(CLog, "Size + kPaperSizeA4 hoch")
                        iWidth = 1512
                        iHeight = 2138
                    Else
                        _MyLog.Log(CLog, "Size + kPaperSizeA4 quer")
                        iWidth = 2138
                        iHeight = 1512
                    End If
                Case Inventor.DrawingSheetSizeEnum.kA3DrawingSheetSize
                    _MyLog.Log(CLog, "Size + kPaperSizeA3")
                    ' Pixel size is the sheet dimension times 72, converted to Integer. Example: a
                    ' sheet 42 wide and 29.7 high gives 3024 by 2138 pixels.
                    iWidth = oSheet.Width * 72
                    iHeight = oSheet.Height * 72

                Case Inventor.DrawingSheetSizeEnum.kA2DrawingSheetSize
                    _MyLog.Log(CLog, "Size + kPaperSizeA2")
                    iWidth = oSheet.Width * 72
                    iHeight = oSheet.Height * 72

                Case Inventor.DrawingSheetSizeEnum.kA1DrawingSheetSize
                    _MyLog.Log(CLog, "Size + kPaperSizeA1")
                    iWidth = oSheet.Width * 72
                    iHeight = oSheet.Height * 72

                Case Inventor.DrawingSheetSizeEnum.kA0DrawingSheetSize
                    _MyLog.Log(CLog, "Size + kPaperSizeA0")
                    iWidth = oSheet.Width * 72
                    iHeight = oSheet.Height * 72

                Case Else
                    _MyLog.Log(CLog, "Size + kPaperUnbekannt")
                    iWidth = oSheet.Width * 72
                    iHeight = oSheet.Height * 72
            End Select


            _MyLog.Log(CLog, "Size in x Pixel " & iWidth.ToString)
            _MyLog.Log(CLog, "        y Pixel " & iHeight.ToString)

            Dim oView As Inventor.View = _oInvApp.ActiveView
            Dim oCam As Inventor.Camera = oView.Camera

            ' Remember the current view size so it can be restored after each sheet, leaving the
            ' window as it was.
            iHeightAlt = oView.Height
            iWidthAlt = oView.Width

            oView.Height = iHeight
            oView.Width = iWidth


            ' Fit first frames the sheet content, then SetExtents sets the visible area to exactly
            ' the sheet width and height. Each step is applied so the saved bitmap uses the new
            ' camera.
            oCam.Fit()
            oCam.Apply()
            oCam.SetExtents(oSheet.Width, oSheet.Height)
            oCam.Apply()

            ' Saved under the lower-cased name with the same pixel size the view was just given.
            oView.SaveAsBitmap(cName.ToLower, iWidth, iHeight)

            oView.Height = iHeightAlt
            oView.Width = iWidthAlt

            If cName.ToUpper.IndexOf("TIFF", StringComparison.Ordinal) > 1 Then
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes every parts list on every sheet of a drawing as Excel (cModus "XLS") or
    ''' comma-delimited text ("CSV"). It then packs all resulting files into one zip at the target
    ''' path and deletes the loose files. Non-drawings are skipped with only a log entry.
    ''' </summary>
    Private Sub PublishXLS(cModus As String)
        ' A target such as bom.csv.zip gives bom.csv as the base name for the loose files; for any
        ' other name the base equals the target.
        Dim cTemp As String = _cZielFile.Replace(".csv.zip", ".csv")
        Dim cName As String
        Dim cSheet As String
        Dim cNeuName As String
        Dim lOk As Boolean = False

        Try
            ClearFile(cTemp)

            ' Set before the type check so that both the early return and a drawing without parts
            ' lists report "finished, no file".
            _lOkAndNoFile = True
            If _oInvDoc.DocumentType <> Inventor.DocumentTypeEnum.kDrawingDocumentObject Then
                _MyLog.Log("PublishXLS", "Nur für IDWs", _oInvDoc.DocumentType.ToString)
                Return
            End If

            Dim oInvDoc As Inventor.DrawingDocument = DirectCast(_oInvDoc, Inventor.DrawingDocument)

            _MyLog.Log("PublishXLS", "Sheets Anzahl", oInvDoc.Sheets.Count.ToString)

            For Each oSheet As Inventor.Sheet In oInvDoc.Sheets
                _MyLog.LogFile("PublishXLS", "active Sheet", oSheet.Name)
                ' Same naming as the image export: one sheet uses the base name, while several
                ' sheets add the sheet name with colons replaced.
                If oInvDoc.Sheets.Count = 1 Then
                    cName = cTemp
                Else
                    cName = System.IO.Path.GetDirectoryName(cTemp) & "\" &
                                      System.IO.Path.GetFileNameWithoutExtension(cTemp) & "_" &
                                      Replace(oSheet.Name, ":", "_") & System.IO.Path.GetExtension(cTemp)

                    _MyLog.LogFile("PublishXLS", "cName", cName)
                End If
                oSheet.Activate()
                If oSheet.PartsLists.Count > 0 Then
                    _MyLog.LogFile("PublishXLS", "found Partslist " & cName & " Anzahl : ", oSheet.PartsLists.Count.ToString)
                    Dim nrPartsList As Integer = 1

                    _lOkAndNoFile = False
                    Select Case cModus
                        Case "XLS"
                            For Each oPartsList As Inventor.PartsList In oSheet.PartsLists
                                ' Takes the sheet name up to the colon; names are expected to
                                ' contain one, otherwise Substring raises and the outer Catch logs
                                ' the error.
                                cSheet = oSheet.Name.Substring(0, oSheet.Name.IndexOf(":", StringComparison.Ordinal))
                                ' Example: base c:\out\bom.xls, sheet Blatt:1 and the first list
                                ' give c:\out\bomBlatt_01.xls. The counter restarts at 01 on every
                                ' sheet.
                                cNeuName = cName.ToLower.Replace(".xls", cSheet & "_" & nrPartsList.ToString("00") & ".xls")
                                oPartsList.Export(cNeuName, Inventor.PartsListFileFormatEnum.kMicrosoftExcel)
                                _MyLog.LogFile("PublishXLS", "do Export XLS Partslist" & cName & " Anzahl : ", cNeuName)
                                nrPartsList = nrPartsList + 1
                                lOk = True
                            Next oPartsList

                        Case "CSV"
                            For Each oPartsList As Inventor.PartsList In oSheet.PartsLists
                                cSheet = oSheet.Name.Substring(0, oSheet.Name.IndexOf(":", StringComparison.Ordinal))
                                cNeuName = cName.ToLower.Replace(".csv", cSheet & "_" & nrPartsList.ToString("00") & ".csv")
                                oPartsList.Export(cNeuName, Inventor.PartsListFileFormatEnum.kTextFileCommaDelimited)
                                _MyLog.LogFile("PublishXLS", "do Export CSV Partslist" & cName & " Anzahl : ", cNeuName)
                                nrPartsList = nrPartsList + 1
                                lOk = True
                            Next oPartsList
                    End Select
                End If
            Next
            ' Zipping runs only when at least one parts list was written.
            If lOk Then

                Dim cPath As String = System.IO.Path.GetDirectoryName(cTemp) & "\"
                ' The filter stem*extension collects every file written above, but also any other
                ' file in the folder that starts with the same stem and has that extension.
                Dim cFilter As String = System.IO.Path.GetFileNameWithoutExtension(cTemp) & "*" & System.IO.Path.GetExtension(cTemp)

                Dim cTempDir As String
                ' A fresh GUID-named folder under the temp path holds the zip while it is built,
                ' so the archive never sits beside the files it is reading.
                cTempDir = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString())
                If System.IO.Directory.Exists(cTempDir) = False Then
                    System.IO.Directory.CreateDirectory(cTempDir)
                End If

                Dim myDirInfo As System.IO.DirectoryInfo
                ' cPath ends with a backslash, so GetDirectoryName returns the folder itself.
                myDirInfo = New System.IO.DirectoryInfo(System.IO.Path.GetDirectoryName(cPath))

                Dim aMyFiles() As System.IO.FileInfo = myDirInfo.GetFiles(cFilter)
                Dim myFile As System.IO.FileInfo
                If aMyFiles.Length > 0 Then
                    Using oZip As New Ionic.Zip.ZipFile
                        For Each myFile In aMyFiles
                            ' An empty archive path stores every file at the zip root without
                            ' folders.
                            oZip.AddFile(myFile.FullName, "")
                        Next
                        oZip.Save(cTempDir & "\MyZipFile.zip")

                        ' Replaces an older zip at the target; the copy uses the lower-cased
                        ' target name.
                        If System.IO.File.Exists(_cZielFile.ToLower) Then
                            System.IO.File.Delete(_cZielFile.ToLower)
                        End If
                        System.IO.File.Copy(cTempDir & "\MyZipFile.zip", _cZielFile.ToLower)
                        ' Loose files are removed only after the zip has been copied; a file that
                        ' cannot be deleted is left in place without notice.
                        For Each myFile In aMyFiles
                            Try
                                myFile.Delete()
                            Catch
                            End Try
                        Next

                    End Using
                End If
                ' Removing the temp folder is best effort; a failure is ignored.
                Try
                    System.IO.Directory.Delete(cTempDir, True)
                Catch
                End Try
            End If

        Catch myErr As Exception
            _MyLog.Log(CLog, myErr)
            ErrorCommon.SendError(myErr, clsSimplDump.dump.LibSpeedup)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the given file and every file in its folder whose name starts with the same stem and
    ''' has the same extension; for plan.png that includes plan_Blatt_1.png. Files that cannot be
    ''' deleted are skipped. A failure to list the folder is logged and reported, and nothing is
    ''' thrown to the caller.
    ''' </summary>
    Private Sub ClearFile(cFile As String)
        Dim cPath As String
        Dim cName As String
        Dim cExt As String
        Dim aFiles As String()
        Dim cFile2 As String

        Try
            cPath = System.IO.Path.GetDirectoryName(cFile)
            cName = System.IO.Path.GetFileNameWithoutExtension(cFile)
            cExt = System.IO.Path.GetExtension(cFile)
            Try
                aFiles = System.IO.Directory.GetFiles(cPath, cName & "*" & cExt)
                For Each cFile2 In aFiles
                    Try
                        System.IO.File.Delete(cFile2)
                    Catch
                    End Try
                Next cFile2
            Catch myErr As Exception
                _MyLog.Log(CLog, myErr)
                ErrorCommon.SendError(myErr, clsSimplDump.dump.LibSpeedup)
            End Try

        Catch
        End Try

    End Sub

End Class
End Namespace
