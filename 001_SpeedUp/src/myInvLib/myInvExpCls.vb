' Exports an Inventor document to files of a chosen format and reports each step to a ClsLog. A
' caller builds the object from a document, which switches Inventor to silent operation, then sets
' ExportFileName, Format, ParameterFile and Zippen and calls PublishFile. PublishFile does nothing
' when the target is newer than the source; otherwise it routes by format to one of four paths: a
' translator add-in (Export), the 3D PDF add-in (ExportPdf3D), a SaveAs copy for JT and images, or
' a parts list export for CSV and XLS. Most failures are caught and logged rather than thrown,
' many also turning the log colour OrangeRed, so callers read Log and LogColor afterwards. Close
' turns silent operation off again.
Imports System.IO
Imports System.Windows.Forms
Imports Ionic.Zip
Imports SpeedUp.myLib.cls_INI

Namespace myInvLib
    Public Class myInvExpCls
        ''' <summary>
        ''' Taken from the document's Parent in the constructor, so the export always runs in the
        ''' application that owns the document.
        ''' </summary>
        Private ReadOnly _oInvApp As Inventor.Application = Nothing
        Private ReadOnly _oInvDoc As Inventor.Document = Nothing
        ''' <summary>
        ''' One INI reader is shared by Export and ExportPdf3D; each loads ParameterFile again
        ''' before reading it, so values from an earlier run are replaced.
        ''' </summary>
        Private ReadOnly _oIni As New INIFile
        ''' <summary>
        ''' Chooses the branch in both PublishFile and Export, so it must be set before PublishFile
        ''' is called.
        ''' </summary>
        Private _cFormat As ExportFormat
        ''' <summary>
        ''' Full path of the document at construction time; its last write time is compared with the
        ''' target's to decide whether an export is needed.
        ''' </summary>
        Private _cQuelFile As String = ""
        ''' <summary>
        ''' The zip branch of Export can rewrite this value. A target ending in ".zip" is replaced
        ''' by the name of the unzipped file, so after that export ExportFileName no longer returns
        ''' the zip path.
        ''' </summary>
        Private _cZielFile As String = ""
        ''' <summary>
        ''' Filled only by the zip branch of Export and used there as the final archive path.
        ''' </summary>
        Private _cZielZip As String = ""
        Private _cParaFile As String = ""
        Private _lZippen As Boolean = False
        ''' <summary>
        ''' Written by PublishXLS to report that the export succeeded but produced no parts list
        ''' file; PublishFile clears it at the start of each run.
        ''' </summary>
        Private _lOkAndNoFile As Boolean = False
        Private ReadOnly _myLog As myLib.ClsLog
        Private Const CLog As String = "InvExport"

        ''' <summary>
        ''' neuer Export
        ''' </summary>
        ''' <param name="oDoc">aktives Doc</param>
        Public Sub New(ByVal oDoc As Inventor.Document)
            _oInvDoc = oDoc
            _cQuelFile = _oInvDoc.FullFileName
            _oInvApp = _oInvDoc.Parent
            ' Suppresses Inventor dialogs during the export. Export and ExportPdf3D switch it off
            ' again when they finish, and Close does as well.
            _oInvApp.SilentOperation = True

            ' The log is created under the CLog name, and every later entry in this class uses
            ' that name or "PublishXLS".
            _myLog = New myLib.ClsLog(CLog)
            _myLog.Log(CLog, "InvExport Parameter", "New with Document")
            _myLog.LogFile(CLog, "InvExport Parameter", _cQuelFile)
        End Sub

        Public Sub Close()
            _oInvApp.SilentOperation = False 'Frontend anzeigen
            _myLog.Log(CLog, "InvExport Parameter", "Close")
        End Sub

        ''' <summary>
        ''' das Zielfile
        ''' </summary>
        Public Property ExportFileName() As String
            Get
                ' Returns whatever is stored, including a name rewritten by a zipped export.
                Return _cZielFile
            End Get
            Set(ByVal value As String)
                _cZielFile = value
            End Set
        End Property

        ''' <summary>
        ''' gibt es das Zielfile
        '''  Pdf auf File
        '''  Dxf auf Verzeichnis
        ''' </summary>
        Public ReadOnly Property ExportFileExist() As Boolean
            Get
                ' File.Exists gives False for a directory path and for an empty path, so only an
                ' existing plain file at the target counts.
                Return File.Exists(_cZielFile)
            End Get
        End Property

        ''' <summary>
        '''  ist das Zielfile neuer
        '''  und ist das Zielfile vorhanden
        ''' </summary>
        ''' <returns>True bei Veraltet oder nicht vorhanden</returns>
        Public ReadOnly Property ExportFileAktuell() As Boolean
            Get
                ' Despite the name, the result is True when an export is needed. It uses the same
                ' test as PublishFile. Example: source written at 10:05 and target at 10:00 gives
                ' True; a target written at 10:10 gives False.
                Dim cOk As Boolean = False

                If Not File.Exists(_cZielFile) Or (File.GetLastWriteTime(_cQuelFile) > File.GetLastWriteTime(_cZielFile)) Then
                    cOk = True
                End If
                ExportFileAktuell = cOk
            End Get
        End Property


        ''' <summary>
        ''' das Errorlog 
        ''' </summary>
        Public ReadOnly Property Log() As ArrayList
            Get
                ' Returns the entries gathered by the log during this object's lifetime.
                Return _myLog.Array()
            End Get
        End Property

        ''' <summary>
        ''' die Logfarbe
        ''' </summary>
        Public ReadOnly Property LogColor() As Color
            Get
                ' OrangeRed after any logged error that set the colour; some catches, such as
                ' those in PublishPicIam and PublishXLS, log without changing it.
                Return _myLog.Color
            End Get
        End Property

        ''' <summary>
        ''' eigenes Log wegschreiben
        ''' </summary>
        Public Sub WriteExportLog(ByVal value As Gurock.SmartInspect.Session)
            ' Passes the gathered entries to the SmartInspect session supplied by the caller.
            _myLog.WriteLog(value)
        End Sub


        ''' <summary>
        ''' After PublishFile, this is True only when PublishXLS ran and found no parts list on any
        ''' sheet, which includes documents that are not drawings.
        ''' </summary>
        Public Property NoExportFile() As Boolean
            Get
                Return _lOkAndNoFile
            End Get
            Set(ByVal value As Boolean)
                _lOkAndNoFile = value
            End Set
        End Property

        Public Property ParameterFile() As String
            Get
                Return _cParaFile
            End Get
            Set(ByVal value As String)
                _cParaFile = value
            End Set
        End Property

        ''' <summary>
        ''' Checks only that the file exists; its content is checked later by the export that reads
        ''' it.
        ''' </summary>
        Public ReadOnly Property ParameterFileOk() As Boolean
            Get
                Return File.Exists(_cParaFile)
            End Get
        End Property

        ''' <summary>
        ''' soll  das Ergebnisfile gezippt werden
        ''' </summary>
        Public Property Zippen() As Boolean
            Get
                Return _lZippen
            End Get
            Set(ByVal value As Boolean)
                _lZippen = value
            End Set
        End Property

        ''' <summary>
        ''' das Ausgabeformat
        ''' </summary>
        Public Property Format() As ExportFormat
            Get
                Return _cFormat
            End Get
            Set(ByVal value As ExportFormat)
                _cFormat = value
            End Set
        End Property

        ''' <summary>
        ''' schneeiden
        ''' </summary>
        Public Sub PublishFile()
            ' Reset first, so a value left from an earlier CSV or XLS run does not carry over to
            ' another format.
            _lOkAndNoFile = False
            Try
                ' If the target exists and is not older than the source, the export is skipped and
                ' only the two paths are logged.
                If Not File.Exists(_cZielFile) Or (File.GetLastWriteTime(_cQuelFile) > File.GetLastWriteTime(_cZielFile)) Then
                    _myLog.LogFile(CLog, "PublishFile cQuelFile", _cQuelFile)
                    _myLog.LogFile(CLog, "PublishFile cZielFile", _cZielFile)
                    _myLog.Log(CLog, "PublishFile cFormat", _cFormat.ToString())
                    ' Every member of ExportFormat has a case here, so Case Else is reached only
                    ' for an integer cast to the enum that lies outside its defined values.
                    Select Case _cFormat
                        Case ExportFormat.PDF
                            Call Export()
                        Case ExportFormat.PDF3D
                            Call ExportPdf3D()
                        Case ExportFormat.DWF
                            Call Export()
                        Case ExportFormat.DWFX
                            Call Export()
                        Case ExportFormat.DWG
                            Call Export()
                        Case ExportFormat.DXF
                            Call Export()
                        Case ExportFormat.STP
                            Call Export()
                        Case ExportFormat.STL
                            Call Export()
                        Case ExportFormat.IGS
                            Call Export()
                        Case ExportFormat.SAT
                            Call Export()
                        Case ExportFormat.BMP
                            Call PublishPic()
                        Case ExportFormat.JPG
                            Call PublishPic()
                        Case ExportFormat.PNG
                            Call PublishPic()
                        Case ExportFormat.TIFF
                            Call PublishPic()
                        Case ExportFormat.GIF
                            Call PublishPic()
                        Case ExportFormat.XLS
                            Call PublishXLS("XLS")
                        Case ExportFormat.CSV
                            Call PublishXLS("CSV")
                        Case ExportFormat.JT
                            Call PublishJt()
                        Case Else ' do not publish
                            ' A WinForms message box, shown even while Inventor is in silent
                            ' operation.
                            MessageBox.Show("Dateiendung wird nicht unterstützt")
                    End Select
                Else
                    _myLog.LogFile(CLog, "PublishFile Quelle akuell : ", _cQuelFile)
                    _myLog.LogFile(CLog, "PublishFile Ziel akuell : ", _cZielFile)
                End If
            Catch ex As Exception
                ' Catches errors from the dispatched methods that escape their own handlers.
                ' PublishPicIdw, for example, has no try block of its own.
                _myLog.Color = Color.OrangeRed
                _myLog.Log(CLog, "ERROR PublishFile", ex.Message)
                _myLog.Log(CLog, "ERROR PublishFile", ex.StackTrace)
            End Try
        End Sub

        Private Sub Export()
            ' Filled by the Select below. Each format gets the id of a translator add-in and the
            ' extension its output carries; the extension is used only in the zip branch to name
            ' files.
            Dim ctxTypeAddin As String = ""
            Dim cNewExtString As String = ""

            Try
                Select Case _cFormat
                    Case ExportFormat.PDF
                        ctxTypeAddin = "{0AC6FD96-2F4D-42CE-8BE0-8AEA580399E4}"
                        cNewExtString = ".pdf"
                    Case ExportFormat.DWF
                        ' DWF and DWFX use the same add-in id and differ only in the extension.
                        ctxTypeAddin = "{0AC6FD97-2F4D-42CE-8BE0-8AEA580399E4}"
                        cNewExtString = ".dwf"
                    Case ExportFormat.DWFX
                        ctxTypeAddin = "{0AC6FD97-2F4D-42CE-8BE0-8AEA580399E4}"
                        cNewExtString = ".dwfx"
                    Case ExportFormat.DWG
                        ctxTypeAddin = "{C24E3AC2-122E-11D5-8E91-0010B541CD80}"
                        cNewExtString = ".dwg"
                    Case ExportFormat.DXF
                        ctxTypeAddin = "{C24E3AC4-122E-11D5-8E91-0010B541CD80}"
                        cNewExtString = ".dxf"
                    Case ExportFormat.STP
                        ctxTypeAddin = "{90AF7F40-0C01-11D5-8E83-0010B541CD80}"
                        cNewExtString = ".stp"
                    Case ExportFormat.STL
                        ctxTypeAddin = "{533E9A98-FC3B-11D4-8E7E-0010B541CD80}"
                        cNewExtString = ".stl"
                    Case ExportFormat.IGS
                        ctxTypeAddin = "{90AF7F44-0C01-11D5-8E83-0010B541CD80}"
                        cNewExtString = ".igs"
                    Case ExportFormat.SAT
                        ctxTypeAddin = "{89162634-02B6-11D5-8E80-0010B541CD80}"
                        cNewExtString = ".sat"
                End Select

                ' Looks up the add-in by id. If it cannot be found, the exception goes to the
                ' outer catch, so nothing is written and silent operation is still reset.
                Dim oTrans As Inventor.TranslatorAddIn = _oInvApp.ApplicationAddIns.ItemById(ctxTypeAddin)
                Dim oContext As Inventor.TranslationContext = _oInvApp.TransientObjects.CreateTranslationContext
                Dim oOptions As Inventor.NameValueMap = _oInvApp.TransientObjects.CreateNameValueMap
                Dim oDataMedium As Inventor.DataMedium = _oInvApp.TransientObjects.CreateDataMedium

                ' Puts the translation context in file mode, so the add-in writes to the file name
                ' given later in oDataMedium.
                oContext.Type = Inventor.IOMechanismEnum.kFileBrowseIOMechanism

                ' Fills oOptions with the add-in's defaults for this document. If this returns
                ' False, SaveCopyAs still runs, but with an empty option map and no INI values
                ' applied.
                If oTrans.HasSaveCopyAsOptions(_oInvDoc, oContext, oOptions) Then
                    ' interface Export_Acad_IniFile
                    If _cFormat = ExportFormat.DXF Or _cFormat = ExportFormat.DWG Then
                        ' For DXF and DWG, the path to the parameter file is passed to the add-in
                        ' as a single option rather than being parsed here, and its existence is
                        ' not checked in this branch.
                        oOptions("Export_Acad_IniFile") = _cParaFile
                    Else
                        'here you can change the name value that you want.  
                        ' if the name value does not exist then no change will be made.

                        _myLog.Log(CLog, "Export - Addin", oTrans.Description)
                        ' All other formats need the INI file. The throw jumps to the outer catch,
                        ' so no target is deleted or written.
                        If Not File.Exists(_cParaFile) Then
                            _myLog.Color = Color.OrangeRed
                            _myLog.Log(CLog, "INI Datei fehlt : ", _cParaFile)
                            Throw New Exception("INI Datei fehlt : " & _cParaFile)

                        End If
                        _oIni.LoadFile(_cParaFile)

                        ' Reads only the first section of the INI. Comment lines and keys with
                        ' empty values are skipped, and the defaults for those keys stay as they
                        ' are.
                        For x As Integer = 0 To _oIni.Sections.Item(0).Keys.Count - 1
                            If Not _oIni.Sections.Item(0).Keys.Item(x).IsComment Then
                                If _oIni.Sections.Item(0).Keys.Item(x).Value.Length > 0 Then
                                    Dim cKey As String = _oIni.Sections.Item(0).Keys.Item(x).Name
                                    Dim cValue As String = _oIni.Sections.Item(0).Keys.Item(x).Value
                                    Try
                                        ' Each INI string is converted to the type of the default
                                        ' already in the map. Example: an Integer default with
                                        ' value "3" becomes 3. A value of "abc" makes CInt throw;
                                        ' that is logged as ERROR Export 00, and the loop moves on
                                        ' to the next key. Keys whose current value is none of the
                                        ' four types are left alone.
                                        If TypeOf (oOptions(cKey)) Is Integer Then
                                            oOptions(cKey) = CInt(cValue)
                                            _myLog.Log(CLog, "Export - " & cKey, CInt(cValue).ToString())
                                        ElseIf TypeOf (oOptions(cKey)) Is Double Then
                                            oOptions(cKey) = CDbl(cValue)
                                            _myLog.Log(CLog, "Export - " & cKey, CDbl(cValue).ToString())

                                        ElseIf TypeOf (oOptions(cKey)) Is String Then
                                            oOptions(cKey) = cValue
                                            _myLog.Log(CLog, "Export - " & cKey, cValue)
                                        ElseIf TypeOf (oOptions(cKey)) Is Boolean Then
                                            oOptions(cKey) = CBool(cValue)
                                            _myLog.Log(CLog, "Export - " & cKey, CBool(cValue).ToString())
                                        End If
                                    Catch ex As Exception
                                        _myLog.Color = Color.OrangeRed
                                        _myLog.Log(CLog, "ERROR Export 00", ex.Message)
                                        _myLog.Log(CLog, "ERROR Export 00", ex.StackTrace)
                                    End Try

                                End If
                            End If
                        Next

                    End If
                End If
                ' Two paths follow: writing straight to the target, or writing into a temporary
                ' folder and then placing the result in a zip archive next to the target.
                If Not _lZippen Then
                    ' das Ziel anlegen
                    Dim cZielPath As String = Path.GetDirectoryName(_cZielFile.ToLower)
                    If Not Directory.Exists(cZielPath) Then
                        _myLog.Log(CLog, "Export - Zielverzeichnis erstellt", cZielPath)
                        Directory.CreateDirectory(cZielPath)
                    End If

                    _myLog.Log(CLog, "Export - Ohne Zippen", "-")
                    Dim oFileInfo As System.IO.FileInfo
                    Dim lReadOnly As Boolean = False

                    ' dele target if existing
                    Try
                        ' A read-only target is unlocked so it can be deleted, and lReadOnly
                        ' remembers this so the flag can be put back on the new file.
                        If File.Exists(_cZielFile) Then
                            oFileInfo = New System.IO.FileInfo(_cZielFile)
                            lReadOnly = oFileInfo.IsReadOnly
                            oFileInfo.IsReadOnly = False
                            System.IO.File.Delete(_cZielFile)
                        End If
                    Catch ex As Exception
                        _myLog.Color = Color.OrangeRed
                        _myLog.Log(CLog, "ERROR Export 01", ex.Message)
                        _myLog.Log(CLog, "ERROR Export 01", ex.StackTrace)
                    End Try

                    Try
                        ' Output file path and name.
                        oDataMedium.FileName = _cZielFile

                        'Call the add-in execution using the requried transient objects.
                        oTrans.SaveCopyAs(_oInvDoc, oContext, oOptions, oDataMedium)
                    Catch ex As Exception
                        _myLog.Color = Color.OrangeRed
                        _myLog.Log(CLog, "ERROR Export 02", ex.Message)
                        _myLog.Log(CLog, "ERROR Export 02", ex.StackTrace)
                    End Try
                    Try
                        ' Puts the read-only flag back on the new file. If no file was written,
                        ' setting the flag fails and is logged as ERROR Export 03.
                        If lReadOnly Then
                            oFileInfo = New System.IO.FileInfo(_cZielFile)
                            oFileInfo.IsReadOnly = lReadOnly
                        End If
                    Catch ex As Exception
                        _myLog.Color = Color.OrangeRed
                        _myLog.Log(CLog, "ERROR Export 03", ex.Message)
                        _myLog.Log(CLog, "ERROR Export 03", ex.StackTrace)
                    End Try

                Else
                    _myLog.Log(CLog, "Export - mit Zippen", "-")
                    'nur Verzeichnis anlegen
                    ' auch gab es damals Probleme beim speichern einer datei im Inventor, die in einem neu angelegtem
                    ' verzeichnis zu speichern war
                    Try
                        ' Works out the two names. Example with STP: the target "c:\out\part.zip"
                        ' gives zip "c:\out\part.zip", and the target becomes "c:\out\part.stp". A
                        ' target of "c:\out\part.stp" gives the zip "c:\out\part.zip" and stays
                        ' unchanged.
                        Dim cExtZiel As String = Path.GetExtension(_cZielFile).ToLower()
                        If cExtZiel = ".zip" Then
                            _cZielZip = _cZielFile
                            _cZielFile = _cZielFile.Replace(".zip", cNewExtString)

                        Else
                            _cZielZip = _cZielFile.Replace(cNewExtString, ".zip")
                        End If

                        Dim cZielPath As String = Path.GetDirectoryName(_cZielFile.ToLower)
                        If Not Directory.Exists(cZielPath) Then Directory.CreateDirectory(cZielPath)

                        'ein neues Temp File erstellen
                        'http://msdn.microsoft.com/en-us/library/system.io.path.gettemppath.aspx
                        Dim myTempPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
                        If Not Directory.Exists(myTempPath) Then Directory.CreateDirectory(myTempPath)

                        Dim cSavedZip As String = Path.GetFileName(_cZielZip.ToLower)
                        ' The temporary output is named after the zip with the format extension.
                        ' Example: "part.zip" gives "<temp>\part.stp".
                        Dim cSavedFile As String = myTempPath & "\" & cSavedZip.ToLower.Replace(".zip", cNewExtString)

                        Dim oFileInfo As System.IO.FileInfo
                        Dim lReadOnly As Boolean = False

                        'dann den ZipFile löschen
                        Try
                            ' The old archive is removed before the export, and lReadOnly records
                            ' whether it was read-only.
                            If File.Exists(_cZielZip) Then
                                oFileInfo = New System.IO.FileInfo(_cZielZip)
                                lReadOnly = oFileInfo.IsReadOnly
                                oFileInfo.IsReadOnly = False
                                Call System.IO.File.Delete(_cZielZip)
                            End If
                        Catch ex As Exception
                            _myLog.Color = Color.OrangeRed
                            _myLog.Log(CLog, "ERROR Export 04", ex.Message)
                            _myLog.Log(CLog, "ERROR Export 04", ex.StackTrace)
                        End Try

                        'für das Erzeugen der NAme im Temp Verzeichnis
                        Try
                            ' Output file path and name.
                            oDataMedium.FileName = cSavedFile

                            'Call the add-in execution using the requried transient objects.
                            oTrans.SaveCopyAs(_oInvDoc, oContext, oOptions, oDataMedium)
                            _myLog.LogFile(CLog, "Export - SaveCopyAs", cSavedFile)
                        Catch ex As Exception
                            _myLog.Color = Color.OrangeRed
                            _myLog.Log(CLog, "ERROR Export 05", ex.Message)
                            _myLog.Log(CLog, "ERROR Export 05", ex.StackTrace)
                        End Try

                        If File.Exists(myTempPath & "\" & cSavedZip) Then
                            'hat nur eine Datei exportiert
                            If File.Exists(_cZielZip.ToLower) Then Call File.Delete(_cZielZip.ToLower)
                            Call File.Copy(cSavedFile, _cZielZip.ToLower)
                        Else
                            ' Every file in the temporary folder that has the format extension
                            ' goes into the archive at its root, with no folder path. The archive
                            ' is saved in the temporary folder first and then copied over the zip
                            ' path.
                            Dim oInfo As New DirectoryInfo(myTempPath)
                            Dim aInfo As System.IO.FileInfo() = oInfo.GetFiles("*" & cNewExtString)

                            ' When the translator wrote no matching file, no archive is created;
                            ' the old zip has already been deleted by this point.
                            If aInfo.Length > 0 Then

                                Using zip As ZipFile = New ZipFile
                                    For Each oFile As System.IO.FileInfo In aInfo
                                        zip.AddFile(oFile.FullName, "")
                                    Next

                                    zip.Save(myTempPath & "\" & "MyZipFile.zip")
                                    If File.Exists(_cZielZip.ToLower) Then Call File.Delete(_cZielZip.ToLower)
                                    Call File.Copy(myTempPath & "\" & "MyZipFile.zip", _cZielZip.ToLower)
                                End Using
                            End If

                        End If
                        Try
                            If lReadOnly Then
                                oFileInfo = New System.IO.FileInfo(_cZielZip)
                                oFileInfo.IsReadOnly = lReadOnly
                            End If
                        Catch

                        End Try
                        ' Deletes the files first, because Directory.Delete without the recursive
                        ' flag needs an empty folder. This also removes MyZipFile.zip.
                        For Each file__1 As String In Directory.GetFiles(myTempPath)
                            Call System.IO.File.Delete(file__1)
                        Next

                        Call Directory.Delete(myTempPath)

                    Catch ex As Exception
                        _myLog.Color = Color.OrangeRed
                        _myLog.Log(CLog, "ERROR Export Zip", ex.Message)
                        _myLog.Log(CLog, "ERROR Export Zip", ex.StackTrace)
                    End Try


                End If
            Catch ex As Exception
                _myLog.Color = Color.OrangeRed
                _myLog.Log(CLog, "ERROR Export", ex.Message)
                _myLog.Log(CLog, "ERROR Export", ex.StackTrace)
            End Try
            ' Runs after both paths and after any caught error, so silent operation is always off
            ' once Export returns.
            _oInvApp.SilentOperation = False
        End Sub


        ''' <summary>
        ''' Zippen has no effect in this method. The result is always written directly to
        ''' ExportFileName.
        ''' </summary>
        Private Sub ExportPdf3D()
            Dim oTrans As Inventor.ApplicationAddIn
            Dim ctxTypeAddin As String = ""

            Try

                Select Case _cFormat
                    Case ExportFormat.PDF3D
                        ctxTypeAddin = "{3EE52B28-D6E0-4EA4-8AA6-C2A266DEBB88}"
                End Select
                oTrans = _oInvApp.ApplicationAddIns.ItemById(ctxTypeAddin)

                Dim oContext As Inventor.TranslationContext = _oInvApp.TransientObjects.CreateTranslationContext
                Dim oOptions As Inventor.NameValueMap = _oInvApp.TransientObjects.CreateNameValueMap

                ' The add-in's Automation object is used late-bound as Object. Its
                ' GetExportOptions and Publish calls are resolved at run time, which needs Option
                ' Strict off.
                Dim oPDF3DAddInObj As Object = oTrans.Automation

                oContext.Type = Inventor.IOMechanismEnum.kFileBrowseIOMechanism

                _myLog.Log(CLog, "ExportPDF3D - Addin", oTrans.Description)

                ' The INI file is required here, unlike the DXF and DWG branch of Export. A
                ' missing file ends the method through the outer catch before anything is deleted.
                If Not File.Exists(_cParaFile) Then
                    Throw New Exception("INI Datei fehlt : " & _cParaFile)
                End If
                ' Fills oOptions with the add-in's defaults before the INI values are applied.
                oPDF3DAddInObj.GetExportOptions(_oInvDoc, oOptions)
                '    For pdf-3D
                oOptions("FileOutputLocation") = _cZielFile
                _oIni.LoadFile(_cParaFile)

                ' Uses the same conversion rules as the loop in Export: the type of the existing
                ' default decides how each INI value is converted.
                For x As Integer = 0 To _oIni.Sections.Item(0).Keys.Count - 1
                    If Not _oIni.Sections.Item(0).Keys.Item(x).IsComment Then
                        If _oIni.Sections.Item(0).Keys.Item(x).Value.Length > 0 Then
                            Dim cKey As String = _oIni.Sections.Item(0).Keys.Item(x).Name
                            Dim cValue As String = _oIni.Sections.Item(0).Keys.Item(x).Value
                            Try
                                If TypeOf (oOptions(cKey)) Is Integer Then
                                    oOptions(cKey) = CInt(cValue)
                                    _myLog.Log(CLog, "ExportPDF3D - " & cKey, CInt(cValue).ToString())
                                ElseIf TypeOf (oOptions(cKey)) Is Double Then
                                    oOptions(cKey) = CDbl(cValue)
                                    _myLog.Log(CLog, "ExportPDF3D - " & cKey, CDbl(cValue).ToString())

                                ElseIf TypeOf (oOptions(cKey)) Is String Then
                                    oOptions(cKey) = cValue
                                    _myLog.Log(CLog, "ExportPDF3D - " & cKey, cValue)
                                ElseIf TypeOf (oOptions(cKey)) Is Boolean Then
                                    oOptions(cKey) = CBool(cValue)
                                    _myLog.Log(CLog, "ExportPDF3D - " & cKey, CBool(cValue).ToString())
                                End If
                            Catch ex As Exception
                                _myLog.Color = Color.OrangeRed
                                _myLog.Log(CLog, "ERROR ExportPdf3D", ex.Message)
                                _myLog.Log(CLog, "ERROR ExportPdf3D", ex.StackTrace)
                            End Try

                        End If
                    End If
                Next

                ' das Ziel anlegen
                Dim cZielPath As String = Path.GetDirectoryName(_cZielFile.ToLower)
                If Not Directory.Exists(cZielPath) Then
                    _myLog.Log(CLog, "ExportPDF3D - Zielverzeichnis erstellt", cZielPath)
                    Directory.CreateDirectory(cZielPath)
                End If
                Dim oFileInfo As FileInfo
                Dim lReadOnly As Boolean = False
                ' dele target if existing
                Try
                    ' Same read-only handling as in Export, but any failure while deleting is
                    ' ignored silently.
                    If File.Exists(_cZielFile) Then
                        oFileInfo = New FileInfo(_cZielFile)
                        lReadOnly = oFileInfo.IsReadOnly
                        oFileInfo.IsReadOnly = False
                        System.IO.File.Delete(_cZielFile)
                    End If
                Catch
                End Try
                Try
                    ' Publish writes the file to FileOutputLocation. An error here is logged, and
                    ' the read-only step below still runs.
                    oPDF3DAddInObj.Publish(_oInvDoc, oOptions)
                Catch ex As Exception
                    _myLog.Color = Color.OrangeRed
                    _myLog.Log(CLog, "ERROR ExportPdf3D Publish", ex.Message)
                    _myLog.Log(CLog, "ERROR ExportPdf3D Publish", ex.StackTrace)
                End Try
                Try
                    If lReadOnly Then
                        oFileInfo = New FileInfo(_cZielFile)
                        oFileInfo.IsReadOnly = lReadOnly
                    End If
                Catch

                End Try

            Catch ex As Exception
                _myLog.Color = Color.OrangeRed
                _myLog.Log(CLog, "ERROR ExportPdf3D", ex.Message)
                _myLog.Log(CLog, "ERROR ExportPdf3D", ex.StackTrace)
            End Try
            ' Silent operation is switched off here as well, in the same way as at the end of
            ' Export.
            _oInvApp.SilentOperation = False
        End Sub

        ''' <summary>
        '''   auch hier für paralleles Speichern eine Kopie machen
        '''   denn im Augenblick wird die nur runtergeladen wenn ein Speichern oder so erfolgt
        ''' </summary>
        Private Sub PublishJt()
            Try
                _myLog.Log(CLog, "PublishJt", _cZielFile)
                ' The second argument True makes SaveAs write a copy, so the open document keeps
                ' its name. Inventor picks the output type from the lowercased file extension.
                _oInvDoc.SaveAs(_cZielFile.ToLower, True)

            Catch ex As Exception
                _myLog.Color = Color.OrangeRed
                _myLog.Log(CLog, "PublishJt", ex.Message)
                _myLog.Log(CLog, "PublishJt", ex.StackTrace)
            End Try
        End Sub

        ''' <summary>
        ''' speichern als Bild
        ''' </summary>
        Public Sub PublishPic()

            ' Drawings go to the sheet-by-sheet method. Parts, assemblies and presentations share
            ' the view-based method, and any other document type produces no file and no log
            ' entry.
            Select Case _oInvDoc.DocumentType
                Case Inventor.DocumentTypeEnum.kDrawingDocumentObject
                    Call PublishPicIdw()
                Case Inventor.DocumentTypeEnum.kPartDocumentObject
                    Call PublishPicIam()
                Case Inventor.DocumentTypeEnum.kAssemblyDocumentObject
                    Call PublishPicIam()
                Case Inventor.DocumentTypeEnum.kPresentationDocumentObject
                    Call PublishPicIam()
            End Select
        End Sub

        ''' <summary>
        ''' IDW als Bild speichern
        ''' </summary>
        Private Sub PublishPicIdw()
            Dim owidth As Integer
            Dim oheight As Integer

            _myLog.Log(CLog, "PublishPicIdw", _cZielFile)

            ' With one sheet the target name is used as given. With more, each sheet gets its own
            ' name. Example: "c:\out\drw.png" with sheet "Blatt:2" gives "c:\out\drw_Blatt_2.png".
            Dim cSavedFile As String = _cZielFile
            ' Deletes the target and every file that starts with its base name and has the same
            ' extension, so images left from sheets that were removed do not remain.
            ClearFile(_cZielFile)

            Dim oDoc As Inventor.DrawingDocument
            ' The assignment relies on PublishPic calling this method only for drawing documents.
            oDoc = _oInvDoc
            Dim oVwHeight As Integer
            Dim oVwWidth As Integer


            For Each oSheet As Inventor.Sheet In oDoc.Sheets
                If oDoc.Sheets.Count = 1 Then
                    'only one Sheet
                Else
                    'change the Name
                    cSavedFile = Path.GetDirectoryName(_cZielFile) & "\" & Path.GetFileNameWithoutExtension(_cZielFile) & "_" & Replace(oSheet.Name, ":", "_") & Path.GetExtension(_cZielFile)

                End If
                _myLog.Log(CLog, "active Sheet " & oSheet.Name)
                _myLog.Log(CLog, "active File " & cSavedFile)

                ' Activating the sheet makes the application's ActiveView show it, which is what
                ' gets captured below.
                oSheet.Activate()

                ' A4 uses fixed pixel pairs, with width and height swapped between portrait and
                ' landscape.
                Select Case oSheet.Size
                    Case Inventor.DrawingSheetSizeEnum.kA4DrawingSheetSize
                        If oSheet.Orientation = Inventor.PageOrientationTypeEnum.kPortraitPageOrientation Then
                            _myLog.Log(CLog, "Size + kPaperSizeA4 hoch")
                            owidth = 1512
                            oheight = 2138
                        Else
                            _myLog.Log(CLog, "Size + kPaperSizeA4 quer")
                            owidth = 2138
                            oheight = 1512
                        End If
                    Case Inventor.DrawingSheetSizeEnum.kA3DrawingSheetSize
                        _myLog.Log(CLog, "Size + kPaperSizeA3")
                        ' The pixel size is the sheet size times 72, rounded by CInt. A width of
                        ' 42 gives 3024. Sheet sizes not listed in this Select use the same
                        ' rule.
                        owidth = CInt(oSheet.Width * 72)
                        oheight = CInt(oSheet.Height * 72)

                    Case Inventor.DrawingSheetSizeEnum.kA2DrawingSheetSize
                        _myLog.Log(CLog, "Size + kPaperSizeA2")
                        owidth = CInt(oSheet.Width * 72)
                        oheight = CInt(oSheet.Height * 72)
                    Case Inventor.DrawingSheetSizeEnum.kA1DrawingSheetSize
                        _myLog.Log(CLog, "Size + kPaperSizeA1")
                        owidth = CInt(oSheet.Width * 72)
                        oheight = CInt(oSheet.Height * 72)
                    Case Inventor.DrawingSheetSizeEnum.kA0DrawingSheetSize
                        _myLog.Log(CLog, "Size + kPaperSizeA0")
                        owidth = CInt(oSheet.Width * 72)
                        oheight = CInt(oSheet.Height * 72)
                    Case Else
                        _myLog.Log(CLog, "Size + " & oSheet.Size.ToString)
                        owidth = CInt(oSheet.Width * 72)
                        oheight = CInt(oSheet.Height * 72)
                End Select
                _myLog.Log(CLog, "Size in x Pixel " & owidth.ToString)
                _myLog.Log(CLog, "        y Pixel " & oheight.ToString)


                Dim oView As Inventor.View
                Dim oV As Inventor.Camera
                oView = _oInvApp.ActiveView
                oV = oView.Camera
                oVwHeight = oView.Height
                oVwWidth = oView.Width
                ' The view receives owidth as its width and oheight as its height, and the bitmap
                ' is then saved at owidth by oheight. The view size taken in the two lines above
                ' is written back after the save, so the window returns to its old size for the
                ' next sheet.
                oView.Height = oheight
                oView.Width = owidth
                ' Fit and then SetExtents with the sheet's own width and height, each followed by
                ' Apply, so the captured image covers the whole sheet.
                oV.Fit()
                oV.Apply()
                oV.SetExtents(oSheet.Width, oSheet.Height)
                oV.Apply()
                ' The bitmap is written to the lowercased path, at the pixel size chosen above.
                oView.SaveAsBitmap(cSavedFile.ToLower, owidth, oheight)
                oView.Height = oVwHeight
                oView.Width = oVwWidth
            Next

        End Sub

        Private Sub PublishPicIam()
            ' hier gettestet
            ' http://architosh.com/2011/04/how-to-render-invisible-components-with-autodesk-inventor-etransmit-for-2012/
            ' wieder auf weiss und Zurück sonst hängt er sich auf wenn das Bild weiss ist
            Try
                _myLog.Log(CLog, "PublishPicIam", _cZielFile)
                ' das Colorschema sichern
                Dim oActCol As String

                ' hier ein Weisses Hintergrundbild herstellen

                oActCol = _oInvApp.ActiveColorScheme.Name
                ClearFile(_cZielFile)

                ' Fits the model into the active view before the image is saved.
                _oInvApp.ActiveView.Fit(True)

                Dim oColSchemes As Inventor.ColorSchemes
                oColSchemes = _oInvApp.ColorSchemes
                ' Activates the scheme at position 7 of the collection and sets a single-colour
                ' background before the image is written.
                oColSchemes(7).Activate()
                oColSchemes.BackgroundType = Inventor.BackgroundTypeEnum.kOneColorBackgroundType

                ' Saves a copy under the image file name. Inventor picks the image format from the
                ' extension, and the document keeps its own name.
                _oInvDoc.SaveAs(_cZielFile, True)

                ' The collection is 1-based. The loop stops at the first scheme whose name matches
                ' the saved one, and if none matches, the scheme from position 7 stays active.
                For i As Integer = 1 To _oInvApp.ColorSchemes.Count

                    If _oInvApp.ColorSchemes(i).Name = oActCol Then
                        _oInvApp.ColorSchemes(i).Activate()
                        Exit For

                    End If
                Next

            Catch ex As Exception
                _myLog.Log(CLog, ex)
            End Try
        End Sub

        Private Sub PublishXLS(ByVal cModus As String)
            ' Only a ".csv.zip" or ".xls.zip" target is shortened: "list.csv.zip" becomes "list.csv", which is
            ' the base name for the single lists. Any other target is used unchanged.
            Dim cZielZip As String = _cZielFile.Replace(".csv.zip", ".csv").Replace(".xls.zip", ".xls")
            Dim bOkFile As Boolean = False
            Try
                ' hier mit der Stückliste anfangen
                ' später auch mit dem Iam verfahren
                ClearFile(cZielZip)
                ' Set True before any checks and cleared only when a sheet with a parts list is
                ' reached, so a document that is not a drawing leaves it True.
                _lOkAndNoFile = True
                If _oInvDoc.DocumentType = Inventor.DocumentTypeEnum.kDrawingDocumentObject Then
                    Dim oDoc As Inventor.DrawingDocument
                    oDoc = _oInvDoc
                    _myLog.Log("PublishXLS", "Sheets Anzahl", oDoc.Sheets.Count.ToString)
                    For Each oSheet As Inventor.Sheet In oDoc.Sheets
                        Dim cNewFName As String
                        _myLog.LogFile("PublishXLS", "active Sheet", oSheet.Name)

                        ' Same naming rule as PublishPicIdw: with several sheets, the sheet name
                        ' with ':' replaced by '_' is added to the file name.
                        If oDoc.Sheets.Count = 1 Then
                            cNewFName = cZielZip
                        Else
                            'change the Name
                            cNewFName = Path.GetDirectoryName(cZielZip) & "\" & Path.GetFileNameWithoutExtension(cZielZip) & "_" & Replace(oSheet.Name, ":", "_") & Path.GetExtension(cZielZip)
                            _myLog.LogFile("PublishXLS", "cName", cNewFName)
                        End If

                        oSheet.Activate()
                        If oSheet.PartsLists.Count > 0 Then
                            _myLog.LogFile("PublishXLS", "found Partslist " & cNewFName & " Anzahl : ", oSheet.PartsLists.Count.ToString)

                            ' es kann ja auch 2 Stücklisten auf der Zeichnung geben
                            ' jetzt in das Stücklisten Verzeichnis exportieren

                            Dim cBlattName As String
                            Dim cNewListName As String
                            ' The list counter starts again at 1 on each sheet and is written with
                            ' two digits.
                            Dim i As Integer = 1
                            _lOkAndNoFile = False
                            Select Case cModus
                                Case "XLS"
                                    For Each oPartsList As Inventor.PartsList In oSheet.PartsLists
                                        ' The sheet name must contain ':'; IndexOf returns -1
                                        ' without one, Substring throws, and the outer catch ends
                                        ' the whole export. Example: sheet "Blatt:1" gives
                                        ' "Blatt".
                                        cBlattName = oSheet.Name.Substring(0, oSheet.Name.IndexOf(":", StringComparison.Ordinal))
                                        ' The lowercased name gets the sheet part and the counter
                                        ' before the extension. Example: "c:\out\list.xls" with
                                        ' sheet "Blatt:1" gives "c:\out\listBlatt_01.xls" for the
                                        ' first list.
                                        cNewListName = cNewFName.ToLower.Replace(".xls", cBlattName & "_" & i.ToString("00") & ".xls")
                                        ' hier den Export der BOMS
                                        oPartsList.Export(cNewListName, Inventor.PartsListFileFormatEnum.kMicrosoftExcel)
                                        _myLog.LogFile("PublishXLS", "do Export XLS Partslist" & cNewFName & " Anzahl : ", cNewListName)

                                        i += 1
                                        bOkFile = True
                                    Next

                                Case "CSV"
                                    ' hier für CSV
                                    For Each oPartsList As Inventor.PartsList In oSheet.PartsLists
                                        cBlattName = oSheet.Name.Substring(0, oSheet.Name.IndexOf(":", StringComparison.Ordinal))
                                        cNewListName = cNewFName.ToLower.Replace(".csv", cBlattName & "_" & i.ToString("00") & ".csv")
                                        'hier den Export der BOMS
                                        oPartsList.Export(cNewListName, Inventor.PartsListFileFormatEnum.kTextFileCommaDelimited)
                                        _myLog.LogFile("PublishXLS", "do Export CSV Partslist" & cNewFName & " Anzahl : ", cNewListName)

                                        i += 1
                                        bOkFile = True
                                    Next

                                Case Else

                            End Select
                        End If

                    Next
                    ' The archive is built only if at least one list was exported; otherwise the
                    ' target directory is left as ClearFile left it.
                    If bOkFile Then
                        'Jetzt die Files zippen
                        ' auch muss das Verzeichnis der IDW und das Verzeichnis wo die Datei liegen soll identisch sein
                        ' um Fehler in relativen Verweisen zu vermeiden


                        Dim cSourcePath As String = Path.GetDirectoryName(cZielZip) & "\"
                        ' The pattern is the base name, then '*', then the extension. Example:
                        ' "list.csv" gives "list*.csv", which matches every exported list, and any
                        ' other file in that folder with that pattern.
                        Dim cSourceFile As String = Path.GetFileNameWithoutExtension(cZielZip) & "*" & Path.GetExtension(cZielZip)

                        Dim cTmpPath As String = (System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.Guid.NewGuid().ToString()))
                        If Not Directory.Exists(cTmpPath) Then Directory.CreateDirectory(cTmpPath)


                        ' GetDirectoryName of a path ending in "\" returns that directory itself,
                        ' so the search runs in the target folder.
                        Dim oInfo As New DirectoryInfo(Path.GetDirectoryName(cSourcePath))
                        Dim aInfo As FileInfo() = oInfo.GetFiles(cSourceFile)

                        If aInfo.Length > 0 Then

                            Using zip As ZipFile = New ZipFile
                                For Each oFile As FileInfo In aInfo
                                    zip.AddFile(oFile.FullName, "")
                                Next

                                ' The archive is built in the temporary folder and then copied
                                ' over _cZielFile, the original target such as "list.csv.zip".
                                zip.Save(cTmpPath & "\" & "MyZipFile.zip")
                                If File.Exists(_cZielFile.ToLower) Then Call File.Delete(_cZielFile.ToLower)
                                Call File.Copy(cTmpPath & "\" & "MyZipFile.zip", _cZielFile.ToLower)

                                ' Once the archive is in place, the separate list files are
                                ' deleted. Any file that cannot be deleted is skipped without a
                                ' log entry.
                                For Each oFile As FileInfo In aInfo
                                    Try
                                        oFile.Delete()
                                    Catch

                                    End Try

                                Next
                            End Using
                        End If
                        Try
                            ' Deleted recursively, so the archive left inside the temporary folder
                            ' does not stop the cleanup.
                            Directory.Delete(cTmpPath, True)
                        Catch

                        End Try

                    End If

                Else
                    _myLog.Log("PublishXLS", "Nur für IDWs", _oInvDoc.DocumentType.ToString)
                End If

            Catch ex As Exception
                _myLog.Log(CLog, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Deletes every file next to cFile whose name starts with its base name and has the same
        ''' extension. Example: "drw.png" gives the pattern "drw*.png". Files that cannot be deleted
        ''' are skipped; a missing folder is logged.
        ''' </summary>
        Private Sub ClearFile(ByVal cFile As String)
            Try
                Dim cPfad As String = Path.GetDirectoryName(cFile)
                Dim cName As String = Path.GetFileNameWithoutExtension(cFile)
                Dim cExtension As String = Path.GetExtension(cFile)

                Try

                    For Each sDateiName As String In Directory.GetFiles(cPfad, cName & "*" & cExtension)
                        Try
                            System.IO.File.Delete(sDateiName)
                        Catch

                        End Try

                    Next
                Catch ex As Exception
                    _myLog.Log(CLog, ex)

                End Try

            Catch

            End Try


        End Sub
        ''' <summary>
        ''' Values are fixed integers. PublishFile and Export dispatch on these members, and new
        ''' members need a case in PublishFile.
        ''' </summary>
        Public Enum ExportFormat As Integer
            PDF = 0
            PDF3D = 1
            STP = 2
            STL = 3
            IGS = 4
            DWF = 5
            DWFX = 6
            SAT = 7
            DWG = 8
            DXF = 9
            CSV = 10
            XLS = 11
            BMP = 12
            JPG = 13
            PNG = 14
            TIFF = 15
            GIF = 16
            JT = 17
        End Enum
    End Class
End Namespace
