' Exports one Inventor document to a chosen file format. The constructor binds the document and
' its application; callers then set Format, ExportFileName, ParameterFile and Zippen, call
' PublishFile, and finally call Close. PublishFile skips the work when the target is newer than
' the source. Otherwise it dispatches by format to a translator add-in, the 3D PDF add-in, a copy
' save, a view bitmap or a parts-list export. Translator options come from the first section of an
' INI parameter file, matched by name against the add-in's defaults, and errors are caught per
' step, logged, reported and turn the log color OrangeRed, so callers inspect Log and LogColor
' rather than exceptions.
Imports System.Runtime.InteropServices
Imports System.IO
Imports Ionic.Zip
Imports SpeedUp.myLib
Imports SpeedUp.myLib.cls_INI
Imports Gurock.SmartInspect


Namespace myInvLib
  Public Class ExportCls
#Region "Declarations"
    ''' <summary>
    ''' Application that owns the document, taken from its Parent. Its SilentOperation flag is
    ''' switched on in the constructor and off again by Close and at the end of Export and
    ''' ExportPdf3D.
    ''' </summary>
    Private ReadOnly _oInvApp As Inventor.Application = Nothing
    Private ReadOnly _oInvDoc As Inventor.Document = Nothing
    ''' <summary>
    ''' Reused INI reader; each export reloads it from the parameter file before reading its first
    ''' section.
    ''' </summary>
    Private ReadOnly _oIni As New INIFile
    ''' <summary>
    ''' Target format set through Format; until it is set, it holds the first enum member, PDF.
    ''' </summary>
    Private _cFormat As ExportFormat
    ''' <summary>
    ''' Source path, fixed in the constructor from the document's full file name and compared by
    ''' write time against the target.
    ''' </summary>
    Private _cQuelFile As String = ""
    ''' <summary>
    ''' Target path. The zipping branch of Export rewrites it from a .zip name to the format's
    ''' extension, so ExportFileName can return a different value after an export.
    ''' </summary>
    Private _cZielFile As String = ""
    ''' <summary>
    ''' Archive path, derived from the target only in the zipping branch of Export.
    ''' </summary>
    Private _cZielZip As String = ""
    Private _cParaFile As String = ""
    Private _lZippen As Boolean = False
    ''' <summary>
    ''' Backs NoExportFile: PublishFile clears it, and PublishXLS holds it True while no parts list
    ''' has been exported.
    ''' </summary>
    Private _lOkAndNoFile As Boolean = False
    Private _myCfg As myCfgCls
    Private ReadOnly _myLog As ClsLog
    ''' <summary>
    ''' Category name passed with every log entry of this class.
    ''' </summary>
    Private Const CLog As String = "InvExport"
#End Region

#Region "New"
    ''' <summary>
    ''' Binds the document, reads its path and owning application, and turns on SilentOperation so
    ''' Inventor shows no dialogs during the export; Close turns it off again.
    ''' </summary>
    Public Sub New(ByVal oDoc As Inventor.Document)

      _oInvDoc = oDoc
      _cQuelFile = _oInvDoc.FullFileName
      _oInvApp = _oInvDoc.Parent
      _oInvApp.SilentOperation = True
      _myLog = New ClsLog(CLog)
      _myLog.Log(CLog, "InvExport Parameter", "New Class with Document")
      _myLog.LogFile(CLog, "InvExport Parameter", _cQuelFile)
    End Sub
#End Region
    ''' <summary>
    ''' Ends the session by turning SilentOperation off; Export and ExportPdf3D also do so when they
    ''' finish.
    ''' </summary>
    Public Sub Close()
      _oInvApp.SilentOperation = False
      _myLog.Log(CLog, "InvExport Parameter", "Close Class")
    End Sub


#Region "Properties"
    ''' <summary>
    ''' Formats handled by PublishFile, where every member has its own branch; all six picture
    ''' formats, TIFF and TIF included, go through PublishPic.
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
    Public Property ExportFileName() As String
      Get
        Return _cZielFile
      End Get
      Set(ByVal value As String)
        _cZielFile = value
      End Set
    End Property
    ''' <summary>
    ''' Configuration held for callers; PublishPicIam builds its own configuration instead of
    ''' reading this one.
    ''' </summary>
    Public Property Cfg() As myCfgCls
      Get
        Return _myCfg
      End Get
      Set(ByVal value As myCfgCls)
        _myCfg = value
      End Set
    End Property
    Public ReadOnly Property ExportFileExist() As Boolean
      Get
        Return File.Exists(_cZielFile)
      End Get
    End Property
    ''' <summary>
    ''' True when the target is missing or the source was written later than the target. This is the
    ''' same test PublishFile uses, so True means an export is due.
    ''' </summary>
    Public ReadOnly Property ExportFileAktuell() As Boolean
      Get
        Dim lTrue As Boolean = False
        ' Or evaluates both sides even for a missing target, which does not fail because
        ' GetLastWriteTime does not throw for a missing file.
        If (Not File.Exists(_cZielFile)) Or (File.GetLastWriteTime(_cQuelFile) > File.GetLastWriteTime(_cZielFile)) Then
          lTrue = True
        End If
        Return lTrue
      End Get
    End Property

    Public ReadOnly Property Log() As ArrayList
      Get
        Return _myLog.Array
      End Get
    End Property
    ''' <summary>
    ''' OrangeRed after a caught error, since the error paths set it; otherwise the logger's own
    ''' color.
    ''' </summary>
    Public ReadOnly Property LogColor() As Color
      Get
        Return _myLog.Color
      End Get
    End Property
    ''' <summary>
    ''' Writes the entries collected for this instance to the given SmartInspect session.
    ''' </summary>
    Public Sub WriteExportLog(ByVal value As Session)
      _myLog.WriteLog(value, Nothing, "")
    End Sub
    ''' <summary>
    ''' True after an XLS or CSV export that wrote no file, because the document is no drawing or
    ''' has no parts list; PublishFile resets it on each call.
    ''' </summary>
    Public Property NoExportFile() As Boolean
      Get
        Return _lOkAndNoFile
      End Get
      Set(ByVal value As Boolean)
        _lOkAndNoFile = value
      End Set
    End Property

#Region "Export Parameter"

    ''' <summary>
    ''' INI file with translator options. For DWG and DXF its path is handed to the translator as a
    ''' whole. For the other translator formats and PDF3D its keys are read, and a missing file
    ''' aborts the export.
    ''' </summary>
    Public Property ParameterFile() As String
      Get
        Return _cParaFile
      End Get
      Set(ByVal value As String)
        _cParaFile = value
      End Set
    End Property
    Public ReadOnly Property ParameterFileOk() As Boolean
      Get
        Return File.Exists(_cParaFile)
      End Get
    End Property
    ''' <summary>
    ''' When set, Export saves into a temporary folder and stores the result as a .zip archive
    ''' beside the target instead of the plain file.
    ''' </summary>
    Public Property Zippen() As Boolean
      Get
        Return _lZippen
      End Get
      Set(ByVal value As Boolean)
        _lZippen = value
      End Set
    End Property
#End Region
    Public Property Format As ExportFormat
      Get
        Return _cFormat
      End Get
      Set(ByVal value As ExportFormat)
        _cFormat = value
      End Set
    End Property
#End Region
#Region "Export"
    ''' <summary>
    ''' Exports only when the target is missing or the source was written later; otherwise it just
    ''' logs both paths. The Case Else message box is reached only by values outside the declared
    ''' enum members.
    ''' </summary>
    Public Sub PublishFile()

      ' Reset before dispatch so a result from an earlier call does not carry over into this one.
      _lOkAndNoFile = False
      Try
        If (Not File.Exists(_cZielFile)) Or (File.GetLastWriteTime(_cQuelFile) > File.GetLastWriteTime(_cZielFile)) Then
          _myLog.LogFile(CLog, "PublishFile cQuelFile", _cQuelFile)
          _myLog.LogFile(CLog, "PublishFile cZielFile", _cZielFile)
          _myLog.Log(CLog, "PublishFile cFormat", _cFormat.ToString)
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
            Case ExportFormat.BMP, ExportFormat.JPG, ExportFormat.PNG, ExportFormat.TIFF, ExportFormat.TIF, ExportFormat.GIF
              PublishPic()
            Case ExportFormat.XLS
              PublishXLS("XLS")
            Case ExportFormat.CSV
              PublishXLS("CSV")
            Case ExportFormat.JT
              PublishJt()
            Case Else
              MessageBox.Show("Dateiendung wird nicht unterstützt")
          End Select
        Else
          _myLog.LogFile(CLog, "PublishFile Quelle akuell : ", _cQuelFile)
          _myLog.LogFile(CLog, "PublishFile Ziel akuell : ", _cZielFile)
        End If

      Catch ex As Exception
        _myLog.Color = Color.OrangeRed
        _myLog.Log(CLog, "ERROR PublishFile", ex.Message)
        _myLog.Log(CLog, "ERROR PublishFile", ex.StackTrace)
        ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
      End Try
    End Sub
#Region "Export per Inventor API"

    ''' <summary>
    ''' Exports through an Inventor translator add-in. It picks the add-in ID and extension for the
    ''' format and asks the add-in for its default options. It overlays those options from the
    ''' parameter file, then saves a copy either straight to the target or, when zipping, through a
    ''' temporary folder into a .zip archive.
    ''' </summary>
    Private Sub Export()

      Dim cClientId As String = ""
      Dim cFormat As String = ""
      Try
        ' DWF and DWFX share one add-in ID; only the extension, used for zip naming, differs.
        Select Case _cFormat
          Case ExportFormat.PDF
            cClientId = "{0AC6FD96-2F4D-42CE-8BE0-8AEA580399E4}"
            cFormat = ".pdf"
          Case ExportFormat.DWF
            cClientId = "{0AC6FD97-2F4D-42CE-8BE0-8AEA580399E4}"
            cFormat = ".dwf"
          Case ExportFormat.DWFX
            cClientId = "{0AC6FD97-2F4D-42CE-8BE0-8AEA580399E4}"
            cFormat = ".dwfx"
          Case ExportFormat.DWG
            cClientId = "{C24E3AC2-122E-11D5-8E91-0010B541CD80}"
            cFormat = ".dwg"
          Case ExportFormat.DXF
            cClientId = "{C24E3AC4-122E-11D5-8E91-0010B541CD80}"
            cFormat = ".dxf"
          Case ExportFormat.STP
            cClientId = "{90AF7F40-0C01-11D5-8E83-0010B541CD80}"
            cFormat = ".stp"
          Case ExportFormat.STL
            cClientId = "{533E9A98-FC3B-11D4-8E7E-0010B541CD80}"
            cFormat = ".stl"
          Case ExportFormat.IGS
            cClientId = "{90AF7F44-0C01-11D5-8E83-0010B541CD80}"
            cFormat = ".igs"
          Case ExportFormat.SAT
            cClientId = "{89162634-02B6-11D5-8E80-0010B541CD80}"
            cFormat = ".sat"
        End Select
        Dim oTranslator As Inventor.TranslatorAddIn = _oInvApp.ApplicationAddIns.ItemById(cClientId)
        Dim oContext As Inventor.TranslationContext = _oInvApp.TransientObjects.CreateTranslationContext
        Dim oOptions As Inventor.NameValueMap = _oInvApp.TransientObjects.CreateNameValueMap
        Dim oDataMedium As Inventor.DataMedium = _oInvApp.TransientObjects.CreateDataMedium

        ' File-based translation context, used for writing the copy to disk.
        oContext.Type = Inventor.IOMechanismEnum.kFileBrowseIOMechanism

        ' Options are changed only when the add-in reports SaveCopyAs options; otherwise the copy
        ' is saved with the map as created.
        If oTranslator.HasSaveCopyAsOptions(_oInvDoc, oContext, oOptions) Then
          ' DWG and DXF receive the parameter file path through the Export_Acad_IniFile option, so
          ' its existence is not checked here.
          If _cFormat = ExportFormat.DXF Or _cFormat = ExportFormat.DWG Then
            oOptions.Value("Export_Acad_IniFile") = _cParaFile
          Else
            _myLog.Log(CLog, "Export - Addin", oTranslator.Description)
            ' For every other translator a missing parameter file aborts the export: the Throw
            ' reaches the outer Catch, and nothing is written.
            If Not File.Exists(_cParaFile) Then
              _myLog.Color = Color.OrangeRed
              _myLog.Log(CLog, "INI Datei fehlt : ", _cParaFile)
              Throw New Exception("INI Datei fehlt : " & _cParaFile)
            End If
            _oIni.LoadFile(_cParaFile)
            ' Only the first INI section is read; comment keys and keys with empty values are
            ' skipped.
            For x As Integer = 0 To _oIni.Sections(0).Keys.Count - 1
              If Not _oIni.Sections(0).Keys(x).IsComment Then
                If _oIni.Sections(0).Keys(x).Value.Length > 0 Then
                  Dim cName As String = _oIni.Sections(0).Keys(x).Name
                  Dim cValue As String = _oIni.Sections(0).Keys(x).Value
                  Try
                    ' The type of the default already stored under the key decides the conversion,
                    ' so each INI value is written back with the type the add-in expects. Example:
                    ' an Integer default and the INI text "2" store the Integer 2. A key whose
                    ' default has none of the four types is left unchanged.
                    If TypeOf oOptions.Value(cName) Is Integer Then
                      oOptions.Value(cName) = CInt(cValue)
                      _myLog.Log(CLog, "Export - " & cName, CInt(cValue).ToString)
                    ElseIf TypeOf oOptions.Value(cName) Is Double Then
                      oOptions.Value(cName) = CDbl(cValue)
                      _myLog.Log(CLog, "Export - " & cName, CDbl(cValue).ToString)
                    ElseIf TypeOf oOptions.Value(cName) Is String Then
                      oOptions.Value(cName) = cValue
                      _myLog.Log(CLog, "Export - " & cName, cValue)
                    ElseIf TypeOf oOptions.Value(cName) Is Boolean Then
                      oOptions.Value(cName) = CBool(cValue)
                      _myLog.Log(CLog, "Export - " & cName, CBool(cValue).ToString)
                    End If
                  Catch ex As Exception
                    _myLog.Color = Color.OrangeRed
                    _myLog.Log(CLog, "ERROR Export 00", ex.Message)
                    _myLog.Log(CLog, "ERROR Export 00", ex.StackTrace)
                    ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
                  End Try
                End If
              End If
            Next
          End If

        End If

        If Not _lZippen Then
          'Ohne Zippen
          Dim cPath As String = Path.GetDirectoryName(_cZielFile.ToLower)
          ' The target folder is created when missing, since the translator writes straight to the
          ' target path.
          If Not Directory.Exists(cPath) Then
            _myLog.Log(CLog, "Export - Zielverzeichnis erstellt", cPath)
            Directory.CreateDirectory(cPath)
          End If
          _myLog.Log(CLog, "Export - Ohne Zippen", "-")
          Dim fiTarget As FileInfo
          ' Remembers a read-only target so the flag can be cleared for the delete and put back on
          ' the new file.
          Dim lTargetIsReadOnly As Boolean = False
          Try
            If File.Exists(_cZielFile) Then
              fiTarget = New FileInfo(_cZielFile)
              lTargetIsReadOnly = fiTarget.IsReadOnly
              fiTarget.IsReadOnly = False
              File.Delete(_cZielFile)
            End If
          Catch ex As Exception
            _myLog.Color = Color.OrangeRed
            _myLog.Log(CLog, "ERROR Export 01", ex.Message)
            _myLog.Log(CLog, "ERROR Export 01", ex.StackTrace)
            ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
          End Try
          Try
            oDataMedium.FileName = _cZielFile
            oTranslator.SaveCopyAs(_oInvDoc, oContext, oOptions, oDataMedium)
          Catch ex As Exception
            _myLog.Color = Color.OrangeRed
            _myLog.Log(CLog, "ERROR Export 02", ex.Message)
            _myLog.Log(CLog, "ERROR Export 02", ex.StackTrace)
            ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
          End Try
          Try
            ' Sets the read-only flag on the newly written file through the object initializer,
            ' only when the old target carried it.
            If lTargetIsReadOnly Then fiTarget = New FileInfo(_cZielFile) With {.IsReadOnly = lTargetIsReadOnly}
          Catch ex As Exception
            _myLog.Color = Color.OrangeRed
            _myLog.Log(CLog, "ERROR Export 03", ex.Message)
            _myLog.Log(CLog, "ERROR Export 03", ex.StackTrace)
            ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
          End Try
        Else
          _myLog.Log(CLog, "Export - mit Zippen", "-")
          Try
            ' Derives the archive path and the plain file path from the target. Example with
            ' format .stp: target "d:\out\a.zip" sets _cZielFile to "d:\out\a.stp", while target
            ' "d:\out\a.stp" sets _cZielZip to "d:\out\a.zip".
            Dim cExtension As String = Path.GetExtension(_cZielFile).ToLower
            If cExtension = ".zip" Then
              _cZielZip = _cZielFile
              _cZielFile = _cZielFile.Replace(".zip", cFormat)
            Else
              _cZielZip = _cZielFile.Replace(cFormat, ".zip")

            End If
            Dim cPath As String = Path.GetDirectoryName(_cZielFile.ToLower)
            If Not Directory.Exists(cPath) Then Directory.CreateDirectory(cPath)
            ' A fresh GUID-named folder under the system temp path, so files from other runs
            ' cannot be picked up below.
            Dim cTempPath = Path.Combine(Path.GetTempPath, Guid.NewGuid().ToString())
            If Not Directory.Exists(cTempPath) Then Directory.CreateDirectory(cTempPath)
            Dim cFileName As String = Path.GetFileName(_cZielZip.ToLower)
            ' Temporary output path: the archive's file name in lower case with .zip swapped for
            ' the format extension. Example: "A.zip" with .stp gives "a.stp" inside the temp
            ' folder.
            Dim cFileTemp As String = cTempPath.ToString & "\" & cFileName.ToLower.Replace(".zip", cFormat)
            Dim fiTarget As FileInfo
            Dim lTargetIsReadOnly As Boolean = False
            ' Here the existing archive, not the plain file, has its read-only flag recorded and
            ' is deleted.
            Try
              If File.Exists(_cZielZip) Then
                fiTarget = New FileInfo(_cZielZip)
                lTargetIsReadOnly = fiTarget.IsReadOnly
                fiTarget.IsReadOnly = False
                File.Delete(_cZielZip)
              End If
            Catch ex As Exception
              _myLog.Color = Color.OrangeRed
              _myLog.Log(CLog, "ERROR Export 04", ex.Message)
              _myLog.Log(CLog, "ERROR Export 04", ex.StackTrace)
              ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
            End Try
            Try
              oDataMedium.FileName = cFileTemp
              oTranslator.SaveCopyAs(_oInvDoc, oContext, oOptions, oDataMedium)
              _myLog.LogFile(CLog, "Export - SaveCopyAs", cFileTemp)
            Catch ex As Exception
              _myLog.Color = Color.OrangeRed
              _myLog.Log(CLog, "ERROR Export 05", ex.Message)
              _myLog.Log(CLog, "ERROR Export 05", ex.StackTrace)
              ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
            End Try
            ' When the temp folder holds a file with the archive's name, the temp output is copied
            ' to the archive path as it is. Otherwise every file with the format extension found
            ' there is packed into one new archive.
            If File.Exists(cTempPath.ToString & "\" & cFileName) Then
              If File.Exists(_cZielZip.ToLower) Then File.Delete(_cZielZip.ToLower)
              File.Copy(cFileTemp, _cZielZip.ToLower)
            Else
              Dim diTemp As DirectoryInfo = New DirectoryInfo(cTempPath)
              Dim files As FileInfo() = diTemp.GetFiles("*" & cFormat)
              If files.Length > 0 Then
                Using zipFile As New ZipFile()
                  For Each f As FileInfo In files
                    ' Entries get an empty directory path, so they sit at the archive root.
                    zipFile.AddFile(f.FullName, "")
                  Next
                  ' The archive is built inside the temp folder first and only then copied to the
                  ' archive path, replacing an older one.
                  zipFile.Save(cTempPath.ToString & "\" & "MyZipFile.zip")
                  If File.Exists(_cZielZip.ToLower) Then File.Delete(_cZielZip.ToLower)
                  File.Copy(cTempPath.ToString & "\" & "MyZipFile.zip", _cZielZip.ToLower)
                End Using
              End If
            End If
            ' Errors while restoring the read-only flag are ignored in this branch.
            Try
              If lTargetIsReadOnly Then fiTarget = New FileInfo(_cZielZip) With {.IsReadOnly = lTargetIsReadOnly}
            Catch
            End Try
            ' Empties the temp folder file by file, because Directory.Delete without recursion
            ' needs an empty folder.
            For Each cFile As String In Directory.GetFiles(cTempPath)
              File.Delete(cFile)
            Next
            Directory.Delete(cTempPath)
          Catch ex As Exception
            _myLog.Color = Color.OrangeRed
            _myLog.Log(CLog, "ERROR Export Zip", ex.Message)
            _myLog.Log(CLog, "ERROR Export Zip", ex.StackTrace)
            ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
          End Try
        End If
      Catch ex As Exception
        _myLog.Color = Color.OrangeRed
        _myLog.Log(CLog, "ERROR Export", ex.Message)
        _myLog.Log(CLog, "ERROR Export", ex.StackTrace)
        ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
      End Try
      ' Runs after success and after caught errors alike, so SilentOperation is off after every
      ' translator export, even before Close.
      _oInvApp.SilentOperation = False
    End Sub
    ''' <summary>
    ''' Exports a 3D PDF through the add-in's Automation object. It fetches the document's export
    ''' options, sets the output location to the target, overlays the INI values, then calls Publish
    ''' to write the file.
    ''' </summary>
    Private Sub ExportPdf3D()

      Dim cClientId As String = ""
      Try
        Select Case _cFormat
          Case ExportFormat.PDF3D
            cClientId = "{3EE52B28-D6E0-4EA4-8AA6-C2A266DEBB88}"
        End Select
        Dim oTranslator As Inventor.ApplicationAddIn = _oInvApp.ApplicationAddIns.ItemById(cClientId)
        Dim oContext As Inventor.TranslationContext = _oInvApp.TransientObjects.CreateTranslationContext
        Dim oOptions As Inventor.NameValueMap = _oInvApp.TransientObjects.CreateNameValueMap
        ' Automation is typed Object, so GetExportOptions and Publish are bound late and resolved
        ' only when called.
        Dim oObjectTranslator As Object = oTranslator.Automation

        oContext.Type = Inventor.IOMechanismEnum.kFileBrowseIOMechanism
        _myLog.Log(CLog, "ExportPDF3D - Addin", oTranslator.Description)

        'Der Export von PDF3D kennt Formate, Darstellung, Linienstärke, etc.
        'Alles egal, da es vorher importiert wurde, 
        'und deswegen jetzt die genau passende INI Datei aus dem gleichen Ordner importieren
        If Not File.Exists(_cParaFile) Then
          Throw New Exception("INI Datei fehlt : " & _cParaFile)
        End If

        ' The add-in fills the map before FileOutputLocation is set, so the target path replaces
        ' any default location it supplies.
        oObjectTranslator.GetExportOptions(_oInvDoc, oOptions)
        oOptions("FileOutputLocation") = _cZielFile
        _oIni.LoadFile(_cParaFile)
        ' A key is only assigned when the map already holds a value of matching type. The map
        ' holds the add-in's export options and FileOutputLocation, so an INI key of that name can
        ' override the target.
        For x As Integer = 0 To _oIni.Sections(0).Keys.Count - 1
          ' Same type-matched conversion and per-key error handling as in Export, logged under
          ' ExportPDF3D.
          If Not _oIni.Sections(0).Keys(x).IsComment Then
            If _oIni.Sections(0).Keys(x).Value.Length > 0 Then
              Dim cName As String = _oIni.Sections(0).Keys(x).Name
              Dim cValue As String = _oIni.Sections(0).Keys(x).Value
              Try
                If TypeOf oOptions.Value(cName) Is Integer Then
                  oOptions.Value(cName) = CInt(cValue)
                  _myLog.Log(CLog, "ExportPDF3D - " & cName, CInt(cValue).ToString)
                ElseIf TypeOf oOptions.Value(cName) Is Double Then
                  oOptions.Value(cName) = CDbl(cValue)
                  _myLog.Log(CLog, "ExportPDF3D - " & cName, CDbl(cValue).ToString)
                ElseIf TypeOf oOptions.Value(cName) Is String Then
                  oOptions.Value(cName) = cValue
                  _myLog.Log(CLog, "ExportPDF3D - " & cName, cValue)
                ElseIf TypeOf oOptions.Value(cName) Is Boolean Then
                  oOptions.Value(cName) = CBool(cValue)
                  _myLog.Log(CLog, "ExportPDF3D - " & cName, CBool(cValue).ToString)
                End If
              Catch ex As Exception
                _myLog.Color = Color.OrangeRed
                _myLog.Log(CLog, "ERROR ExportPdf3D", ex.Message)
                _myLog.Log(CLog, "ERROR ExportPdf3D", ex.StackTrace)
                ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
              End Try
            End If
          End If
        Next

        'Ab hier gleich wie Export
        Dim cPath As String = Path.GetDirectoryName(_cZielFile.ToLower)
        If Not Directory.Exists(cPath) Then
          _myLog.Log(CLog, "ExportPDF3D - Zielverzeichnis erstellt", cPath)
          Directory.CreateDirectory(cPath)
        End If
        Dim fiTarget As FileInfo
        Dim lTargetIsReadOnly As Boolean = False
        ' Read-only handling as in Export, but a failed delete here is ignored without logging.
        Try
          If File.Exists(_cZielFile) Then
            fiTarget = New FileInfo(_cZielFile)
            lTargetIsReadOnly = fiTarget.IsReadOnly
            fiTarget.IsReadOnly = False
            File.Delete(_cZielFile)
          End If
        Catch

        End Try
        Try
          ' Publish takes the output path from FileOutputLocation in the options map, so no data
          ' medium is needed.
          oObjectTranslator.Publish(_oInvDoc, oOptions)
        Catch ex As Exception
          _myLog.Color = Color.OrangeRed
          _myLog.Log(CLog, "ERROR ExportPdf3D Publish", ex.Message)
          _myLog.Log(CLog, "ERROR ExportPdf3D Publish", ex.StackTrace)
          ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
        Try
          If lTargetIsReadOnly Then fiTarget = New FileInfo(_cZielFile) With {.IsReadOnly = lTargetIsReadOnly}
        Catch

        End Try
      Catch ex As Exception
        _myLog.Color = Color.OrangeRed
        _myLog.Log(CLog, "ERROR ExportPdf3D", ex.Message)
        _myLog.Log(CLog, "ERROR ExportPdf3D", ex.StackTrace)
        ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
      End Try
      _oInvApp.SilentOperation = False
    End Sub

    ''' <summary>
    ''' SaveAs with its copy flag True writes a copy under the lowercased target path, while the
    ''' open document keeps its own file name.
    ''' </summary>
    Private Sub PublishJt()
      Try
        _myLog.Log(CLog, "PublishJt", _cZielFile)
        _oInvDoc.SaveAs(_cZielFile.ToLower, True)
      Catch ex As Exception
        _myLog.Color = Color.OrangeRed
        _myLog.Log(CLog, "PublishJt", ex.Message)
        _myLog.Log(CLog, "PublishJt", ex.StackTrace)
        ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
      End Try
    End Sub
#End Region
#Region "Export Picture"
    ''' <summary>
    ''' Drawings go to the sheet-by-sheet renderer, and parts, assemblies and presentations go to
    ''' the active-view renderer; any other document type exports nothing.
    ''' </summary>
    Private Sub PublishPic()

      Select Case _oInvDoc.DocumentType
        Case Inventor.DocumentTypeEnum.kDrawingDocumentObject
          ' kDrawingDocumentObject
          PublishPicIdw()
        Case Inventor.DocumentTypeEnum.kPartDocumentObject
          ' kPartDocumentObject
          PublishPicIam()
        Case Inventor.DocumentTypeEnum.kAssemblyDocumentObject
          ' kAssemblyDocumentObject
          PublishPicIam()
        Case Inventor.DocumentTypeEnum.kPresentationDocumentObject
          ' kPresentationDocumentObject
          PublishPicIam()
      End Select

    End Sub
    ''' <summary>
    ''' Renders each sheet of a drawing to a bitmap. It activates the sheet, resizes the active view
    ''' to the pixel size, fits the camera to the sheet and saves the view, then puts the view's
    ''' original size back after each sheet.
    ''' </summary>
    Private Sub PublishPicIdw()

      _myLog.Log(CLog, "PublishPicIdw", _cZielFile)
      Dim cName As String = _cZielFile
      ' Removes earlier outputs first, including per-sheet files whose names start with the
      ' target's base name.
      ClearFile(_cZielFile)
      Dim oIdw As Inventor.DrawingDocument = _oInvDoc
      For Each oSheet As Inventor.Sheet In oIdw.Sheets

        ' A single sheet uses the target name as it is; with several sheets each file gets the
        ' sheet name appended, with colons replaced. Example: target "d:\out\a.png" and sheet
        ' "Sheet:2" give "d:\out\a_Sheet_2.png".
        If oIdw.Sheets.Count = 1 Then
        Else
          cName = Path.GetDirectoryName(_cZielFile) & "\" & Path.GetFileNameWithoutExtension(_cZielFile) &
                  "_" & Replace(oSheet.Name, ":", "_") & Path.GetExtension(_cZielFile)
        End If
        _myLog.Log(CLog, "active Sheet " & oSheet.Name)
        _myLog.Log(CLog, "active File " & cName)
        oSheet.Activate()
        Dim x As Integer
        Dim y As Integer
        ' A4 sheets use fixed pixel sizes, swapped between portrait and landscape. Every other
        ' size multiplies the sheet's width and height by 72, rounded into an Integer. Example: a
        ' width of 42 gives 3024 pixels.
        Select Case oSheet.Size
          Case Inventor.DrawingSheetSizeEnum.kA4DrawingSheetSize
            If oSheet.Orientation = Inventor.PageOrientationTypeEnum.kPortraitPageOrientation Then
              _myLog.Log(CLog, "Size + kPaperSizeA4 hoch")
              x = 1512
              y = 2138
            Else
              _myLog.Log(CLog, "Size + kPaperSizeA4 quer")
              x = 2138
              y = 1512
            End If
          Case Inventor.DrawingSheetSizeEnum.kA3DrawingSheetSize
            _myLog.Log(CLog, "Size + kPaperSizeA3")
            x = oSheet.Width * 72
            y = oSheet.Height * 72
          Case Inventor.DrawingSheetSizeEnum.kA2DrawingSheetSize
            _myLog.Log(CLog, "Size + kPaperSizeA2")
            x = oSheet.Width * 72
            y = oSheet.Height * 72
          Case Inventor.DrawingSheetSizeEnum.kA1DrawingSheetSize
            _myLog.Log(CLog, "Size + kPaperSizeA1")
            x = oSheet.Width * 72
            y = oSheet.Height * 72
          Case Inventor.DrawingSheetSizeEnum.kA0DrawingSheetSize
            _myLog.Log(CLog, "Size + kPaperSizeA0")
            x = oSheet.Width * 72
            y = oSheet.Height * 72
          Case Else
            _myLog.Log(CLog, "Size + kPaperUnbekannt")
            x = oSheet.Width * 72
            y = oSheet.Height * 72
        End Select
        _myLog.Log(CLog, "Size in x Pixel " & x.ToString)
        _myLog.Log(CLog, "        y Pixel " & y.ToString)
        Dim oView As Inventor.View = _oInvApp.ActiveView
        Dim OCamera As Inventor.Camera = oView.Camera
        ' The current view size is kept so it can be restored after the bitmap is saved.
        Dim nHeight As Integer = oView.Height
        Dim nWidth As Integer = oView.Width
        oView.Height = y
        oView.Width = x
        ' The camera is fitted first and its extents are then set to the sheet's width and height,
        ' each change applied before the bitmap is taken.
        OCamera.Fit()
        OCamera.Apply()
        OCamera.SetExtents(oSheet.Width, oSheet.Height)
        OCamera.Apply()
        oView.SaveAsBitmap(cName.ToLower, x, y)
        oView.Height = nHeight
        oView.Width = nWidth
        If cName.ToUpper.IndexOf("TIFF", StringComparison.Ordinal) > 1 Then
        End If
      Next
    End Sub
    ''' <summary>
    ''' Renders the active view of a part, assembly or presentation. It fits the view and switches
    ''' to the color scheme at index 7 with a single-color background. It then saves a bitmap sized
    ''' from the JOB_EXPORT_PIC configuration table, or falls back to a SaveAs copy, and finally
    ''' re-activates the scheme that was active before, found by name.
    ''' </summary>
    Private Sub PublishPicIam()
      Try
        ' A configuration built here shadows the Cfg field for the rest of this method.
        Dim _myCfg As New myCfgCls(eDeploy.RunNormal)
        _myLog.Log(CLog, "PublishPicIam", _cZielFile)
        ' The scheme name is saved before switching so the same scheme can be re-activated at the
        ' end.
        Dim cColorScheme As String = _oInvApp.ActiveColorScheme.Name
        ClearFile(_cZielFile)
        _oInvApp.ActiveView.Fit(True)
        Dim oCS As Inventor.ColorSchemes = _oInvApp.ColorSchemes
        oCS.Item(7).Activate()
        oCS.BackgroundType = Inventor.BackgroundTypeEnum.kOneColorBackgroundType
        If _myCfg.Cfg_Table_Chk("JOB_EXPORT_PIC") Then
          _myLog.Log(CLog, "PublishPicIam", "Aus der Tabelle : JOB_EXPORT_PIC")
          Dim cExtension As String = Path.GetExtension(_cQuelFile).ToLower
          ' Width, height and options are looked up by the source's lowercased extension and the
          ' lowercased format name. Example: source "x.ABC" with format PNG looks up ".abc" and
          ' "png".
          Dim nWidth As Integer = CInt(_myCfg.Job.PicWidth(cExtension, _cFormat.ToString.ToLower))
          Dim nHeight As Integer = CInt(_myCfg.Job.PicHeight(cExtension, _cFormat.ToString.ToLower))
          Dim lst As List(Of myJobCfgCls.NameValueMap) = _myCfg.Job.PicOption(cExtension, _cFormat.ToString.ToLower)
          _myLog.Log(CLog, "PublishPicIam", "nWidth : " & nWidth.ToString)
          _myLog.Log(CLog, "PublishPicIam", "nHeight : " & nHeight.ToString)
          Dim oNV As Inventor.NameValueMap = _oInvApp.TransientObjects.CreateNameValueMap
          For Each nv As myJobCfgCls.NameValueMap In lst
            Select Case nv.Name
              Case "TransparentBackground"
                ' Only TransparentBackground is converted, to True when its text equals "true" in
                ' any letter case; every other option is passed on as a string.
                oNV.Value(nv.Name) = (nv.Value.ToLower = "true")
              Case Else
                oNV.Value(nv.Name) = nv.Value
            End Select
          Next
          _oInvApp.ActiveView.SaveAsBitmapWithOptions(_cZielFile.ToLower, nWidth, nHeight, oNV)
        Else
          _myLog.Log(CLog, "PublishPicIam", "Keine Tabelle : JOB_EXPORT_PIC")
          _oInvDoc.SaveAs(_cZielFile, True)
        End If
        ' Color schemes are indexed from 1, and the loop stops at the first scheme whose name
        ' matches.
        For X As Integer = 1 To _oInvApp.ColorSchemes.Count
          If _oInvApp.ColorSchemes(X).Name = cColorScheme Then
            _oInvApp.ColorSchemes(X).Activate()
            Exit For
          End If
        Next
      Catch ex As Exception
        _myLog.Log(CLog, ex)
        ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
      End Try
    End Sub

#End Region
#Region "Export XLS / CSV"
    ''' <summary>
    ''' Exports the parts lists of every drawing sheet to CSV or XLS files named per sheet and list.
    ''' It then zips all files matching the target's base name and extension into the target and
    ''' deletes the single files.
    ''' </summary>
    Private Sub PublishXLS(cModus As String)

      ' For a ".csv.zip" or ".xls.zip" target, the lists are written under the name without ".zip"
      ' and then zipped into the target. For example, "a.csv.zip" gives "a.csv".
      Dim cAktFile As String = _cZielFile.Replace(".csv.zip", ".csv").Replace(".xls.zip", ".xls")
      Dim cName As String
      Dim cNameSheet As String
      Dim cNameTarget As String
      Dim lExport As Boolean = False
      Try
        ClearFile(cAktFile)
        ' Stays True unless a sheet holds a parts list, so NoExportFile reports a non-drawing or a
        ' drawing without parts lists.
        _lOkAndNoFile = True
        ' Only drawings carry parts lists; any other document leaves the method here with
        ' NoExportFile True.
        If Not _oInvDoc.DocumentType = Inventor.DocumentTypeEnum.kDrawingDocumentObject Then
          _myLog.Log("PublishXLS", "Nur für IDWs", _oInvDoc.DocumentType.ToString)
          Exit Sub
        End If
        Dim oIdw As Inventor.DrawingDocument = _oInvDoc
        _myLog.Log("PublishXLS", "Sheets Anzahl", oIdw.Sheets.Count.ToString)
        For Each oSheet As Inventor.Sheet In oIdw.Sheets
          _myLog.LogFile("PublishXLS", "active Sheet", oSheet.Name)
          ' Sheet naming follows PublishPicIdw: one sheet keeps the base name, and several sheets
          ' append the sheet name with colons replaced by underscores.
          If oIdw.Sheets.Count = 1 Then
            cName = cAktFile
          Else
            cName = Path.GetDirectoryName(cAktFile) & "\" & Path.GetFileNameWithoutExtension(cAktFile) &
                    "_" & Replace(oSheet.Name, ":", "_") & Path.GetExtension(cAktFile)
            _myLog.LogFile("PublishXLS", "cName", cName)
          End If
          oSheet.Activate()
          If oSheet.PartsLists.Count > 0 Then
            _myLog.LogFile("PublishXLS", "found Partslist " & cName & " Anzahl : ", oSheet.PartsLists.Count.ToString)
            ' The list counter restarts at 1 on each sheet.
            Dim m As Integer = 1
            _lOkAndNoFile = False
            Select Case cModus
              Case "XLS"
                For Each oListe As Inventor.PartsList In oSheet.PartsLists
                  ' Relies on sheet names that contain a colon, as in "Sheet:1" giving "Sheet";
                  ' without one, Substring throws and the outer Catch ends the export.
                  cNameSheet = oSheet.Name.Substring(0, oSheet.Name.IndexOf(":", StringComparison.Ordinal))
                  ' The sheet name and a two-digit list counter are inserted before the extension
                  ' of the lowercased name. Example: "d:\out\a.xls", sheet "Sheet:1" and the first
                  ' list give "d:\out\aSheet_01.xls".
                  cNameTarget = cName.ToLower.Replace(".xls", cNameSheet & "_" & m.ToString("00") & ".xls")
                  oListe.Export(cNameTarget, Inventor.PartsListFileFormatEnum.kMicrosoftExcel)
                  _myLog.LogFile("PublishXLS", "do Export XLS Partslist" & cName & " Anzahl : ", cNameTarget)
                  m = m + 1
                  lExport = True
                Next
              Case "CSV"
                For Each oListe As Inventor.PartsList In oSheet.PartsLists
                  cNameSheet = oSheet.Name.Substring(0, oSheet.Name.IndexOf(":", StringComparison.Ordinal))
                  cNameTarget = cName.ToLower.Replace(".csv", cNameSheet & "_" & m.ToString("00") & ".csv")
                  oListe.Export(cNameTarget, Inventor.PartsListFileFormatEnum.kTextFileCommaDelimited)
                  _myLog.LogFile("PublishXLS", "do Export CSV Partslist" & cName & " Anzahl : ", cNameTarget)
                  m = m + 1
                  lExport = True
                Next
            End Select
          End If
        Next
        If lExport Then
          Dim cPath As String = Path.GetDirectoryName(cAktFile) & "\"
          ' The pattern name*extension collects every list file written above, since all of them
          ' start with the base name. Example: "a.xls" searches "a*.xls".
          Dim cSearchFile As String = Path.GetFileNameWithoutExtension(cAktFile) & "*" & Path.GetExtension(cAktFile)
          Dim cTempPath = Path.Combine(Path.GetTempPath, Guid.NewGuid().ToString())
          If Not Directory.Exists(cTempPath) Then Directory.CreateDirectory(cTempPath)
          ' GetDirectoryName on a path with a trailing backslash returns that folder itself.
          Dim diTemp As DirectoryInfo = New DirectoryInfo(Path.GetDirectoryName(cPath))
          Dim files As FileInfo() = diTemp.GetFiles(cSearchFile)
          Dim fOneEntryinZIp As FileInfo
          If files.Length > 0 Then
            ' The archive is built in the temp folder and copied over the target; the single list
            ' files are deleted afterwards, skipping any that cannot be removed.
            Using zipFile As New ZipFile()
              For Each fOneEntryinZIp In files
                zipFile.AddFile(fOneEntryinZIp.FullName, "")
              Next
              zipFile.Save(cTempPath & "\MyZipFile.zip")
              If File.Exists(_cZielFile.ToLower) Then File.Delete(_cZielFile.ToLower)
              File.Copy(cTempPath & "\MyZipFile.zip", _cZielFile.ToLower)
              'delete all single files
              For Each fOneEntryinZIp In files
                Try
                  fOneEntryinZIp.Delete()
                Catch
                End Try
              Next
            End Using
          End If
          ' A recursive delete removes the temp folder together with the archive inside it.
          Directory.Delete(cTempPath, True)
        End If
      Catch ex As Exception
        _myLog.Log(CLog, ex)
        ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
      End Try
    End Sub
#End Region
    ''' <summary>
    ''' Deletes every file in the given file's folder whose name starts with its base name and ends
    ''' with its extension, so earlier per-sheet outputs go too. Example: "d:\out\a.png" matches
    ''' "a.png", "a_Sheet_1.png" and also "ab.png". Single files that cannot be deleted are skipped,
    ''' and a failed folder listing, such as for a missing folder, is logged and reported.
    ''' </summary>
    Private Sub ClearFile(cFile As String)
      Try
        Dim oFile As String
        Dim cFileDir As String = Path.GetDirectoryName(cFile)
        Dim cFileName As String = Path.GetFileNameWithoutExtension(cFile)
        Dim cFileExt As String = Path.GetExtension(cFile)
        Try
          For Each oFile In Directory.GetFiles(cFileDir, cFileName & "*" & cFileExt)
            Try
              File.Delete(oFile)
            Catch
            End Try
          Next
        Catch ex As Exception
          _myLog.Log(CLog, ex)
          ErrorCommon.SendError(ex, clsSimplDump.dump.LibSpeedup)
        End Try
      Catch
      End Try
    End Sub
#End Region

  End Class
End Namespace
