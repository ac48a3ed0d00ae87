' Exports the drawings behind an Inventor assembly BOM or drawing parts list. Visible positions go
' into a DataTable and a filter mode marks the ones to process; Prt_Komplett calls LookForIdws for
' the header sheet and for each marked row, which exports the IDW to PDF (plus optional DXF, XLS,
' STEP zips), stamps a temporary copy and prints it or copies it under a templated name.
' Main_BomIAM and Main_BomIDW load dialog choices into fields first. Pages without a matching
' stamp or printer set are collected in MemCfg JOBERR/JOBTXT and reported once at the end.
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Gurock.SmartInspect
Imports Ionic.Zip
Imports SpeedUp.myInvLib
Imports System.Reflection
Imports SpeedUp.myLib

Namespace myPdfLib
Public Class MyPdfCls

    ''' <summary>
    ''' Name of the configuration table holding the stamp for row drawings, or "keiner" for no
    ''' stamp; set from the dialog's Tag and read by LookForIdws and by the VALUE checks.
    ''' </summary>
    Public _cStampZeil As String
    ''' <summary>
    ''' Name of the stamp table for the header sheet, or "keiner"; LookForIdws uses it instead of
    ''' the row stamp when called with lKopfBlatt True.
    ''' </summary>
    Private _cStampKopf As String
    ''' <summary>
    ''' Name of the printer settings table handed to PrintPdf, or the value "kopieren nach ..."
    ''' which switches LookForIdws and Prt_Komplett from printing to copying the files under a name
    ''' built from a template.
    ''' </summary>
    Private _cPdfSet As String
    ''' <summary>
    ''' Tag arrays of the filter combo boxes; only element 0 of each is used, as column name and
    ''' comparison operator of the filter-mode-1 expression in Prt_Komplett.
    ''' </summary>
    Private _aFltProp() As String
    Private _aFltComp() As String
    ''' <summary>
    ''' Right-hand value of the filter expression; single quotes in it are doubled when it is
    ''' inserted.
    ''' </summary>
    Private _cFltVal As String
    ''' <summary>
    ''' Output switches copied from the dialog at each run; LookForIdws reads the DXF, XLS (header
    ''' sheet only) and STEP switches, Prt_Komplett the open-folder switch.
    ''' </summary>
    Private _lDxfMode As Boolean = False
    Private _lXlsCopy As Boolean = False
    Private _lStpMode As Boolean = False
    Private _lPdf3DMode As Boolean = False
    Private _lOpenFolder As Boolean = False
    Private _lZusaFassen As Boolean = False
    ''' <summary>
    ''' Target path of the last header sheet written in copy mode; Prt_Komplett opens Explorer on it
    ''' when the open-folder option is on. Empty means no header file was copied yet.
    ''' </summary>
    Private _cDeckBlattName As String = ""

    ''' <summary>
    '''     Inventor Applikation
    ''' </summary>
    Private ReadOnly _oApp As Inventor.Application

    ''' <summary>
    '''     InfoArray ...
    ''' </summary>
    ''' <remarks></remarks>
    Private _cInfoMsg As String

    ''' <summary>
    '''     Stücklisten Art
    ''' </summary>
    Private _bomModus As EBomModus
    ''' <summary>
    ''' Working table of BOM positions built by BuildBomDb: fixed columns 0 to 9 (print flag, keys,
    ''' file name at 3, type, structure, IDW found at 6, DXF, item number at 8, quantity) and the
    ''' configured or parts-list columns from index 10 on.
    ''' </summary>
    Private _myBomDb As DataTable
    '''  Konfigurationen ...
    Private _myCfg As myCfgCls
    ''' <summary>
    ''' Progress counter and total for the info window lines; _nMax is set only when a drawing parts
    ''' list is read.
    ''' </summary>
    Private _nStart, _nMax As Long
    ''' <summary>
    ''' Result of the BOM row search in SuchPropertySet: the row and property sets found for
    ''' _cBomFile, with _lBreak stopping the recursion once a match is found.
    ''' </summary>
    Private _bomProp As Inventor.PropertySets
    Private _cBomFile As String
    Private _bomRow As Inventor.BOMRow
    Private _lBreak As Boolean

    ''' <summary>
    ''' Shared evaluator for stamp text and target names; every Interpreter and CopyFileName call
    ''' replaces it with a new instance, and its GetVariable event is handled by the shared
    ''' InvEval_GetVariable.
    ''' </summary>
    Private Shared WithEvents myInvEval As myEvaluator

#Region "Class Instance"
    ''' <summary>
    ''' _oApp is ReadOnly and set only here; the other constructors leave it Nothing, so every
    ''' method that touches the Inventor application needs an instance made by this one.
    ''' </summary>
    Public Sub New(set3 As Inventor.Application, myCfg As myCfgCls)
        _myCfg = myCfg
        _oApp = set3
    End Sub

    Public Sub New(myCfg As myCfgCls)
        _myCfg = myCfg
    End Sub

    ''' <summary>
    ''' Leaves both configuration and application Nothing; on such an instance only members that use
    ''' neither, such as the shared helpers, can run.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    '''     Welche Stückliste wird gerade bearbeitet !
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BomModus As EBomModus

        Get
            ' Set by Main_BomIAM or Main_BomIDW before the run; it decides whether rows are read
            ' from an assembly BOM view or a drawing parts list and which name template
            ' CopyFileName picks.
            Return _bomModus
        End Get
    End Property

#End Region

#Region "Steuerung"

    ''' <summary>
    '''     Baugruppen Stückliste drucken ...
    ''' </summary>
    Public Sub Main_BomIAM()
        Dim myLog As New ClsLog("Main_BomIAM")
        MyTools.MemCfg("JOBERR")
        myInvTools.SendToInfoWnd("CLEAR")
        Try


            ' The dialog's Tag properties carry the chosen table names and filter arrays, so they
            ' are read after it closes with OK; Cancel ends the run before any field is changed.
            Dim frmDlg As New frm_Do_IAM(_myCfg)
            frmDlg.ShowDialog()
            If frmDlg.DialogResult = DialogResult.Cancel Then Exit Sub

            _bomModus = EBomModus.Iam
            _lDxfMode = frmDlg.cb_MitDXF.Checked
            _lXlsCopy = frmDlg.cb_MitXLS.Checked
            _lStpMode = frmDlg.cb_MitSTP.Checked
            _lPdf3DMode = frmDlg.cb_MitPDF3D.Checked
            _lOpenFolder = frmDlg.cb_OpenFolder.Checked
            _lZusaFassen = frmDlg.cb_ZusaFassen.Checked
            _cPdfSet = frmDlg.cb_PdfPrt.Tag.ToString
            _cStampKopf = frmDlg.cb_StampHead.Tag.ToString
            _cStampZeil = frmDlg.cb_StampRow.Tag.ToString
            _aFltProp = frmDlg.cb_Flt_Props.Tag
            _aFltComp = frmDlg.cb_Flt_Compa.Tag
            _cFltVal = frmDlg.tb_Flt_Props.Text

            ' The variable dialog appears when a stamp or a target file name mentions a VALUE name.
            ' Each box is enabled only if its variable occurs in a stamp or in a target file name.
            If IsVarInStamp(_cStampZeil, "VALUE") Or IsVarInStamp(_cStampKopf, "VALUE") Or IsVarInSetup("VALUE") Then

                Dim myVars As New frm_Select_Vars(_myCfg)

                ' The plain "VALUE" test above is true for any numbered variable, since each name
                ' contains it; each box below is enabled only for its own number. Example: a stamp
                ' line DrawText(0,0,VALUE03) enables tb_Value03 and no other box.
                myVars.tb_Value01.Enabled = (IsVarInStamp(_cStampZeil, "VALUE01") Or
                                             IsVarInStamp(_cStampKopf, "VALUE01") Or
                                             IsVarInSetup("VALUE01"))
                myVars.tb_Value02.Enabled = (IsVarInStamp(_cStampZeil, "VALUE02") Or
                                             IsVarInStamp(_cStampKopf, "VALUE02") Or
                                             IsVarInSetup("VALUE02"))
                myVars.tb_Value03.Enabled = (IsVarInStamp(_cStampZeil, "VALUE03") Or
                                             IsVarInStamp(_cStampKopf, "VALUE03") Or
                                             IsVarInSetup("VALUE03"))
                myVars.tb_Value04.Enabled = (IsVarInStamp(_cStampZeil, "VALUE04") Or
                                             IsVarInStamp(_cStampKopf, "VALUE04") Or
                                             IsVarInSetup("VALUE04"))
                myVars.tb_Value05.Enabled = (IsVarInStamp(_cStampZeil, "VALUE05") Or
                                             IsVarInStamp(_cStampKopf, "VALUE05") Or
                                             IsVarInSetup("VALUE05"))
                myVars.tb_Value06.Enabled = (IsVarInStamp(_cStampZeil, "VALUE06") Or
                                             IsVarInStamp(_cStampKopf, "VALUE06") Or
                                             IsVarInSetup("VALUE06"))
                myVars.tb_Value07.Enabled = (IsVarInStamp(_cStampZeil, "VALUE07") Or
                                             IsVarInStamp(_cStampKopf, "VALUE07") Or
                                             IsVarInSetup("VALUE07"))
                myVars.tb_Value08.Enabled = (IsVarInStamp(_cStampZeil, "VALUE08") Or
                                             IsVarInStamp(_cStampKopf, "VALUE08") Or
                                             IsVarInSetup("VALUE08"))
                myVars.tb_Value09.Enabled = (IsVarInStamp(_cStampZeil, "VALUE09") Or
                                             IsVarInStamp(_cStampKopf, "VALUE09") Or
                                             IsVarInSetup("VALUE09"))
                myVars.tb_Value10.Enabled = (IsVarInStamp(_cStampZeil, "VALUE10") Or
                                             IsVarInStamp(_cStampKopf, "VALUE10") Or
                                             IsVarInSetup("VALUE10"))

                myVars.ShowDialog()
                If myVars.DialogResult = DialogResult.Cancel Then Exit Sub

                ' Stores each box's text in the shared VALUE slots (lIniMode True) for later
                ' evaluation; disabled boxes are stored too, with whatever text they hold.
                InvEval_GetVariable("VALUE01", myVars.tb_Value01.Text.ToString, True)
                InvEval_GetVariable("VALUE02", myVars.tb_Value02.Text.ToString, True)
                InvEval_GetVariable("VALUE03", myVars.tb_Value03.Text.ToString, True)
                InvEval_GetVariable("VALUE04", myVars.tb_Value04.Text.ToString, True)
                InvEval_GetVariable("VALUE05", myVars.tb_Value05.Text.ToString, True)
                InvEval_GetVariable("VALUE06", myVars.tb_Value06.Text.ToString, True)
                InvEval_GetVariable("VALUE07", myVars.tb_Value07.Text.ToString, True)
                InvEval_GetVariable("VALUE08", myVars.tb_Value08.Text.ToString, True)
                InvEval_GetVariable("VALUE09", myVars.tb_Value09.Text.ToString, True)
                InvEval_GetVariable("VALUE10", myVars.tb_Value10.Text.ToString, True)

            End If

            ' Filter mode for Prt_Komplett: 0 takes every position with a drawing, 1 only rows
            ' matching the property filter, 2 the rows picked in the selection dialog.
            Dim nFltMode As Integer = 0
            If frmDlg.rb_Flt_Keiner.Checked Then nFltMode = 0
            If frmDlg.rb_Flt_Prop.Checked Then nFltMode = 1
            If frmDlg.rb_Flt_Select.Checked Then nFltMode = 2

            ' BOM view name passed to BuildBomDb and SuchPropertySet; it stays empty when no radio
            ' button is checked, and a name the BOM has no view for makes BuildBomDb show a
            ' message and leave the table without rows.
            Dim cModus = ""
            If frmDlg.rb_ModelData.Checked Then cModus = "Unbenannt"
            If frmDlg.rb_Struktur.Checked Then cModus = "Strukturiert"
            If frmDlg.rb_PartOnly.Checked Then cModus = "Nur Bauteile"

            myInvTools.SendToInfoWnd("ON")
            myLog.WriteLog(SiAuto.Main, Nothing)

            ' SilentOperation suppresses Inventor dialogs while many drawings are opened and
            ' exported; it is switched back after Prt_Komplett returns.
            _oApp.SilentOperation = True
            Prt_Komplett(nFltMode, cModus)
            _oApp.SilentOperation = False

            ' StampFile and PrintPdf set JOBERR to "1" and append to JOBTXT for each page without
            ' a matching stamp or printer setting; all are shown in one message, then both entries
            ' are reset for the next run.
            If MyTools.MemCfg("JOBERR") = "1" Then
                Dim cText As String = MyTools.MemCfg("JOBTXT")
                MessageBox.Show(cText, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MyTools.MemCfg("JOBERR", "0")
                MyTools.MemCfg("JOBTXT", "...")
            End If

            myInvTools.SendToInfoWnd("OFF")
        Catch ex As Exception
            ErrorCommon.Checkerror(ex)
        End Try
    End Sub

    ''' <summary>
    '''     Zeichnungs Stückliste drucken ...
    ''' </summary>
    Public Sub Main_BomIDW()

        Dim myLog As New ClsLog("Main_BomIDW")
        MyTools.MemCfg("JOBERR")

        Try

            Dim frmDlg As New FrmDoIdw(_myCfg)

            frmDlg.ShowDialog()

            If frmDlg.DialogResult = DialogResult.Cancel Then Exit Sub

            ' Modus Idw ...
            _bomModus = EBomModus.Idw

            _lDxfMode = frmDlg.cb_MitDXF.Checked
            _lXlsCopy = frmDlg.cb_MitXLS.Checked
            _lStpMode = frmDlg.cb_MitSTP.Checked
            _lPdf3DMode = frmDlg.cb_MitPDF3D.Checked
            _lOpenFolder = frmDlg.cb_OpenFolder.Checked
            _lZusaFassen = frmDlg.cb_ZusaFassen.Checked

            _cPdfSet = frmDlg.cb_PdfPrt.Tag.ToString
            _cStampKopf = frmDlg.cb_StampKopf.Tag.ToString
            _cStampZeil = frmDlg.cb_StampZeil.Tag.ToString
            _aFltProp = frmDlg.cb_Flt_Props.Tag
            _aFltComp = frmDlg.cb_Flt_Comp.Tag
            _cFltVal = frmDlg.tb_Flt_Props.Text

            If IsVarInStamp(_cStampZeil, "VALUE") Or IsVarInStamp(_cStampKopf, "VALUE") Or IsVarInSetup("VALUE") Then

                Dim myVars As New frm_Select_Vars(_myCfg)

                myVars.tb_Value01.Enabled = (IsVarInStamp(_cStampZeil, "VALUE01") Or
                                             IsVarInStamp(_cStampKopf, "VALUE01") Or
                                             IsVarInSetup("VALUE01"))
                myVars.tb_Value02.Enabled = (IsVarInStamp(_cStampZeil, "VALUE02") Or
                                             IsVarInStamp(_cStampKopf, "VALUE02") Or
                                             IsVarInSetup("VALUE02"))
                myVars.tb_Value03.Enabled = (IsVarInStamp(_cStampZeil, "VALUE03") Or
                                             IsVarInStamp(_cStampKopf, "VALUE03") Or
                                             IsVarInSetup("VALUE03"))
                myVars.tb_Value04.Enabled = (IsVarInStamp(_cStampZeil, "VALUE04") Or
                                             IsVarInStamp(_cStampKopf, "VALUE04") Or
                                             IsVarInSetup("VALUE04"))
                myVars.tb_Value05.Enabled = (IsVarInStamp(_cStampZeil, "VALUE05") Or
                                             IsVarInStamp(_cStampKopf, "VALUE05") Or
                                             IsVarInSetup("VALUE05"))
                myVars.tb_Value06.Enabled = (IsVarInStamp(_cStampZeil, "VALUE06") Or
                                             IsVarInStamp(_cStampKopf, "VALUE06") Or
                                             IsVarInSetup("VALUE06"))
                myVars.tb_Value07.Enabled = (IsVarInStamp(_cStampZeil, "VALUE07") Or
                                             IsVarInStamp(_cStampKopf, "VALUE07") Or
                                             IsVarInSetup("VALUE07"))
                myVars.tb_Value08.Enabled = (IsVarInStamp(_cStampZeil, "VALUE08") Or
                                             IsVarInStamp(_cStampKopf, "VALUE08") Or
                                             IsVarInSetup("VALUE08"))
                myVars.tb_Value09.Enabled = (IsVarInStamp(_cStampZeil, "VALUE09") Or
                                             IsVarInStamp(_cStampKopf, "VALUE09") Or
                                             IsVarInSetup("VALUE09"))
                myVars.tb_Value10.Enabled = (IsVarInStamp(_cStampZeil, "VALUE10") Or
                                             IsVarInStamp(_cStampKopf, "VALUE10") Or
                                             IsVarInSetup("VALUE10"))

                myVars.ShowDialog()

                If myVars.DialogResult = DialogResult.Cancel Then Exit Sub

                InvEval_GetVariable("VALUE01", myVars.tb_Value01.Text, True)
                InvEval_GetVariable("VALUE02", myVars.tb_Value02.Text, True)
                InvEval_GetVariable("VALUE03", myVars.tb_Value03.Text, True)
                InvEval_GetVariable("VALUE04", myVars.tb_Value04.Text, True)
                InvEval_GetVariable("VALUE05", myVars.tb_Value05.Text, True)
                InvEval_GetVariable("VALUE06", myVars.tb_Value06.Text, True)
                InvEval_GetVariable("VALUE07", myVars.tb_Value07.Text, True)
                InvEval_GetVariable("VALUE08", myVars.tb_Value08.Text, True)
                InvEval_GetVariable("VALUE09", myVars.tb_Value09.Text, True)
                InvEval_GetVariable("VALUE10", myVars.tb_Value10.Text, True)

            End If

            ' Unlike Main_BomIAM, the info window is cleared only after the dialogs, so a
            ' cancelled run keeps the previous output.
            myInvTools.SendToInfoWnd("CLEAR")
            myInvTools.SendToInfoWnd("ON")

            ' No view name is passed on in this mode: rows come from the parts list, so
            ' Prt_Komplett's cModus stays empty.
            Dim nFltMode As Integer = 0

            If frmDlg.rb_Flt_Keiner.Checked Then nFltMode = 0
            If frmDlg.rb_Flt_Prop.Checked Then nFltMode = 1
            If frmDlg.rb_Flt_Select.Checked Then nFltMode = 2

            _oApp.SilentOperation = True

            ' The cast throws if the active document is not a drawing; the Catch below then resets
            ' SilentOperation and reports the error.
            Dim oDoc As Inventor.DrawingDocument = CType(_oApp.ActiveDocument, Inventor.DrawingDocument)
            Dim oSheet As Inventor.Sheet = oDoc.ActiveSheet
            ' A sheet without any parts list is treated as a cover sheet: only the active drawing
            ' itself is exported, stamped with the header stamp and printed or copied, and no BOM
            ' table is built.
            Dim bDeckblatt As Boolean = (oSheet.PartsLists.Count = 0)

            myLog.WriteLog(SiAuto.Main, Nothing)

            If bDeckblatt Then


                ' Programmierte Kopfdaten löschen !
                myInvTools.SendToInfoWnd("Deckblatt Modus ... ")
                ' myEvalFunctions gets the drawing's property sets before LookForIdws and an empty
                ' call afterwards, bracketing the pass the same way Prt_Komplett brackets its
                ' header and row passes.
                myEvalFunctions.GetProperty("", oDoc.PropertySets)
                ' lClose False keeps the drawing open, since it is the user's active document.
                LookForIdws(oDoc.FullFileName, False, True)
                myEvalFunctions.GetProperty("")

            Else

                Prt_Komplett(nFltMode)

            End If

            _oApp.SilentOperation = False

            If MyTools.MemCfg("JOBERR") = "1" Then
                Dim cText As String = MyTools.MemCfg("JOBTXT")
                MessageBox.Show(cText, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MyTools.MemCfg("JOBERR", "0")
                MyTools.MemCfg("JOBTXT", "...")
            End If

            myInvTools.SendToInfoWnd("OFF")
        Catch ex As Exception

            ' Reset here as well, because the normal reset above is skipped when an exception
            ' leaves the Try.
            _oApp.SilentOperation = False

            ErrorCommon.Checkerror(ex)
        End Try
    End Sub

    ''' <summary>
    '''     Einzelnes PDF Stempeln ....
    ''' </summary>
    ''' <param name="cPdfFile"></param>
    ''' <param name="cfg"></param>
    ''' <param name="cStampDbName"></param>
    ''' <param name="myLog"></param>
    ''' <returns></returns>
    Public Shared Function StampFile(cPdfFile As String, cfg As myCfgCls, cStampDbName As String, ByRef myLog As ClsLog) _
        As Boolean
        ' Stamps every page of the PDF in place: each page's size in millimetres becomes a key
        ' like "0210_0297", and every set of the stamp table whose MediaBox text contains that key
        ' has its command lines run through Interpreter. Returns False when the table is missing
        ' or loading or saving throws; a page with no matching set only raises JOBERR and still
        ' counts as success.
        Try
            Dim cPdfExist As Boolean = File.Exists(cPdfFile)

            myLog.Log("StampFilePara", "cPDFFile ....... ", cPdfExist.ToString & " - " & cPdfFile)
            myLog.Log("StampFilePara", "cStampDbName ... ", cStampDbName)

            ' Default result; only the failure paths below set False.
            StampFile = True

            ' GetPdfLibrary_12 returns Nothing when its DLL is missing; the first call on it then
            ' throws into the outer Catch, which returns False.
            Dim myPdfTool As PDFLibrary_12 = GetPdfLibrary_12()
            Dim cKopfSet As ArrayList

            ' Checks the stamp table exists in the configuration before reading it, so a stamp
            ' name missing from the XML stops with a message instead of stamping nothing.
            If (Not cfg.Cfg_Table_Chk(cStampDbName)) Then
                MessageBox.Show("Stempel nicht in Konfigurations Datei " & vbNewLine &
                                cfg.FullXmlFileName & vbNewLine &
                                "weitere Ausführung nicht möglich !")
                StampFile = False
                Exit Function
            End If

            cKopfSet = cfg.ReadXmlArray(cStampDbName)

            ' When ReadXmlArray gives Nothing the file is left untouched and the function still
            ' returns True.
            If Not IsNothing(cKopfSet) Then

                ' Clears read-only and other attributes so SaveToFile below can overwrite the same
                ' file.
                File.SetAttributes(cPdfFile, FileAttributes.Normal)

                myPdfTool.LoadFromFile(cPdfFile)

                ' Hole die Anzahl der Seiten ...
                Dim iPageCount As Long = myPdfTool.PageCount()

                ' Alle Seiten nach einander stempeln ...
                For ipage As Long = 1 To iPageCount

                    ' Die Seite zum Stempel auswählen
                    myPdfTool.SelectPage(ipage)

                    ' Suche nach dem Stempel mit der Blattgröße der aktiven Seite ...
                    Dim cMediabox As String = pt2mm(myPdfTool.PageWidth()).ToString("0000") & "_" & pt2mm(myPdfTool.PageHeight()).ToString("0000")

                    myLog.Log("StampFile", "Stempel .. ", "")
                    myLog.Log("StampFile", "active Page .... ", ipage.ToString())
                    myLog.Log("StampFile", "Page H \ W    .. ",
                              pt2mm(myPdfTool.PageWidth()).ToString("0000") & " - " &
                              pt2mm(myPdfTool.PageHeight()).ToString("0000"))
                    myLog.Log("StampFile", "Search for...... ", cMediabox)

                    ' Every matching set is applied, not only the first, so two sets listing the
                    ' same size both draw their stamps. Worked key: an A4 portrait page of 595 x
                    ' 842 pt gives 595*0.3527 = 209.9 and 842*0.3527 = 297.0, formatted
                    ' "0210_0297", and a MediaBox cell containing that text anywhere matches by
                    ' IndexOf.
                    Dim lSetPrint As Boolean = False

                    For Each aSet In cKopfSet

                        Dim cDbSetNr As String = aSet(EStampDbCol.SetNr).ToString()
                        myLog.Log("StampFile", "Looking ......... ", cDbSetNr)

                        If aSet(EStampDbCol.MediaBox).ToString.IndexOf(cMediabox, StringComparison.Ordinal) >= 0 Then

                            ' Die Programmierung des Stempels ....
                            ' Die Position des Stempels ist XKoor und YKoor ....

                            lSetPrint = True
                            ' One stamp command per line; Interpreter skips lines starting with #
                            ' and near-empty lines. XKoor and YKoor are the set's origin, which
                            ' Interpreter adds to each drawing command's own x and y.
                            Dim aStamp() As String = aSet(EStampDbCol.Stempel).ToString().Split(Chr(10))
                            Dim cStampX As String = aSet(EStampDbCol.XKoor).ToString()
                            Dim cStampY As String = aSet(EStampDbCol.YKoor).ToString()

                            For Each cStampCommand As String In aStamp
                                Interpreter(myPdfTool, cStampCommand, cStampX, cStampY, myLog)
                            Next
                        End If
                    Next

                    ' A page size without any matching set leaves that page unstamped; the file
                    ' and size are appended to JOBTXT and shown at the end of the run.
                    If Not lSetPrint Then
                        MyTools.MemCfg("JOBERR", "1")
                        Dim cText As String = MyTools.MemCfg("JOBTXT")
                        cText &= "Datei : " & cPdfFile & vbNewLine
                        cText &= "Kein Stempel in - " & cStampDbName & " - gefunden für Blattgröße " & cMediabox & vbNewLine & vbNewLine
                        MyTools.MemCfg("JOBTXT", cText)
                        myLog.Color = Color.Yellow
                        myLog.Log("StampFile", "Not Setting PDF Printer found", cMediabox)
                    End If

                Next

                ' Saving is wrapped on its own so a save failure is logged here with its stack and
                ' returns False, rather than falling through to the outer handler.
                Try

                    ' Ergebnis als Datei speichern ...
                    myPdfTool.SaveToFile(cPdfFile)
                    ' Removes the loaded document from the library instance once it has been
                    ' saved.
                    myPdfTool.RemoveDocument(myPdfTool.SelectedDocument())

                Catch ex As Exception
                    myLog.Color = Color.OrangeRed
                    myLog.Log("StampFile", "Error", ex.Message)
                    myLog.Log("StampFile", "Error", ex.StackTrace)
                    StampFile = False
                    ErrorCommon.Checkerror(ex)
                End Try

                myLog.Log("StampFile", "Fertig !", "")

            End If
            Exit Function

        Catch ex As Exception
            myLog.Color = Color.OrangeRed
            myLog.Log("StampFile", "Error", ex.Message)
            myLog.Log("StampFile", "Error", ex.StackTrace)
            ErrorCommon.Checkerror(ex)
            StampFile = False
        End Try

    End Function

    ''' <summary>
    '''     Ist der Wert im PDF Sem Stempel Setup ?
    ''' </summary>
    ''' <param name="cWert"></param>
    ''' <returns></returns>
    Private Function IsVarInSetup(cWert As String) As Boolean
        ' Target names are only evaluated in copy mode, so outside it a VALUE name in the
        ' templates never needs asking for. cWert is passed in upper case and the templates are
        ' upper-cased, so the test ignores case; only the header and IDW row templates are
        ' checked.
        If _cPdfSet = "kopieren nach ..." Then

            ' IDW Dateiname könnte eine Variable sein ...
            If _myCfg.Pdf.PdfHeadNameIDW.ToString.ToUpper.Contains(cWert) Then Return True
            If _myCfg.Pdf.PdfRowNameIDW.ToUpper.Contains(cWert) Then Return True

        End If

        Return False

    End Function

    ''' <summary>
    '''     Ist Wert in einem Stempel vorhanden ...
    ''' </summary>
    ''' <param name="cPdfStettings"></param>
    ''' <param name="cWert"></param>
    ''' <returns></returns>
    Public Function IsVarInStamp(cPdfStettings As String, cWert As String) As Boolean

        ' "keiner" means no stamp; otherwise the whole stamp table is read again from the XML file
        ' on every call, so the checks in Main_BomIAM read it up to 22 times per run.
        If cPdfStettings = "keiner" Then Return False

        Dim cfg As New xmlEditHelper(_myCfg.FullXmlFileName)
        Dim cKopfSet As ArrayList = cfg.ReadXmlArray(cPdfStettings)

        ' True if any set's stamp program contains the name after upper-casing, so lower-case
        ' variable names in a stamp count as well.
        Return cKopfSet.Cast(Of Object).Any(Function(aSet) aSet(EStampDbCol.Stempel).ToString.ToUpper.Contains(cWert))

    End Function


    ''' <summary>
    '''     Hauptmodul ...
    ''' </summary>
    ''' <remarks>
    '''     Die Sichtbare Positionen in der Stückliste werden mit dem
    '''     vorhandenen IDW verglichen und dann auf dem Drucker ausgegeben
    ''' </remarks>
    Private Sub Prt_Komplett(nFltMode As Integer, Optional cModus As String = "")

        ' Whether the cover sheet goes out with a hand-picked selection; only filter mode 2 sets
        ' it, from the selection dialog.
        Dim lDeckBlatt = False

        Try

            ' Rebuilds _myBomDb from the active document; every row starts with column 0 (print
            ' flag) False.
            BuildBomDb(cModus)

            Select Case nFltMode

                ' Mode 0 marks every row; rows without an IDW are still dropped by the column 6
                ' test in the output loop below.
                Case 0
                    ' Alles anwählen ...

                    For Each aRow As DataRow In _myBomDb.Rows
                        aRow(0) = True
                    Next

                Case 1
                    ' Filtern und die anderen Positionen exspandieren ...
                    Try

                        ' Builds a DataTable filter such as Material = 'St''37' from the chosen
                        ' column, operator and value, doubling quotes in the value. A bad column
                        ' name or operator throws and is reported, leaving all rows unmarked.
                        Dim aSelect() As DataRow = _myBomDb.Select(_aFltProp(0) & " " & _aFltComp(0) & " '" & _cFltVal.Replace("'", "''") & "'")
                        ' Each matched row is compared by file name with every table row, and only
                        ' rows whose IDW was found are marked for output.
                        For Each sRow As Object In aSelect
                            For Each aRow In _myBomDb.Rows
                                If sRow(EBomDb.FileName) = aRow(EBomDb.FileName) Then
                                    If CBool(aRow(EBomDb.HasIdw)) Then aRow(EBomDb.Auswahl) = True
                                End If
                            Next

                        Next

                    Catch ex As Exception
                        ErrorCommon.Checkerror(ex)
                    End Try

                Case 2
                    ' Auswahl-Formular wird angezeigt ....

                    Dim dlgSelectBom = New frm_Select_Bom
                    ' The dialog edits the table it is given and hands it back; Cancel ends
                    ' Prt_Komplett before any output, which is why the cover sheet flag is read
                    ' only after OK.
                    dlgSelectBom._myBomDb = _myBomDb
                    dlgSelectBom.ShowDialog()
                    If dlgSelectBom.DialogResult = DialogResult.Cancel Then Exit Sub
                    _myBomDb = dlgSelectBom._myBomDb
                    lDeckBlatt = dlgSelectBom.cb_MitDeckBlatt.Checked

            End Select



            PrintPdf(_myCfg, "", "", True, EBomModus.Iam, Nothing)

            myInvTools.SendToInfoWnd("Einstellungen :")
            myInvTools.SendToInfoWnd("Konfiguration .........:" & _myCfg.FullXmlFileName)
            myInvTools.SendToInfoWnd("Dateivorlage für ...")
            myInvTools.SendToInfoWnd("das Deckblatt..........: " & _myCfg.Pdf.PdfHeadNameIDW)
            myInvTools.SendToInfoWnd("die Einzelteil IDW.....: " & _myCfg.Pdf.PdfRowNameIDW)
            myInvTools.SendToInfoWnd("die Einzelteil IPT/IAM.: " & _myCfg.Pdf.PdfRowNameIAM)
            myInvTools.SendToInfoWnd("----")

            Dim oDoc As Inventor.AssemblyDocument

            ' In assembly mode the header sheet is the drawing of the assembly itself and is
            ' closed after output; modes 0 and 1 always include it, mode 2 only when the dialog's
            ' cover sheet box was ticked.
            If _bomModus = EBomModus.Iam Then

                ' Stückliste oDoc als IAM Document
                oDoc = CType(_oApp.ActiveDocument, Inventor.AssemblyDocument)
                ' myEvalFunctions gets the top document's property sets and an empty BOM row for
                ' the header pass; for each row the row's own BOM row and property sets are handed
                ' over before LookForIdws and cleared again after it.
                myEvalFunctions.GetProperty("", oDoc.PropertySets)
                myEvalFunctions.GetBomRow("")

                ' Der erste Durchgang steht für den Header Bogen der Zeichnung !
                ' Oder nur sichtbare Positionen ausdrucken ...


                If nFltMode = 1 Or nFltMode = 0 Then
                    myInvTools.SendToInfoWnd("Erst mal das Deckblatt -> IAM")
                    LookForIdws(oDoc.FullFileName, True, True)
                End If

                If nFltMode = 2 Then
                    ' mit auswahl dem Deckblatt
                    If lDeckBlatt Then
                        myInvTools.SendToInfoWnd("Auswahl mit dem Deckblatt -> IAM")
                        LookForIdws(oDoc.FullFileName, True, True)
                    End If

                End If

            Else

                ' Stückliste oDoc als IDW Document
                Dim oIDWDoc As Inventor.DrawingDocument = CType(_oApp.ActiveDocument, Inventor.DrawingDocument)
                ' In drawing mode the header sheet is the active drawing itself, kept open with
                ' lClose False; filter mode 2 never outputs it here.
                myEvalFunctions.GetProperty("", oIDWDoc.PropertySets)
                myEvalFunctions.GetBomRow("")

                If nFltMode = 1 Or nFltMode = 0 Then
                    myInvTools.SendToInfoWnd("Erst mal das Deckblatt -> IDW")
                    LookForIdws(oIDWDoc.FullFileName, False, True)
                End If

            End If


            _cInfoMsg = "Abarbeiten der Stückliste ..."

            _oApp.StatusBarText = _cInfoMsg
            myInvTools.SendToInfoWnd(_cInfoMsg)
            myInvTools.SendToInfoWnd("----")

            ' Rows are processed in table order, which for an assembly follows the configured sort
            ' column; only rows with both column 6 (IDW found) and column 0 (marked) True are
            ' output.
            For Each aRow As DataRow In _myBomDb.Rows

                ' Nur die sichtbaren Positionen holen ...
                If aRow(6) <> True Then Continue For
                If aRow(0) <> True Then Continue For

                Dim cFileName As String

                myInvTools.SendToInfoWnd("Pos. Nr : " & aRow(8).ToString & " - " & Path.GetFileName(aRow(3).ToString))
                myInvTools.SendToInfoWnd("-  ")

                ' For an assembly, SuchPropertySet looks up the BOMRow and property sets of this
                ' position by file name in the same view, so myEvalFunctions can evaluate them for
                ' this row's stamp and target name.
                If _bomModus = EBomModus.Iam Then
                    cFileName = aRow(3).ToString()
                    _cBomFile = cFileName
                    SuchPropertySet(cModus)
                    myEvalFunctions.GetBomRow("", _bomRow, _bomProp)
                End If

                If _bomModus = EBomModus.Idw Then
                    cFileName = aRow(3).ToString()
                    ' For a drawing, the matching visible parts list row is looked up by file name
                    ' and passed on instead.
                    SetRowValue(cFileName)
                End If

                ' Row drawings are closed after output (lClose True) and use the row stamp.
                LookForIdws(aRow(3).ToString(), True)

                If _bomModus = EBomModus.Iam Then
                    myEvalFunctions.GetBomRow("")
                End If


            Next

            myEvalFunctions.GetProperty("")

            ' Opens Explorer with the last header file selected; only copy mode writes such a
            ' file, and an empty name means none was written.
            If _lOpenFolder Then
                If _cPdfSet = "kopieren nach ..." Then
                    If _cDeckBlattName.Length > 0 Then
                        Process.Start("explorer.exe", "/select," & _cDeckBlattName)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorCommon.Checkerror(ex)
        End Try

    End Sub

    ''' <summary>
    '''     Stückliste und PDF Dateinamen synchronisieren
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRowValue(cFilename As String)
        ' Walks the first parts list of the active sheet and passes the first visible row whose
        ' first referenced file matches cFilename, ignoring case, to myEvalFunctions; with no
        ' match nothing is passed.
        Dim oIDWDoc As Inventor.DrawingDocument = CType(_oApp.ActiveDocument, Inventor.DrawingDocument)
        Dim oSheet As Inventor.Sheet = oIDWDoc.ActiveSheet
        Dim oPartList As Inventor.PartsList = oSheet.PartsLists(1)

        Try

            For Each aRow As Inventor.PartsListRow In oPartList.PartsListRows

                If aRow.Visible Then
                    If cFilename.ToLower = aRow.ReferencedFiles(1).FullFileName.ToLower Then
                        myEvalFunctions.GetBomRow("", aRow)
                        Exit For
                    End If
                End If

            Next
        Catch ex As Exception
            ErrorCommon.Checkerror(ex)
        End Try


    End Sub

    ''' <summary>
    '''     Wo ist die Zeichnung, ggf öffnen
    '''     mach die Arbeit mit einer ggf geöffneten Zeichnung
    '''     exportieren und danach schliesen falls lClose gewünscht wird
    ''' </summary>
    ''' <param name="cFileName"></param>
    Private Sub LookForIdws(cFileName As String, lClose As Boolean, Optional lKopfBlatt As Boolean = False)

        Dim cStamp As String
        Dim myLog As New ClsLog("LookForIdws : " & Path.GetFileName(cFileName))
        ' The extension only separates models from other files: IPT, IAM and IPN all become "IXX",
        ' the one value that allows the STEP export below.
        Dim cBauteilFileExt As String = Path.GetExtension(cFileName).Replace(".", "").ToUpper
        Dim cBauteilFileName As String = Path.GetFileNameWithoutExtension(cFileName)
        Dim cBauteilFilePath As String = Path.GetDirectoryName(cFileName) & "\"

        If cBauteilFileExt = "IPT" Or cBauteilFileExt = "IAM" Or cBauteilFileExt = "IPN" Then cBauteilFileExt = "IXX"
        ' The drawing is first looked for beside the model under the same base name, e.g.
        ' C:\W\Welle.ipt gives C:\W\Welle.idw, and otherwise anywhere in the project workspace;
        ' when neither finds it, cIdwFile is Nothing and the method only reports that no drawing
        ' exists.
        Dim cIdwFile As String = cBauteilFilePath & cBauteilFileName & ".idw"
        If Not File.Exists(cIdwFile) Then cIdwFile = SearchIdw(_oApp.FileLocations.Workspace, Path.GetFileName(cIdwFile))
        Dim cXlsFile As String = cBauteilFilePath & cBauteilFileName & ".xls"
        ' Export names are appended to the full drawing path: Welle.idw gives Welle.idw.dxf.zip
        ' and Welle.idw.pdf, while the STEP zip sits next to the model as Welle.ipt.stp.zip.
        Dim cDxfFile As String = cIdwFile & ".dxf.zip"
        Dim cPDFFile As String = cIdwFile & ".pdf"
        Dim cSTPFile As String = cFileName & ".stp.zip"

        ' The header sheet uses the header stamp and the header name template; all other calls use
        ' the row stamp.
        If lKopfBlatt Then
            cStamp = _cStampKopf
        Else
            cStamp = _cStampZeil
        End If

        myLog.Log("Parameter", "cFileName   ", cFileName)
        myLog.Log("Parameter", "EXT         ", cBauteilFileExt)
        myLog.Log("Parameter", "lClose      ", lClose.ToString)
        myLog.Log("Parameter", "lKopfBlatt    ", lKopfBlatt.ToString)
        myLog.Log("Parameter", "_cStampKopf    ", _cStampKopf)
        myLog.Log("Parameter", "_cStampZeil    ", _cStampZeil)

        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++

        ' Hat das Teil dateien in der Werkstatt ?
        If File.Exists(cIdwFile) Then

            ' IDW wurde gefunden ...
            ' Weiter geht es ...

            myInvTools.SendToInfoWnd("Dateistatus ...")
            myInvTools.SendToInfoWnd("IDW : " & File.GetLastWriteTime(cIdwFile) & " - " & cIdwFile)

            ' Exports the PDF only when it is missing or not newer than the drawing. Example: IDW
            ' saved at 10:05 and PDF at 09:30 gives a new export; a PDF from 10:10 is reused as it
            ' is.
            If Not File.Exists(cPDFFile) Or File.GetLastWriteTime(cIdwFile) >= File.GetLastWriteTime(cPDFFile) Then

                If File.Exists(cPDFFile) Then
                    myInvTools.SendToInfoWnd("PDF = " & File.GetLastWriteTime(cPDFFile) & " - " & cPDFFile)
                Else
                    myInvTools.SendToInfoWnd("PDF =  - fehlt  - " & cPDFFile)
                End If

                Dim cINI_PDF As String = _myCfg.Inv.PdfIni
                ' lClose decides whether the drawing is closed again after export; the header pass
                ' of a drawing-mode run passes False because that drawing is the user's active
                ' document.
                Dim oDoc As Inventor.Document = _oApp.Documents.Open(cIdwFile, True)
                Dim myExp As New myInvExpCls(oDoc)
                myLog.LogFile("DxfMode", "cIDWFileName", cIdwFile)
                myLog.LogFile("DxfMode", "cPDFFileName", cPDFFile)
                myLog.LogFile("DxfMode", "INI_PDF ", cINI_PDF)

                myExp.ParameterFile = cINI_PDF
                myExp.Format = myInvExpCls.ExportFormat.PDF
                myExp.ExportFileName = cPDFFile
                ' The PDF is written unzipped because it is stamped, printed or copied directly;
                ' the DXF, XLS and STEP exports are zipped.
                myExp.Zippen = False
                myExp.PublishFile()
                myExp.Close()
                If lClose Then oDoc.Close(SkipSave:=True)

            End If

            myInvTools.SendToInfoWnd("PDF : " & File.GetLastWriteTime(cPDFFile) & " - " & cPDFFile)

            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Dxf bearbeitung ....

            If _lDxfMode Then

                myLog.Log("DxfMode", "DxfMode", "True")
                myLog.LogFile("DxfMode", "cDXFFileName", cDxfFile)

                ' Same freshness rule as for the PDF, measured against the drawing's write time.
                If Not File.Exists(cDxfFile) Or File.GetLastWriteTime(cIdwFile) >= File.GetLastWriteTime(cDxfFile) Then

                    If File.Exists(cDxfFile) Then
                        myInvTools.SendToInfoWnd("DXF = " & File.GetLastWriteTime(cDxfFile).ToString & " - " & cDxfFile)
                    Else
                        myInvTools.SendToInfoWnd("DXF =  - fehlt  - " & cDxfFile)
                    End If

                    Dim oDoc As Inventor.Document = _oApp.Documents.Open(cIdwFile, True)
                    Dim myExp As New myInvExpCls(oDoc)
                    Dim cINI_SPD As String = _myCfg.Inv.DxfIni

                    myLog.LogFile("DxfMode", "cIDWFileName", cIdwFile)
                    myLog.LogFile("DxfMode", "cDXFFileName", cDxfFile)
                    myLog.LogFile("DxfMode", "INI_SPD_DXF", cINI_SPD)

                    myExp.ParameterFile = cINI_SPD
                    myExp.Format = myInvExpCls.ExportFormat.DXF
                    myExp.ExportFileName = cDxfFile
                    myExp.Zippen = True
                    myExp.PublishFile()
                    myExp.Close()

                    If lClose Then oDoc.Close(SkipSave:=True)

                End If

                myInvTools.SendToInfoWnd("DXF : " & File.GetLastWriteTime(cDxfFile).ToString & " - " & cDxfFile)

            End If
            ' ++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' XLS bearbeitung ....

            If _lXlsCopy And lKopfBlatt Then
                ' XLS is exported for the header sheet only, and is compared with the drawing's
                ' write time like the PDF.
                myLog.Log("XlsMode", "XlsMode", "True")
                myLog.Log("XlsMode", "cXLSFileName", cXlsFile)

                If Not File.Exists(cXlsFile) Or File.GetLastWriteTime(cIdwFile) >= File.GetLastWriteTime(cXlsFile) Then

                    If File.Exists(cXlsFile) Then
                        myInvTools.SendToInfoWnd("XLS = " & File.GetLastWriteTime(cXlsFile).ToString & " - " & cXlsFile)
                    Else
                        myInvTools.SendToInfoWnd("XLS =  - fehlt  - " & cXlsFile)
                    End If

                    myLog.LogFile("XLSMode", "IDW Datei", cIdwFile)
                    myLog.LogFile("XLSMode", "XLS Datei", cXlsFile)

                    Dim oDoc As Inventor.Document = _oApp.Documents.Open(cIdwFile, True)
                    Dim myExp As New myInvExpCls(oDoc)

                    myExp.Format = myInvExpCls.ExportFormat.XLS
                    myExp.ExportFileName = cXlsFile
                    myExp.Zippen = True
                    myExp.PublishFile()
                    myExp.Close()

                    If lClose Then oDoc.Close(SkipSave:=True)
                End If

                myInvTools.SendToInfoWnd("XLS : " & File.GetLastWriteTime(cXlsFile).ToString & " - " & cXlsFile)

            End If


            ' ************************************************************
            ' Stp bearbeitung ....

            If Not lKopfBlatt And _lStpMode And cBauteilFileExt = "IXX" Then
                myLog.Log("StpMode", "StpMode", "True")
                myLog.Log("StpMode", "cSTPFileName", cSTPFile)

                ' The STEP file is compared with the model's own write time, not the drawing's,
                ' and the model is closed after export whatever lClose says.
                If Not File.Exists(cSTPFile) Or File.GetLastWriteTime(cFileName) >= File.GetLastWriteTime(cSTPFile) Then

                    If File.Exists(cSTPFile) Then
                        myInvTools.SendToInfoWnd("STP = " & File.GetLastWriteTime(cSTPFile).ToString & " - " & cSTPFile)
                    Else
                        myInvTools.SendToInfoWnd("STP =  - fehlt  - " & cSTPFile)
                    End If

                    Dim cINI_SPD As String = _myCfg.Inv.StpIni

                    myLog.LogFile("STPMode", "cFileName", cFileName)
                    myLog.LogFile("STPMode", "cSTPFileName", cSTPFile)
                    myLog.LogFile("STPMode", "INI_SPD_STP", cINI_SPD)

                    Dim oclsDoc As Inventor.Document = _oApp.Documents.Open(cFileName, True)
                    Dim myExp As New myInvExpCls(oclsDoc)

                    myExp.ParameterFile = cINI_SPD
                    myExp.Format = myInvExpCls.ExportFormat.STP
                    myExp.ExportFileName = cSTPFile
                    myExp.Zippen = True
                    myExp.PublishFile()
                    oclsDoc.Close(SkipSave:=True)

                    ' Appends the exporter's log to this call's log.
                    myLog.Append = myExp.Log

                End If

                myInvTools.SendToInfoWnd("STP : " & File.GetLastWriteTime(cSTPFile).ToString & " - " & cSTPFile)

            End If
            ' ************************************************************

            myInvTools.SendToInfoWnd("----")

            ' Without a stamp the exported PDF itself is copied or printed; with a stamp a
            ' temporary copy is stamped, so the PDF beside the drawing stays unstamped and keeps
            ' its write time for the freshness test above.
            If cStamp = "keiner" Then
                If _cPdfSet = "kopieren nach ..." Then

                    ' Quelldatei in PDF lib, Zif ist Zielfilename ....
                    Dim cFileZiel = CopyFileName(lKopfBlatt, _bomModus, myLog)
                    If lKopfBlatt Then _cDeckBlattName = cFileZiel

                    CopyPdf(cPDFFile, cFileZiel, myLog)

                    If _lDxfMode Then CopyDXF(cDxfFile, cFileZiel, myLog)

                    If _lXlsCopy And lKopfBlatt Then CopyXls(cXlsFile, cFileZiel, myLog)

                    If Not lKopfBlatt And _lStpMode And cBauteilFileExt = "IXX" Then
                        CopySTP(cSTPFile, cFileZiel, myLog)
                    End If

                Else
                    ' Not lClose is passed as PrintPdf's lKopfBlatt argument, which PrintPdf only
                    ' writes to its log.
                    PrintPdf(_myCfg, cPDFFile, _cPdfSet, Not lClose, _bomModus, myLog)
                End If
                myInvTools.SendToInfoWnd("----")

            Else
                ' Create a Tempfilename ....

                Dim cTempTmpFile As String = IO.Path.GetTempFileName()
                ' Replace Extension ... (only the extension: the temp folder's path keeps its case)
                Dim cTempPdfFile As String = Path.ChangeExtension(cTempTmpFile, ".PDF")

                ' Copy File to TEMP ...
                File.Copy(cPDFFile, cTempPdfFile)
                ' Stampel class PDF Datein und Join PDF
                StampFile(cTempPdfFile, _myCfg, cStamp, myLog)

                ' Page sizes the stamp table does not cover show up in the JOBTXT message at the
                ' end, not here.
                myInvTools.SendToInfoWnd("Stempel : " & cStamp)

                If _cPdfSet = "kopieren nach ..." Then

                    ' Quelldatei in Temp, Zif ist Zielfilename ....
                    Dim cFileZiel = CopyFileName(lKopfBlatt, _bomModus, myLog)
                    If lKopfBlatt Then _cDeckBlattName = cFileZiel

                    CopyPdf(cTempPdfFile, cFileZiel, myLog)

                    If _lDxfMode Then CopyDXF(cDxfFile, cFileZiel, myLog)

                    If _lXlsCopy And lKopfBlatt Then CopyXls(cXlsFile, cFileZiel, myLog)

                    If Not lKopfBlatt And _lStpMode And cBauteilFileExt = "IXX" Then
                        CopySTP(cSTPFile, cFileZiel, myLog)
                    End If

                Else
                    ' Print copy Command to Printer
                    PrintPdf(_myCfg, cTempPdfFile, _cPdfSet, Not lClose, _bomModus, myLog)

                End If

                ' Delete work Temp File ....
                Try
                    ' Removes the stamped copy and the empty file GetTempFileName made. A failure
                    ' here is reported but does not stop the run.
                    File.Delete(cTempPdfFile)
                    File.Delete(cTempTmpFile)
                Catch ex As Exception
                    ErrorCommon.Checkerror(ex)
                End Try

                myInvTools.SendToInfoWnd("----")

            End If

        Else
            ' Reached when neither the model's folder nor the workspace holds the drawing; nothing
            ' is exported, printed or copied for this position.
            myInvTools.SendToInfoWnd("IDW : " & cIdwFile & "es liegt keine Zeichnung vor ...")
        End If

        myInvTools.SendToInfoWnd("====")
        myLog.WriteLog(SiAuto.Main, Nothing)
    End Sub

    ''' <summary>
    ''' Fills column 6 of the BOM table, which decides whether Prt_Komplett outputs a row at all; a
    ''' drawing beside the model or anywhere in the workspace counts.
    ''' </summary>
    Private Function CheckForIdws(cFileName As String) As Boolean

        ' Whatever the model's extension, the drawing of the same name is looked for, so a
        ' presentation or any other file is not taken for its own drawing. Example:
        ' C:\W\Welle.ipt gives C:\W\Welle.IDW, which File.Exists finds because Windows paths ignore
        ' case.
        Dim cIdwFile As String = Path.ChangeExtension(cFileName, ".IDW")

        ' The workspace walk runs only when the drawing is not beside the model, but then again
        ' for every such row.
        If Not File.Exists(cIdwFile) Then
            cIdwFile = SearchIdw(_oApp.FileLocations.Workspace, Path.GetFileName(cIdwFile))
            Return File.Exists(cIdwFile)
        End If

        Return True

    End Function

    ''' <summary>
    '''     XLS oder DXF Datei suchen ....
    ''' </summary>
    ''' <param name="cPath"></param>
    ''' <remarks></remarks>
    Private Function SearchIdw(cPath As String, cIdw As String) As String

        ' Collects every .idw under cPath on each call and returns the first whose file name
        ' equals cIdw ignoring case, or Nothing; with several drawings of that name, the first in
        ' walk order wins.
        Dim lstfilesname As New List(Of String)
        GetAllIdwInWorkSpace(cPath, lstfilesname)

        Dim q = From cIdw0 In lstfilesname Where (Path.GetFileName(cIdw0).ToLower = cIdw.ToLower)
        Dim str As String = q.ElementAtOrDefault(0)
        Return str

    End Function

    ''' <summary>
    '''     Get All existing Idw Files
    ''' </summary>
    ''' <param name="strpath"></param>
    ''' <param name="lstfiles"></param>
    ''' <remarks></remarks>
    Private Sub GetAllIdwInWorkSpace(strpath As String, ByRef lstfiles As List(Of String))
        ' A folder that cannot be read ends the scan of that folder and its subfolders without a
        ' message; files already collected stay in the list.
        Try
            Dim aFiles() As String
            ' Files of a folder are added before its subfolders are entered, so the walk is
            ' depth-first in the order Directory.GetDirectories returns.
            aFiles = Directory.GetFiles(strpath, "*.idw", SearchOption.TopDirectoryOnly)
            lstfiles.AddRange(aFiles)

            Dim arrsubfolder() As String
            arrsubfolder = Directory.GetDirectories(strpath, "*.*", SearchOption.TopDirectoryOnly)

            For Each strfolder As String In arrsubfolder
                ' Any folder whose full path contains "oldversions" in any case is skipped
                ' together with all its subfolders.
                If strfolder.ToLower.Contains("oldversions") Then Continue For
                GetAllIdwInWorkSpace(strfolder, lstfiles)
            Next

        Catch Ex As UnauthorizedAccessException
            'Got exception when Access denied to some of the files in the folder tree.
        Catch ex As Exception
            'Got exception when Access denied to some Folders in folder tree.
        End Try
    End Sub

    ''' <summary>
    '''     Erstellt eine DataBank die dann die Systematik gibt ...
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BuildBomDb(Optional cArt As String = "")
        ' Erstelle Kolonnen für die Tabelle.

        myInvTools.SendToInfoWnd("Stückliste lesen ...")

        Try

            ' A new table on every call; the column order here fixes the indices used elsewhere: 0
            ' print flag, 3 file name, 4 type, 5 structure, 6 IDW found, 8 item number, 9
            ' quantity, and extra columns from 10 on.
            _myBomDb = New DataTable("BOM")

            _myBomDb.Columns.Add(New DataColumn("drucken", GetType(Boolean)))
            _myBomDb.Columns.Add(New DataColumn("AIMKEY"))
            _myBomDb.Columns.Add(New DataColumn("VAULTID"))
            _myBomDb.Columns.Add(New DataColumn("InvFileName"))
            _myBomDb.Columns.Add(New DataColumn("Type"))
            _myBomDb.Columns.Add(New DataColumn("Stl.Art"))
            _myBomDb.Columns.Add(New DataColumn("Idw ?"))
            _myBomDb.Columns.Add(New DataColumn("Dxf ?"))
            _myBomDb.Columns.Add(New DataColumn("Pos."))
            _myBomDb.Columns.Add(New DataColumn("Anz."))

            If _bomModus = EBomModus.Iam Then

                ' PDF_COL lists the extra columns for an assembly: each entry names a property
                ' set, a property and the display name used as column title.
                Dim aCols As ArrayList = _myCfg.ReadXmlArray("PDF_COL")

                ' Stückliste ists eine iam Datei
                Dim oDoc As Inventor.AssemblyDocument = CType(_oApp.ActiveDocument, Inventor.AssemblyDocument)

                ' Zusammenbau Stückliste ...
                Dim bom As Inventor.BOM = oDoc.ComponentDefinition.BOM

                ' UnBenannt Setzen
                Dim bomView As Inventor.BOMView

                Try
                    ' An unknown view name throws; the message is shown and Throw hands the error
                    ' to the outer Catch, leaving a table with only the fixed columns and no rows.
                    bomView = bom.BOMViews(cArt)

                Catch ex As Exception
                    MessageBox.Show("Stückliste kann nicht aktiviert werden !" & vbNewLine & vbNewLine &
                                    "Modus " & cArt & vbNewLine & vbNewLine &
                                    "Bitte Detailgenauigkeit auf Hauptansicht setzen und Stückliste manuel aktivieren!",
                                    "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Throw
                End Try


                ' One column per PDF_COL entry, titled with its display name, in the same order
                ' AddNewIamRowBom fills them.
                For Each aProp In aCols
                    _myBomDb.Columns.Add(New DataColumn(aProp(EProps.DisplayName)))
                Next


                ' Call the recursive function to traverse the BOM.
                RekursivBom(bomView.BOMRows, aCols)

                Try
                    Dim aSort As ArrayList = _myCfg.ReadXmlArray("PDF_SORT")
                    Dim dDat As DataView = _myBomDb.DefaultView
                    ' Sorts by the first PDF_SORT entry's display name, which must also be a
                    ' column title, and ToTable replaces _myBomDb with the sorted copy; a failing
                    ' sort is reported and keeps the unsorted table.
                    dDat.Sort = aSort(0)(EProps.DisplayName).ToString()
                    _myBomDb = dDat.ToTable("BOMS")
                Catch Ex As Exception
                    ErrorCommon.Checkerror(Ex)
                End Try

            Else

                ' Stückliste ists eine idw Datei
                Dim oDoc As Inventor.DrawingDocument = CType(_oApp.ActiveDocument, Inventor.DrawingDocument)

                ' ActiceSheet prüfen ...
                Dim acSheet = oDoc.ActiveSheet

                ' Stückliste
                Dim oPrtList As Inventor.PartsList = acSheet.PartsLists(1)

                ' Prüfe die Stückliste der Ablage erstellen !

                For Each oCol As Inventor.PartsListColumn In oPrtList.PartsListColumns
                    ' Parts list titles become columns with dots turned into underscores, so a
                    ' title like "Pos." does not clash with the fixed "Pos." column and can be
                    ' named in the filter expression.
                    _myBomDb.Columns.Add(New DataColumn(oCol.Title.Replace(".", "_")))
                Next

                ' für die traceline ....
                _nStart = 1
                _nMax = oPrtList.PartsListRows.Count

                ' Idw Datei soll bearbeitet werden
                For Each oRow As Inventor.PartsListRow In oPrtList.PartsListRows

                    ' Only visible parts list rows are added, but the counter counts every row, so
                    ' the progress lines show positions within the whole list.
                    If oRow.Visible Then AddNewIdwRowBom(_myBomDb, oRow)
                    _nStart += 1
                Next

            End If

        Catch ex As Exception
            ErrorCommon.Checkerror(ex)
            myInvTools.SendToInfoWnd("Fehler " & ex.Message)
        End Try

        myInvTools.SendToInfoWnd("Stückliste gelesen ...")
        myInvTools.SendToInfoWnd("")
    End Sub


    ''' <summary>
    ''' Adds each row of the given BOM level with normal, purchased or inseparable structure; rows
    ''' of any other structure are left out together with their children, since recursion into
    ''' children happens inside AddNewIamRowBom.
    ''' </summary>
    Private Sub RekursivBom(oChild As Object, aData As ArrayList)
        For Each bomRow As Inventor.BOMRow In oChild
            Try
                If bomRow.ComponentDefinitions.Item(1).BOMStructure = Inventor.BOMStructureEnum.kNormalBOMStructure Or
                   bomRow.ComponentDefinitions.Item(1).BOMStructure = Inventor.BOMStructureEnum.kPurchasedBOMStructure _
                   Or
                   bomRow.ComponentDefinitions.Item(1).BOMStructure =
                   Inventor.BOMStructureEnum.kInseparableBOMStructure Then
                    AddNewIamRowBom(_myBomDb, bomRow, aData)
                End If
                _nStart += 1
            Catch ex As Exception
                ' A row whose ComponentDefinitions cannot be read, for example because its
                ' referenced file is missing, is reported with the counter and skipped; the
                ' counter does not advance for it.
                myInvTools.SendToInfoWnd(_nStart.ToString & " - " & _nMax.ToString & " - Dateireferenz fehlt !")
            End Try

        Next


    End Sub


    Private Sub AddNewIamRowBom(dat As DataTable, oRow As Inventor.BOMRow, aData As ArrayList)
        ' The row is created from _myBomDb, which is the table passed as dat in every call of this
        ' class.
        Dim mydr As DataRow = _myBomDb.NewRow

        ' Row to work with...
        Dim oRowRow As Inventor.BOMRow = oRow

        ' Beurteilen der Stücklisten Art
        Dim oCMPDe As Inventor.ComponentDefinition = oRowRow.ComponentDefinitions.Item(1)
        Dim oDoc As Inventor.Document = oCMPDe.Document
        ' Virtual components skip the child recursion but still get a row.
        If TypeOf oCMPDe Is Inventor.VirtualComponentDefinition Then GoTo n_a

        ' Child rows 
        If Not IsNothing(oRowRow.ChildRows) Then _
            RekursivBom(oRowRow.ChildRows, aData)

' Children were added before this point, so a sub-assembly's parts enter the table before the
' sub-assembly itself, and the duplicate test at the end keeps the first occurrence of each file.
n_a:

        ' Column 0 starts False; Prt_Komplett's filter step decides which rows are printed.
        mydr.Item(0) = False
        ' Column 6 decides later whether the position is output at all.
        mydr.Item(6) = CheckForIdws(oDoc.FullFileName)
        mydr.Item(7) = 0
        mydr.Item(2) = "..."
        mydr.Item(3) = oDoc.FullFileName
        myInvTools.SendToInfoWnd(_nStart.ToString & " - " & _nMax.ToString & " - " & oDoc.FullFileName)


        ' Type shows IAM or IPT; any other document type stays "XXX".
        Dim cArt As String = "XXX"
        If oDoc.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then cArt = "IAM"
        If oDoc.DocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then cArt = "IPT"
        mydr.Item(4) = cArt

        Dim cStArt As String = "XXX"
        If oRowRow.ComponentDefinitions.Item(1).BOMStructure = Inventor.BOMStructureEnum.kNormalBOMStructure Then cStArt = "Normal"
        If oRowRow.ComponentDefinitions.Item(1).BOMStructure = Inventor.BOMStructureEnum.kPurchasedBOMStructure Then cStArt = "Gekauft"
        If oRowRow.ComponentDefinitions.Item(1).BOMStructure = Inventor.BOMStructureEnum.kInseparableBOMStructure Then cStArt = "Unteilbar"
        mydr.Item(5) = cStArt

        ' Item number and quantity come from the first BOM row seen for the file; later rows of
        ' the same file are dropped below, so their quantities are not added.
        mydr.Item(8) = oRowRow.ItemNumber
        mydr.Item(9) = oRowRow.ItemQuantity

        ' Configured properties fill columns 10 onward in PDF_COL order, matching the columns
        ' added in BuildBomDb. A property that cannot be read stores "Prop. unbekannt : " plus its
        ' display name instead of failing the row.
        Dim nCol As Integer = 1
        For Each aProp In aData
            Try
                mydr.Item(nCol + 9) = oDoc.PropertySets.Item(aProp(EProps.InternalName)).Item(aProp(EProps.Name)).Value
            Catch ex As Exception
                mydr.Item(nCol + 9) = "Prop. unbekannt : " + aProp(EProps.DisplayName)
            End Try
            nCol += 1
        Next

        ' Skips files already in the table; quotes in the path are doubled for the filter, e.g.
        ' D:\St'37\A.ipt is searched as 'D:\St''37\A.ipt'.
        Dim datR = dat.Select("InvFileName = '" & oDoc.FullFileName.Replace("'", "''") & "'")
        If datR.Count = 0 Then
            dat.Rows.Add(mydr)
        End If


    End Sub


    Private Sub AddNewIdwRowBom(dat As DataTable, oRow As Inventor.PartsListRow)

        Dim oRowRow As Inventor.PartsListRow = oRow

        ' Only the first referenced file of the parts list row is used as the row's file.
        Dim cFileName As String = oRowRow.ReferencedFiles(1).FullFileName
        Dim myDr As DataRow = _myBomDb.NewRow()
        Dim cTyp As String = "XXX"

        ' Plan ???
        myDr.Item(0) = False
        myDr.Item(6) = CheckForIdws(cFileName)
        myDr.Item(7) = 0

        ' This path also marks presentations as IPN; LookForIdws treats IPT, IAM and IPN alike.
        If oRowRow.ReferencedFiles(1).DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then cTyp = "IAM"
        If oRowRow.ReferencedFiles(1).DocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then cTyp = "IPT"
        If oRowRow.ReferencedFiles(1).DocumentType = Inventor.DocumentTypeEnum.kPresentationDocumentObject Then cTyp = "IPN"

        myDr.Item(4) = cTyp
        myDr.Item(5) = "..."
        myDr.Item(2) = "..."
        myDr.Item(3) = cFileName
        myInvTools.SendToInfoWnd(_nStart.ToString & " - " & _nMax.ToString & " - " & cFileName)

        ' Cell n of the parts list row goes to column n+9, so the first parts list column lands in
        ' column 10, matching the columns BuildBomDb added in parts list order.
        For nCounter As Integer = 1 To oRowRow.Count
            myDr.Item(nCounter + 9) = oRowRow.Item(nCounter).Value
        Next

        ' Unlike the assembly path there is no duplicate test here: each visible row becomes a
        ' table row.
        dat.Rows.Add(myDr)

    End Sub


    ''' <summary>
    ''' Finds the BOMRow of _cBomFile in the named view of the active assembly and leaves it in
    ''' _bomRow and _bomProp; if no row matches, both keep the values of the previous search.
    ''' </summary>
    Private Sub SuchPropertySet(cModus As String)

        Dim oAssDoc As Inventor.AssemblyDocument = CType(_oApp.ActiveDocument, Inventor.AssemblyDocument)

        Dim oBOMDoc As Inventor.AssemblyComponentDefinition = oAssDoc.ComponentDefinition
        Dim oBOM As Inventor.BOM = oBOMDoc.BOM

        Dim bomView As Inventor.BOMView = oBOM.BOMViews(cModus)

        ' Must be reset before each search, otherwise the loop would stop after the first row.
        _lBreak = False
        RekursivSearch(bomView.BOMRows)

    End Sub

    ''' <summary>
    ''' Same structure filter as RekursivBom, with exceptions from unreadable rows swallowed.
    ''' _lBreak is checked after every row, so once a match is found each level of the recursion
    ''' stops.
    ''' </summary>
    Private Sub RekursivSearch(oChild As Inventor.BOMRowsEnumerator)

        For Each bomRow As Inventor.BOMRow In oChild
            Try
                If bomRow.ComponentDefinitions.Item(1).BOMStructure = Inventor.BOMStructureEnum.kNormalBOMStructure Or
                   bomRow.ComponentDefinitions.Item(1).BOMStructure =
                   Inventor.BOMStructureEnum.kPurchasedBOMStructure Or
                   bomRow.ComponentDefinitions.Item(1).BOMStructure =
                   Inventor.BOMStructureEnum.kInseparableBOMStructure Then
                    NextIamRowBom(bomRow)
                End If
            Catch ex As Exception
            End Try

            If _lBreak Then Exit For

        Next

    End Sub

    ''' <summary>
    ''' Searches children before testing the row itself; the match compares full file names exactly,
    ''' which holds because _cBomFile came from the same FullFileName property.
    ''' </summary>
    Private Sub NextIamRowBom(oRow As Inventor.BOMRow)

        'Row to work with...
        Dim oRowRow As Inventor.BOMRow = oRow

        ' Beurteilen der Stücklisten Art
        Dim oCMPDe As Inventor.ComponentDefinition = oRowRow.ComponentDefinitions.Item(1)
        If TypeOf oCMPDe Is Inventor.VirtualComponentDefinition Then GoTo n_a

        ' Child rows 
        If oRowRow.ChildRows IsNot Nothing Then RekursivSearch(oRowRow.ChildRows)

n_a:
        If oCMPDe.Document.Fullfilename = _cBomFile Then
            _lBreak = True
            _bomRow = oRowRow
            _bomProp = oCMPDe.Document.PropertySets
        End If

    End Sub

#End Region



#Region "Umrechnung"

    ''' <summary>
    '''     pt2mm
    ''' </summary>
    ''' <param name="nValue"></param>
    ''' <returns></returns>
    Public Shared Function pt2mm(nValue As Long) As Long
        ' 1 pt is 1/72 inch, about 0.3527 mm. Example: 595 pt * 0.3527 = 209.86, returned as Long
        ' 210; the implicit Double-to-Long conversion rounds to nearest, ties to even.
        Return nValue * 0.3527
    End Function

    Public Shared Function pt2mm(nValue As Integer) As Integer
        ' CInt rounds to nearest: 842 * 0.3527 = 296.97 gives 297.
        Return (CInt(nValue * 0.3527))
    End Function

    Public Shared Function pt2mm(nValue As Double) As Double
        Return nValue * 0.3527
    End Function

    ''' <summary>
    '''     mm2Pt
    ''' </summary>
    ''' <param name="nValue"></param>
    ''' <returns></returns>
    Public Shared Function Mm2Pt(nValue As Long) As Long
        ' Inverse conversion: 10 mm / 0.3527 = 28.35, returned as 28.
        Return nValue / 0.3527
    End Function

    Public Shared Function Mm2Pt(nValue As Integer) As Integer
        Return CInt(nValue / 0.3527)
    End Function

    Public Shared Function Mm2Pt(nValue As Double) As Double
        Return nValue / 0.3527
    End Function

#End Region

#Region "Ersatz Funktionen"

    ''' <summary>
    '''     Stempelbefehle auswerten ....
    ''' </summary>
    ''' <param name="myPdfTool"></param>
    ''' <param name="cCommand"></param>
    ''' <param name="cX"></param>
    ''' <param name="cY"></param>
    Public Shared Sub Interpreter(ByRef myPdfTool As PDFLibrary_12, cCommand As String, cX As String, cY As String,
                                  ByRef myLog As ClsLog)
        ' Runs one stamp command line such as DrawText(5,10,VALUE01) on the selected page. Numeric
        ' arguments are read by position; for text commands the last argument runs from the text's
        ' comma to the last ')' and is evaluated by myEvaluator, whose VALUE requests
        ' InvEval_GetVariable answers. Drawing positions are the set's X and Y plus the command's
        ' first two arguments.
        Dim nPos As Integer = 0
        Dim nTo As Integer
        Dim cPara As String = ""
        Dim cWerte As String

        ' Die INI werte für die Berechnung in double wandeln
        Dim cPar1 As String
        Dim cPar2 As String
        Dim nPar3 As String
        Dim nPar4 As String
        Dim nPar5 As String
        Dim nPar6 As String

        Dim fPar1 As Double = 0
        Dim fPar2 As Double = 0
        Dim fPar3 As Double = 0
        Dim fPar4 As Double = 0
        Dim fPar5 As Double = 0
        Dim fPar6 As Double = 0

        ' A new evaluator per command; assigning the shared WithEvents field attaches
        ' InvEval_GetVariable to its GetVariable event.
        myInvEval = New myEvaluator

        ' Lines starting with # are comments, and lines shorter than two characters, such as empty
        ' ones, are ignored.
        If cCommand.StartsWith("#") Then Exit Sub
        If cCommand.Length < 2 Then Exit Sub

        If cCommand.ToUpper.IndexOf("DRAWTEXT", StringComparison.Ordinal) > -1 Or
           cCommand.ToUpper.IndexOf("DRAWROTATEDTEXT", StringComparison.Ordinal) > -1 Or
           cCommand.ToUpper.IndexOf("DRAWBARCODE", StringComparison.Ordinal) > -1 Then

            Try

                If cCommand.ToUpper.IndexOf("DRAWTEXT", StringComparison.Ordinal) > -1 Then
                    ' Springe zum zweiten Komma für den Text
                    nPos = cCommand.IndexOf(",", StringComparison.Ordinal) + 1
                    Dim cText2 = cCommand.Substring(nPos)
                    nPos += cText2.IndexOf(",", StringComparison.Ordinal) + 1
                End If

                If cCommand.ToUpper.IndexOf("DRAWROTATEDTEXT", StringComparison.Ordinal) > -1 Then
                    ' Springe zum dritten Komma für den Text
                    nPos = cCommand.IndexOf(",", StringComparison.Ordinal) + 1
                    Dim cText2 = cCommand.Substring(nPos)
                    nPos += cText2.IndexOf(",", StringComparison.Ordinal) + 1
                    cText2 = cCommand.Substring(nPos)
                    nPos += cText2.IndexOf(",", StringComparison.Ordinal) + 1
                End If

                If cCommand.ToUpper.IndexOf("DRAWBARCODE", StringComparison.Ordinal) > -1 Then
                    ' Springe zum siebten Komma für den Text
                    nPos = cCommand.IndexOf(",", StringComparison.Ordinal) + 1
                    Dim cText2 = cCommand.Substring(nPos)
                    nPos += cText2.IndexOf(",", StringComparison.Ordinal) + 1
                    cText2 = cCommand.Substring(nPos)
                    nPos += cText2.IndexOf(",", StringComparison.Ordinal) + 1
                    cText2 = cCommand.Substring(nPos)
                    nPos += cText2.IndexOf(",", StringComparison.Ordinal) + 1
                    cText2 = cCommand.Substring(nPos)
                    nPos += cText2.IndexOf(",", StringComparison.Ordinal) + 1
                    cText2 = cCommand.Substring(nPos)
                    nPos += cText2.IndexOf(",", StringComparison.Ordinal) + 1
                End If

                ' Suche das letzte ")" in Kommando !
                nTo = cCommand.LastIndexOf(")", StringComparison.Ordinal)
                ' Using the last ')' lets the text itself contain commas and parentheses. A line
                ' without ')' makes Substring throw, and the outer Catch puts the exception
                ' message into cPara, which is then drawn as the text.
                cPara = cCommand.Substring(nPos, nTo - nPos)


                Try
                    myLog.Log("Interpreter", "Text vor Eval .. ", cPara)
                    ' If evaluation fails cPara keeps the unevaluated text, which is drawn as it
                    ' stands after the error is reported.
                    cPara = myInvEval.Eval(cPara).ToString
                    myLog.Log("Interpreter", "Text Nach Eval . ", cPara)
                Catch ex As Exception
                    myLog.Log("Interpreter", "Error", ex.Message)
                    myLog.Log("Interpreter", "Error", ex.StackTrace)
                    If ex.InnerException IsNot Nothing Then
                        myLog.Log("Interpreter", "Error", ex.InnerException.Message)
                        myLog.Log("Interpreter", "Error", ex.InnerException.StackTrace)
                    End If
                    ErrorCommon.Checkerror(ex)
                End Try


            Catch ex As Exception
                cPara = ex.Message
            End Try

        End If


        ' Spaces are removed only now, after the text argument has been taken out.
        cCommand = cCommand.Replace(" ", "")

        ' Kommando isolieren ...
        Dim cCommandOp = cCommand.Split("(")(0)
        cCommandOp = cCommandOp.ToUpper

        ' Suche den Index der nach der Öffnungs Klammer kommt .
        nPos = cCommand.IndexOf("(", StringComparison.Ordinal) + 1
        ' Numeric arguments are read between the first '(' and the first ')'; without parentheses
        ' the whole line is split, and parts that are not numbers leave 0.
        nTo = cCommand.IndexOf(")", StringComparison.Ordinal)

        ' Werte extrahieren 
        If nPos > 0 And nPos < nTo Then
            cWerte = cCommand.Substring(nPos, nTo - nPos)
        Else
            cWerte = cCommand
        End If

        ' anzahl der Kommata abfragen ...
        Try
            ' Each argument is converted on its own, so a missing or non-numeric one, such as the
            ' text part of DRAWTEXT, leaves its value at 0. Dots become commas before CDbl, so
            ' "2.5" reads as 2.5 when the current culture uses a comma as decimal separator.
            cPar1 = cWerte.Split(",")(0)
            fPar1 = CDbl(cPar1.Replace(".", ","))
        Catch
        End Try

        Try
            cPar2 = cWerte.Split(",")(1)
            fPar2 = CDbl(cPar2.Replace(".", ","))
        Catch
        End Try

        Try
            nPar3 = cWerte.Split(",")(2)
            fPar3 = CDbl(nPar3.Replace(".", ","))
        Catch
        End Try

        Try
            nPar4 = cWerte.Split(",")(3)
            fPar4 = CDbl(nPar4.Replace(".", ","))
        Catch
        End Try

        Try
            nPar5 = cWerte.Split(",")(4)
            fPar5 = CDbl(nPar5.Replace(".", ","))
        Catch
        End Try

        Try
            nPar6 = cWerte.Split(",")(5)
            fPar6 = CDbl(nPar6.Replace(".", ","))
        Catch
        End Try

        ' Stamp origin from the set, added to the first two arguments of the drawing commands:
        ' XKoor 20 with DrawText(5,10,...) draws at x = 25.
        Dim fX As Double = CDbl(cX)
        Dim fY As Double = CDbl(cY)

        ' The library's measurement unit setting is switched for the command and set back to 0
        ' after it.
        myPdfTool.SetMeasurementUnits(1)

        Select Case cCommandOp
            Case "SETORIGIN"
                myPdfTool.SetOrigin(CInt(fPar1))
                ' cCommand is rewritten with the values actually used, only for the log line at
                ' the end.
                cCommand = "SETORIGIN (" & fPar1.ToString & " ) "
            Case "SETTEXTSIZE"
                ' Text size is given in millimetres and converted to points: 3.5 mm gives 3.5 /
                ' 0.3527 = 9.92 pt.
                myPdfTool.SetTextSize(Mm2Pt(fPar1))
                cCommand = "SETTEXTSIZE (" & fPar1.ToString & " ) "
            Case "SETTEXTUNDERLINE"
                myPdfTool.SetTextUnderline(CInt(fPar1))
                cCommand = "SETTEXTUNDERLINE (" & fPar1.ToString & " ) "
            Case "SETTRANSPARENCY"
                myPdfTool.SetTransparency(CInt(fPar1))
                cCommand = "SETTRANSPARENCY (" & fPar1.ToString & " ) "
            Case "SETFILLCOLOR"
                myPdfTool.SetFillColor(fPar1, fPar2, fPar3)
                cCommand = "SETFILLCOLOR (" & fPar1.ToString & " , " & fPar2.ToString & " , " & fPar3.ToString & " ) "
            Case "SETTEXTCOLOR"
                myPdfTool.SetTextColor(fPar1, fPar2, fPar3)
                cCommand = "SETTEXTCOLOR (" & fPar1.ToString & " , " & fPar2.ToString & " , " & fPar3.ToString & " ) "
            Case "DRAWBOX"
                ' The box is placed relative to the set origin; the third and fourth arguments are
                ' passed unchanged and the fifth as an Integer.
                myPdfTool.DrawBox(fX + fPar1, fY + fPar2, fPar3, fPar4, CInt(fPar5))
                cCommand = "DRAWBOX (" & (fX + fPar1).ToString & " , " & (fY + fPar2).ToString & " , " & fPar3.ToString &
                           " , " & fPar4.ToString & " , " & fPar5.ToString & " )"

            Case "DRAWTEXT"
                myPdfTool.DrawText(fX + fPar1, fY + fPar2, cPara)
                cCommand = "DRAWTEXT (" & (fX + fPar1).ToString & " , " & (fY + fPar2).ToString & " , """ & cPara &
                           """ )"

            Case "DRAWROTATEDTEXT"
                myPdfTool.DrawRotatedText(fX + fPar1, fY + fPar2, fPar3, cPara)
                cCommand = "DRAWROTATEDTEXT (" & (fX + fPar1).ToString & " , " & (fY + fPar2).ToString & " , " &
                           fPar3.ToString & " , """ & cPara & """ )"
            Case "DRAWBARCODE"
                myPdfTool.DrawBarcode(fX + fPar1, fY + fPar2, fPar3, fPar4, cPara, CInt(fPar5), CInt(fPar6))
                cCommand = "DRAWBARCODE (" & (fX + fPar1).ToString & " , " & (fY + fPar2).ToString & " , " &
                           fPar3.ToString & " , " & fPar4.ToString & " , " & cPara & " , " & fPar5.ToString & " , " &
                           fPar6.ToString & " )"

            Case "NORMALIZEPAGE"
                myPdfTool.NormalizePage(CInt(fPar1))
                cCommand = "NORMALIZEPAGE (" & fPar1.ToString & " )"

            ' Unknown commands are only logged; the page is not changed.
            Case Else
                myLog.Log("Interpreter", "Stempel Befehl unbekannt ! ", cCommand)

        End Select

        myPdfTool.SetMeasurementUnits(0)

        myLog.Log("Interpreter", "Command : ", cCommand)
    End Sub

    ''' <summary>
    '''     Print the PDF !
    ''' </summary>
    ''' <param name="cfg"></param>
    ''' <param name="cPdfFile"></param>
    ''' <remarks></remarks>
    Public Sub PrintPdf(cfg As myCfgCls, cPdfFile As String, cPdfStettings As String, lKopfBlatt As Boolean,
                        copyArt As EBomModus, ByRef myLog As ClsLog)

        ' Prints a PDF page by page, using every settings set of the table cPdfStettings whose
        ' MediaBox text contains the page's size key (the same key as in StampFile). Each matching
        ' set creates its own custom printer and prints just that page, so two matching sets print
        ' it twice; lKopfBlatt and copyArt are only logged.
        Dim cfgPara As ArrayList

        ' An empty file name returns before any logging or reading.
        If cPdfFile.Length = 0 Then Exit Sub

        myLog.Log("PrintPdf", "cPdfFile", cPdfFile)
        myLog.Log("PrintPdf", "cPdfStettings", cPdfStettings)
        myLog.Log("PrintPdf", "lKopfBlatt", lKopfBlatt.ToString)
        myLog.Log("PrintPdf", "copyArt", copyArt.ToString)
        myLog.Log("PrintPdf", "cPCopyArtdfFile", cPdfFile)

        cfgPara = cfg.ReadXmlArray(cPdfStettings)

        Try

            Dim myPdfTool As PDFLibrary_12 = GetPdfLibrary_12()
            Dim lIsSet As Boolean
            Dim pdfCopies As Integer

            ' Schnittstelle zum PDF Drucker 
            Dim cTempPdfCopy = cPdfFile

            myPdfTool.LoadFromFile(cTempPdfCopy)
            myLog.Log("PrintPdf", "Seiten in PDF", myPdfTool.PageCount.ToString)

            Dim iPageCount = myPdfTool.PageCount()
            For ipage As Integer = 1 To iPageCount
                myPdfTool.SelectPage(ipage)
                Dim cMediabox As String = pt2mm(myPdfTool.PageWidth()).ToString("0000") & "_" &
                                          pt2mm(myPdfTool.PageHeight()).ToString("0000")

                ' Über gebe dem Drucker die Einstellungen
                myLog.Log("PrintPdf", "Seite in PDF", ipage.ToString)

                lIsSet = False


                For Each aSetting In cfgPara

                    ' cDbSetNr only labels the log lines of this set.
                    Dim cDbSetNr = aSetting(Pdf.SetNr).ToString
                    cDbSetNr = " - " & cDbSetNr

                    myLog.Log("PrintPdf" & cDbSetNr, "cMediaBox", cMediabox)

                    If aSetting(Pdf.MediaBox).ToString.IndexOf(cMediabox, StringComparison.Ordinal) >= 0 Then
                        lIsSet = True
                        myLog.Log("PrintPdf" & cDbSetNr, "cMediaBox", cMediabox)
                        myLog.Log("PrintPdf" & cDbSetNr, "Set            ", aSetting(0).ToString & " - " & cMediabox)
                        myLog.Log("PrintPdf" & cDbSetNr, "Printer        ", aSetting(Pdf.Printer).ToString)
                        myLog.Log("PrintPdf" & cDbSetNr, "   PDF_SHEET        ", aSetting(Pdf.PDF_SHEET).ToString)
                        myLog.Log("PrintPdf" & cDbSetNr, "   PDF_COLOR        ",
                                  GetValue(Pdf.PDF_COLOR.ToString, aSetting(Pdf.PDF_COLOR).ToString))
                        myLog.Log("PrintPdf" & cDbSetNr, "   PDF_QUALITY      ",
                                  GetValue(Pdf.PDF_QUALITY.ToString, aSetting(Pdf.PDF_QUALITY).ToString))
                        myLog.Log("PrintPdf" & cDbSetNr, "   PDF_ORIANTATION  ",
                                  GetValue(Pdf.PDF_ORIANTATION.ToString, aSetting(Pdf.PDF_ORIANTATION).ToString))
                        myLog.Log("PrintPdf" & cDbSetNr, "   PDF_COLLATE      ",
                                  GetValue(Pdf.PDF_COLLATE.ToString, aSetting(Pdf.PDF_COLLATE).ToString))
                        myLog.Log("PrintPdf" & cDbSetNr, "   PDF_DUPLEX       ",
                                  GetValue(Pdf.PDF_DUPLEX.ToString, aSetting(Pdf.PDF_DUPLEX).ToString))
                        myLog.Log("PrintPdf" & cDbSetNr, "   PDF_FIT          ",
                                  GetValue(Pdf.PDF_FIT.ToString, aSetting(Pdf.PDF_FIT).ToString))
                        myLog.Log("PrintPdf" & cDbSetNr, "   PDF_ROTATION     ",
                                  GetValue(Pdf.PDF_ROTATION.ToString, aSetting(Pdf.PDF_ROTATION).ToString))
                        myLog.Log("PrintPdf" & cDbSetNr, "               ", " ")

                        ' Each setting is sent only when its cell is not blank; its text is first
                        ' mapped through the configuration table named after the setting
                        ' (GetValue) and then converted to Integer. A value with no entry in that
                        ' table maps to an empty string, CInt throws, and the outer Catch ends
                        ' printing of this and all later pages.
                        Dim cPrtSet As String = myPdfTool.NewCustomPrinter(aSetting(Pdf.Printer).ToString)

                        ' PDF Einstellungen eben nur bei gültigen PRT_SHEET übertragen 
                        ' Was immer eine Zahl sein muß.
                        If aSetting(Pdf.PDF_SHEET).ToString.Trim.Length > 0 Then

                            pdfCopies = CInt(GetValue(Pdf.PDF_SHEET.ToString, aSetting(Pdf.PDF_SHEET).ToString))
                            ' pdfCopies is reused as a scratch value for every setting's number;
                            ' the second argument of SetupCustomPrinter selects which printer
                            ' setting is changed.
                            myPdfTool.SetupCustomPrinter(cPrtSet, 1, pdfCopies)
                            myLog.Log("PrintPdf" & cDbSetNr, "SET PDF_SHEET", pdfCopies.ToString)

                        End If

                        If aSetting(Pdf.PDF_COLOR).ToString.Trim.Length > 0 Then

                            pdfCopies = CInt(GetValue(Pdf.PDF_COLOR.ToString, aSetting(Pdf.PDF_COLOR).ToString))
                            myPdfTool.SetupCustomPrinter(cPrtSet, 6, pdfCopies)
                            myLog.Log("PrintPdf" & cDbSetNr, "SET PDF_COLOR", pdfCopies.ToString)

                        End If

                        If aSetting(Pdf.PDF_QUALITY).ToString.Trim.Length > 0 Then

                            pdfCopies = CInt(GetValue(Pdf.PDF_QUALITY.ToString, aSetting(Pdf.PDF_QUALITY).ToString))
                            myPdfTool.SetupCustomPrinter(cPrtSet, 5, pdfCopies)
                            myLog.Log("PrintPdf" & cDbSetNr, "SET PDF_QUALITY", pdfCopies.ToString)

                        End If

                        If aSetting(Pdf.PDF_ORIANTATION).ToString.Trim.Length > 0 Then

                            pdfCopies = CInt(GetValue(Pdf.PDF_ORIANTATION.ToString, aSetting(Pdf.PDF_ORIANTATION).ToString))
                            myPdfTool.SetupCustomPrinter(cPrtSet, 11, pdfCopies)
                            myLog.Log("PrintPdf" & cDbSetNr, "SET PDF_ORIANTATION", pdfCopies.ToString)

                        End If

                        If aSetting(Pdf.PDF_COLLATE).ToString.Trim.Length > 0 Then

                            pdfCopies = CInt(GetValue(Pdf.PDF_COLLATE.ToString, aSetting(Pdf.PDF_COLLATE).ToString))
                            myPdfTool.SetupCustomPrinter(cPrtSet, 8, pdfCopies)
                            myLog.Log("PrintPdf" & cDbSetNr, "SET PDF_COLLATE", pdfCopies.ToString)

                        End If

                        If aSetting(Pdf.PDF_DUPLEX).ToString.Trim.Length > 0 Then

                            pdfCopies = CInt(GetValue(Pdf.PDF_DUPLEX.ToString, aSetting(Pdf.PDF_DUPLEX).ToString))
                            myPdfTool.SetupCustomPrinter(cPrtSet, 7, pdfCopies)
                            myLog.Log("PrintPdf" & cDbSetNr, "SET PDF_DUPLEXET", pdfCopies.ToString)

                        End If

                        ' Fit and rotation default to 0 and are combined by PrintOptions, together
                        ' with the job title, into one options value.
                        Dim nFit As Integer = 0
                        If aSetting(Pdf.PDF_FIT).ToString.Trim.Length > 0 Then
                            nFit = CInt(GetValue(Pdf.PDF_FIT.ToString, aSetting(Pdf.PDF_FIT).ToString))
                            myLog.Log("PrintPdf" & cDbSetNr, "SET PDF_FIT", nFit.ToString)
                        End If

                        Dim nRotation As Integer = 0
                        If aSetting(Pdf.PDF_ROTATION).ToString.Trim.Length > 0 Then
                            nRotation = CInt(GetValue(Pdf.PDF_ROTATION.ToString, aSetting(Pdf.PDF_ROTATION).ToString))
                            myLog.Log("PrintPdf" & cDbSetNr, "SET PDF_ROTATION", nRotation.ToString)
                        End If

                        Dim myOptions As Integer = myPdfTool.PrintOptions(nFit, nRotation, "Speedup Print PDF")

                        ' Start and end page are both ipage, so each page is its own print job on
                        ' the printer of this set.
                        myPdfTool.PrintDocument(cPrtSet, ipage, ipage, myOptions)
                        myLog.Log("PrintPdf" & cDbSetNr, "Druck", "Fertig")

                    End If
                Next

                ' A page size with no settings set is not printed; file and size are appended to
                ' JOBTXT for the message at the end of the run.
                If Not lIsSet Then
                    MyTools.MemCfg("JOBERR", "1")
                    Dim cText As String = MyTools.MemCfg("JOBTXT")
                    cText &= "Datei : " & cPdfFile & vbNewLine
                    cText &= "Keine Druckereinstellung gefunden für Blattgröße " & cMediabox & vbNewLine & vbNewLine
                    MyTools.MemCfg("JOBTXT", cText)
                End If

            Next

        Catch ex As Exception
            ErrorCommon.Checkerror(ex)
        End Try

        Return

    End Sub

    ''' <summary>
    ''' Prints all pages to the default printer with fixed options; an error is shown in a message
    ''' box and returns False.
    ''' </summary>
    Public Function PrintPdf(cPdfFile As String) As Boolean

        Try
            Dim myPdfTool As PDFLibrary_12 = GetPdfLibrary_12()

            myPdfTool.LoadFromFile(cPdfFile)

            Dim myOptions As Integer = myPdfTool.PrintOptions(1, 1, "Printing PDF")
            myPdfTool.PrintDocument(myPdfTool.GetDefaultPrinterName(), 1, myPdfTool.PageCount(), myOptions)

        Catch ex As Exception
            MessageBox.Show("Fehler beim Drucken : " & ex.Message, "PrintPdf Error ...", MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End Try


        Return True

    End Function

    ''' <summary>
    ''' Same as PrintPdf(cPdfFile) but to the named printer, with errors logged to the given
    ''' SmartInspect session and reported.
    ''' </summary>
    Public Function PrintPdfDialog(cPrinterName As String, cPdfFile As String, myLog As Session) As Boolean
        Try
            Dim myPdfTool As PDFLibrary_12 = GetPdfLibrary_12()

            myPdfTool.LoadFromFile(cPdfFile)

            Dim myOptions As Integer = myPdfTool.PrintOptions(1, 1, "Printing PDF")
            myPdfTool.PrintDocument(cPrinterName, 1, myPdfTool.PageCount(), myOptions)

        Catch ex As Exception
            myLog.LogException("PrintPdfDialog", ex)
            ErrorCommon.Checkerror(ex)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    '''     PDF Kopieren, für diverse Anwendungen ...
    ''' </summary>
    ''' <param name="cPdfFile"></param>
    ''' <param name="cPdfZiel"></param>
    ''' <remarks></remarks>
    Private Sub CopyPdf(cPdfFile As String, cPdfZiel As String, ByRef myLog As ClsLog)

        ' Creates the target folder when needed and deletes an existing target first, because
        ' File.Copy without overwrite throws when the target exists. Errors are shown in the info
        ' window and reported, not raised.
        Try
            Dim cPdfZielPath As String = Path.GetDirectoryName(cPdfZiel)
            If Not Directory.Exists(cPdfZielPath) Then Directory.CreateDirectory(cPdfZielPath)
            If File.Exists(cPdfZiel) Then File.Delete(cPdfZiel)
            File.Copy(cPdfFile, cPdfZiel)
            myInvTools.SendToInfoWnd("PDF Datei kopiert : " & cPdfZiel)

            myLog.LogFile("CopyPdf", "cPdfFile", cPdfFile)
            myLog.LogFile("CopyPdf", "cPdfZiel", cPdfZiel)

        Catch ex As Exception
            myInvTools.SendToInfoWnd("PDF Datei kopiert ERROR cPdfFile :   " & cPdfFile)
            myInvTools.SendToInfoWnd("PDF Datei kopiert ERROR cPdfZiel :   " & cPdfZiel)
            myInvTools.SendToInfoWnd("PDF Datei kopiert ERROR Message  :   " & ex.Message)
            ErrorCommon.Checkerror(ex)
        End Try

    End Sub

    Private Sub CopyXls(cXlsFile As String, cPdfZiel As String, ByRef myLog As ClsLog)
        Dim cXlsZiel As String = ""

        Try
            Dim cXLSFileExt As String = Path.GetExtension(cXlsFile).Replace(".", "").ToUpper
            Dim cXLSFileName As String = Path.GetFileNameWithoutExtension(cXlsFile)
            Dim cXLSFilePath As String = Path.GetDirectoryName(cXlsFile) & "\"

            Dim cPDZFileExt As String = Path.GetExtension(cPdfZiel).Replace(".", "").ToUpper
            Dim cPDFFileName As String = Path.GetFileNameWithoutExtension(cPdfZiel)
            Dim cPDFFilePath As String = Path.GetDirectoryName(cPdfZiel) & "\"
            If Not Directory.Exists(cPDFFilePath) Then Directory.CreateDirectory(cPDFFilePath)
            ' The XLS goes next to the copied PDF under the PDF's base name: D:\Out\1234.PDF gives
            ' D:\Out\1234.xls.zip.
            cXlsZiel = cPDFFilePath & cPDFFileName & ".xls.zip"
            If File.Exists(cXlsZiel) Then File.Delete(cXlsZiel)

            File.Copy(cXlsFile, cXlsZiel)

            myInvTools.SendToInfoWnd("XLS Datei kopiert : " & cXlsZiel)

            myLog.LogFile("CopyXls", "cXlsFile", cXlsFile)
            myLog.LogFile("CopyXls", "cXlsZiel", cXlsZiel)

        Catch ex As Exception
            myInvTools.SendToInfoWnd("XLS Datei kopiert ERROR cXlsFile :   " & cXlsFile)
            myInvTools.SendToInfoWnd("XLS Datei kopiert ERROR cXlsZiel :   " & cXlsZiel)
            myInvTools.SendToInfoWnd("XLS Datei kopiert ERROR Message  :   " & ex.Message)
            ErrorCommon.Checkerror(ex)
        End Try
    End Sub

    Private Sub CopyDXF(cDxfFile As String, cPdfZiel As String, ByRef myLog As ClsLog)
        Dim cDxfZiel As String = ""

        Try

            Dim cDxfFileExt As String = Path.GetExtension(cDxfFile).Replace(".", "").ToUpper
            Dim cDxfFileName As String = Path.GetFileNameWithoutExtension(cDxfFile)
            Dim cDxfFilePath As String = Path.GetDirectoryName(cDxfFile) & "\"

            Dim cPDZFileExt As String = Path.GetExtension(cPdfZiel).Replace(".", "").ToUpper
            Dim cPDFFileName As String = Path.GetFileNameWithoutExtension(cPdfZiel)
            Dim cPDFFilePath As String = Path.GetDirectoryName(cPdfZiel) & "\"
            If Not Directory.Exists(cPDFFilePath) Then Directory.CreateDirectory(cPDFFilePath)
            ' Same naming as CopyXls: D:\Out\1234.PDF gives D:\Out\1234.dxf.zip.
            cDxfZiel = cPDFFilePath & cPDFFileName & ".dxf.zip"
            If File.Exists(cDxfZiel) Then File.Delete(cDxfZiel)

            File.Copy(cDxfFile, cDxfZiel)

            myInvTools.SendToInfoWnd("DXF Datei kopiert : " & cDxfZiel)

            myLog.LogFile("CopyDXF", "cDxfFile", cDxfFile)
            myLog.LogFile("CopyDXF", "cDxfZiel", cDxfZiel)

            ' Open the Zipfile and correct mit own name ....
            Using zipfile As ZipFile = Ionic.Zip.ZipFile.Read(cDxfZiel)
                ' Entries whose name starts with the old base name get it replaced by the new one.
                ' Example: source Welle.idw.dxf.zip and target 1234.dxf.zip give old
                ' "welle.idw.dxf" and new "1234.dxf"; the whole entry name ends up lower case and
                ' its comment records the old name.
                Dim cAltDatei = Path.GetFileNameWithoutExtension(cDxfFile).ToLower
                Dim cNeuDatei = Path.GetFileNameWithoutExtension(cDxfZiel).ToLower

                myLog.Log("CopyDXF", "cZielZip", cDxfZiel)

                For i As Integer = 0 To zipfile.Count - 1
                    Dim entry As ZipEntry = zipfile(i)

                    If entry.FileName.ToLower.StartsWith(cAltDatei) Then
                        myLog.Log("CopyDXF", "cAltDatei", cAltDatei)
                        myLog.Log("CopyDXF", "cNeuDatei", cNeuDatei)
                        entry.FileName = entry.FileName.ToLower.Replace(cAltDatei, cNeuDatei)
                        entry.Comment = "Originalfile " & cAltDatei
                    End If
                Next

                ' Writes the renamed entries back into the same zip file.
                zipfile.Save()
            End Using

        Catch ex As Exception
            myInvTools.SendToInfoWnd("DXF Datei kopiert ERROR cDxfFile :   " & cDxfFile)
            myInvTools.SendToInfoWnd("DXF Datei kopiert ERROR cDxfZiel :   " & cDxfZiel)
            myInvTools.SendToInfoWnd("DXF Datei kopiert ERROR Message  :   " & ex.Message)
            ErrorCommon.Checkerror(ex)
        End Try
    End Sub

    Private Sub CopySTP(cStpFile As String, cPdfZiel As String, ByRef myLog As ClsLog)
        Dim cStpZiel As String = ""

        Try

            Dim cStpFileExt As String = Path.GetExtension(cStpFile).Replace(".", "").ToUpper
            Dim cStpFileName As String = Path.GetFileNameWithoutExtension(cStpFile)
            Dim cStpFilePath As String = Path.GetDirectoryName(cStpFile) & "\"

            Dim cPDZFileExt As String = Path.GetExtension(cPdfZiel).Replace(".", "").ToUpper
            Dim cPDFFileName As String = Path.GetFileNameWithoutExtension(cPdfZiel)
            Dim cPDFFilePath As String = Path.GetDirectoryName(cPdfZiel) & "\"
            If Not Directory.Exists(cStpFilePath) Then Directory.CreateDirectory(cStpFilePath)
            ' Target D:\Out\1234.PDF gives D:\Out\1234.stp.zip; the entries are renamed as in
            ' CopyDXF, e.g. old "welle.ipt.stp" to new "1234.stp".
            cStpZiel = cPDFFilePath & cPDFFileName & ".stp.zip"
            If File.Exists(cStpZiel) Then File.Delete(cStpZiel)

            File.Copy(cStpFile, cStpZiel)

            myInvTools.SendToInfoWnd("STP Datei kopiert : " & cStpZiel)
            myLog.LogFile("CopySTP", "cStpFile", cStpFile)
            myLog.LogFile("CopySTP", "cSTPZiel", cStpZiel)

            ' Open the Zipfile and correct mit own name ....
            Using zipfile As ZipFile = Ionic.Zip.ZipFile.Read(cStpZiel)
                Dim cAltDatei = Path.GetFileNameWithoutExtension(cStpFile).ToLower
                Dim cNeuDatei = Path.GetFileNameWithoutExtension(cStpZiel).ToLower
                myLog.Log("CopySTP", "cZielZip", cStpZiel)

                For i As Integer = 0 To zipfile.Count - 1
                    Dim entry As ZipEntry = zipfile(i)

                    If entry.FileName.ToLower.StartsWith(cAltDatei) Then
                        myLog.Log("CopySTP", "cAltDatei", cAltDatei)
                        myLog.Log("CopySTP", "cNeuDatei", cNeuDatei)
                        entry.FileName = entry.FileName.ToLower.Replace(cAltDatei, cNeuDatei)
                        entry.Comment = "Originalfile " & cAltDatei
                    End If
                Next

                zipfile.Save()
            End Using

        Catch ex As Exception
            myInvTools.SendToInfoWnd("STP Datei kopiert ERROR cStpFile :   " & cStpFile)
            myInvTools.SendToInfoWnd("STP Datei kopiert ERROR cStpZiel :   " & cStpZiel)
            myInvTools.SendToInfoWnd("STP Datei kopiert ERROR Message  :   " & ex.Message)
            ErrorCommon.Checkerror(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the copy target path from the header, IDW row or IAM row template, evaluated by
    ''' myEvaluator so VALUE names and other expressions in it are resolved.
    ''' </summary>
    Private Function CopyFileName(lKopfBlatt As Boolean, copyArt As EBomModus, ByRef myLog As ClsLog) As String

        Dim cPdfZiel As String
        ' Static locals keep their values across calls and runs for the lifetime of this instance:
        ' cFirstValue is the last distinct name, nValueSet the running number, which is never
        ' reset.
        Static cFirstValue As String = ""
        Static nValueSet As Long = 1

        myInvEval = New myEvaluator

        If lKopfBlatt Then
            cPdfZiel = _myCfg.Pdf.PdfHeadNameIDW
        Else

            If copyArt = EBomModus.Idw Then
                cPdfZiel = _myCfg.Pdf.PdfRowNameIDW
            Else
                cPdfZiel = _myCfg.Pdf.PdfRowNameIAM
            End If

        End If

        Try
            myLog.Log("CopyFileName", "cPdfZiel", "cPdfZiel")
            ' If evaluation fails the raw template is used as the path.
            cPdfZiel = myInvEval.Eval(cPdfZiel).ToString
            myLog.Log("CopyFileName", "cPdfZiel", cPdfZiel)

        Catch ex As Exception
            ErrorCommon.Checkerror(ex)
        End Try

        ' A name equal, ignoring case, to the previous distinct one gets a number before ".PDF":
        ' A.PDF three times gives A.PDF, A.2.PDF, A.3.PDF. Replace is case-sensitive, so only an
        ' upper-case ".PDF" is rewritten.
        If cPdfZiel.ToUpper = cFirstValue.ToUpper Then
            ' Neuen Namen für Alle generieren ...

            nValueSet += 1
            cPdfZiel = cPdfZiel.Replace(".PDF", "." & nValueSet.ToString & ".PDF")
        Else
            cFirstValue = cPdfZiel
        End If

        Return cPdfZiel

    End Function

    ''' <summary>
    ''' Shared store for VALUE01 to VALUE10 and handler of the evaluator's GetVariable event. With
    ''' lIniMode True it stores myValue under the name; the event call writes the stored value back
    ''' into myValue. Names match ignoring case, any other name leaves myValue untouched, and an
    ''' unset slot returns Nothing; values survive across instances until overwritten.
    ''' </summary>
    Public Shared Sub InvEval_GetVariable(myName As String, ByRef myValue As String, Optional lIniMode As Boolean = False) Handles myInvEval.GetVariable

        Static _cFirstValue As String
        Static _cValue01 As String
        Static _cValue02 As String
        Static _cValue03 As String
        Static _cValue04 As String
        Static _cValue05 As String
        Static _cValue06 As String
        Static _cValue07 As String
        Static _cValue08 As String
        Static _cValue09 As String
        Dim cName As String

        If lIniMode Then

            cName = myName.ToUpper()

            Select Case cName
                ' Slot names are shifted by one (VALUE01 in _cFirstValue, VALUE02 in _cValue01 and
                ' so on); storing and reading use the same mapping.
                Case "VALUE01"
                    _cFirstValue = myValue.ToString
                Case "VALUE02"
                    _cValue01 = myValue.ToString
                Case "VALUE03"
                    _cValue02 = myValue.ToString
                Case "VALUE04"
                    _cValue03 = myValue.ToString
                Case "VALUE05"
                    _cValue04 = myValue.ToString
                Case "VALUE06"
                    _cValue05 = myValue.ToString
                Case "VALUE07"
                    _cValue06 = myValue.ToString
                Case "VALUE08"
                    _cValue07 = myValue.ToString
                Case "VALUE09"
                    _cValue08 = myValue.ToString
                Case "VALUE10"
                    _cValue09 = myValue.ToString
            End Select

        Else

            cName = myName.ToUpper()
            Select Case cName
                Case "VALUE01"
                    myValue = _cFirstValue
                Case "VALUE02"
                    myValue = _cValue01
                Case "VALUE03"
                    myValue = _cValue02
                Case "VALUE04"
                    myValue = _cValue03
                Case "VALUE05"
                    myValue = _cValue04
                Case "VALUE06"
                    myValue = _cValue05
                Case "VALUE07"
                    myValue = _cValue06
                Case "VALUE08"
                    myValue = _cValue07
                Case "VALUE09"
                    myValue = _cValue08
                Case "VALUE10"
                    myValue = _cValue09
            End Select

        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Same store and lookup as InvEval_GetVariable but for Object values and not attached to the
    ''' event; its Static locals belong to each instance and are separate from the shared store.
    ''' </summary>
    Public Sub InvEval_GetVariableX(myName As String, ByRef value As Object, Optional lIniMode As Boolean = False)

        Static _cFirstValueX As String
        Static _cValue01X As String
        Static _cValue02X As String
        Static _cValue03X As String
        Static _cValue04X As String
        Static _cValue05X As String
        Static _cValue06X As String
        Static _cValue07X As String
        Static _cValue08X As String
        Static _cValue09X As String
        Dim cName As String

        If lIniMode Then

            cName = myName.ToUpper()

            Select Case cName
                Case "VALUE01"
                    _cFirstValueX = value.ToString
                Case "VALUE02"
                    _cValue01X = value.ToString
                Case "VALUE03"
                    _cValue02X = value.ToString
                Case "VALUE04"
                    _cValue03X = value.ToString
                Case "VALUE05"
                    _cValue04X = value.ToString
                Case "VALUE06"
                    _cValue05X = value.ToString
                Case "VALUE07"
                    _cValue06X = value.ToString
                Case "VALUE08"
                    _cValue07X = value.ToString
                Case "VALUE09"
                    _cValue08X = value.ToString
                Case "VALUE10"
                    _cValue09X = value.ToString
            End Select

        Else

            cName = myName.ToUpper()
            Select Case cName
                Case "VALUE01"
                    value = _cFirstValueX
                Case "VALUE02"
                    value = _cValue01X
                Case "VALUE03"
                    value = _cValue02X
                Case "VALUE04"
                    value = _cValue03X
                Case "VALUE05"
                    value = _cValue04X
                Case "VALUE06"
                    value = _cValue05X
                Case "VALUE07"
                    value = _cValue06X
                Case "VALUE08"
                    value = _cValue07X
                Case "VALUE09"
                    value = _cValue08X
                Case "VALUE10"
                    value = _cValue09X
            End Select

        End If

        Exit Sub
    End Sub

#End Region

    ''' <summary>
    '''     Schlüssel zu name suchen
    ''' </summary>
    ''' <param name="cName"></param>
    ''' <param name="cWert"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetValue(cName As String, cWert As String) As String
        ' Maps a configured value to the one handed to the printer: reads the table named cName
        ' from the XML configuration and returns column 1 of the first row whose column 0 equals
        ' cWert exactly, or an empty string. Each call reads the file again.
        Dim cReturn As String = ""

        Dim cfg As New xmlEditHelper(_myCfg.FullXmlFileName)
        Dim cArray As ArrayList = cfg.ReadXmlArray(cName)

        For Each aSet In cArray
            If aSet(0).ToString = cWert Then
                cReturn = aSet(1).ToString
                Exit For
            End If
        Next

        Return cReturn

    End Function

    Public Shared Function GetPdfLibrary_12() As PDFLibrary_12

        Dim cPdfDll As String

        ' IntPtr.Size is 4 in a 32-bit process, so the DLL matching the process bitness is loaded.
        If IntPtr.Size = 4 Then
            cPdfDll = "DebenuPDFLibraryDLL1211.DLL"
        Else
            cPdfDll = "DebenuPDFLibrary64DLL1211.DLL"
        End If


        ' The DLL must lie beside this assembly; if it is missing a message is shown and Nothing
        ' is returned.
        Dim cRuleFilePath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)

        If Not File.Exists(cRuleFilePath & "\" & cPdfDll) Then
            MessageBox.Show("DLL nicht gefunden : " & cRuleFilePath & "\" & cPdfDll)
            Return Nothing
        End If


        Dim myPdfTool As New PDFLibrary_12(cRuleFilePath & "\" & cPdfDll)

        Dim lFlag As Integer

        ' Now unlock the control  
        lFlag = myPdfTool.UnlockKey("PDF_LIBRARY_12_LICENSE_KEY")
        ' A failed unlock is only reported; the instance is returned either way.
        If lFlag = 0 Then 'Check the result
            ' License key is invalid
            MessageBox.Show("License key is invalid.")
        End If

        Return myPdfTool

    End Function

    ''' <summary>
    ''' Same loading and unlocking as GetPdfLibrary_12, for the _17 DLLs.
    ''' </summary>
    Public Shared Function GetPdfLibrary_17() As PDFLibrary_17

        Dim cPdfDll As String

        If IntPtr.Size = 4 Then
            cPdfDll = "DebenuPDFLibraryDLL1711.DLL"
        Else
            cPdfDll = "DebenuPDFLibrary64DLL1711.DLL"
        End If


        Dim cRuleFilePath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)

        If Not File.Exists(cRuleFilePath & "\" & cPdfDll) Then
            MessageBox.Show("DLL nicht gefunden : " & cRuleFilePath & "\" & cPdfDll)
            Return Nothing
        End If


        Dim myPdfTool As New PDFLibrary_17(cRuleFilePath & "\" & cPdfDll)

        Dim lFlag As Integer

        ' Now unlock the control  
        lFlag = myPdfTool.UnlockKey("PDF_LIBRARY_17_LICENSE_KEY")
        If lFlag = 0 Then 'Check the result
            ' License key is invalid
            MessageBox.Show("License key is invalid.")
        End If

        Return myPdfTool

    End Function

    ''' <summary>
    ''' Returns, per selector, the full path of the library DLL, the unlock key string or the full
    ''' path of the renderer DLL; a missing DLL shows a message and returns Nothing, as does an
    ''' unknown selector.
    ''' </summary>
    Public Shared Function GetPDFRender_12(nArt As EPdfRender) As String

        Select Case nArt

            Case EPdfRender.LibraryPath

                Dim cPdfDll As String
                If IntPtr.Size = 4 Then
                    cPdfDll = "DebenuPDFLibraryDLL1211.DLL"
                Else
                    cPdfDll = "DebenuPDFLibrary64DLL1211.DLL"
                End If


                Dim cPath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
                If Not File.Exists(cPath & "\" & cPdfDll) Then
                    MessageBox.Show("DLL nicht gefunden : " & cPath & "\" & cPdfDll)
                    Return Nothing
                End If

                Return cPath & "\" & cPdfDll

            Case EPdfRender.LicenseKey

                Return "PDF_LIBRARY_12_LICENSE_KEY"

            Case EPdfRender.RendererPath

                Dim cPdfDll As String
                If IntPtr.Size = 4 Then
                    cPdfDll = "DebenuPDFRendererDLL1211.DLL"
                Else
                    cPdfDll = "DebenuPDFRenderer64DLL1211.DLL"
                End If


                Dim cPath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
                If Not File.Exists(cPath & "\" & cPdfDll) Then
                    MessageBox.Show("DLL nicht gefunden : " & cPath & "\" & cPdfDll)
                    Return Nothing
                End If

                Return cPath & "\" & cPdfDll

            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Same as GetPDFRender_12, for the _17 DLLs.
    ''' </summary>
    Public Shared Function GetPDFRender_17(nArt As EPdfRender) As String

        Select Case nArt

            Case EPdfRender.LibraryPath

                Dim cPdfDll As String

                If IntPtr.Size = 4 Then
                    cPdfDll = "DebenuPDFLibraryDLL1711.DLL"
                Else
                    cPdfDll = "DebenuPDFLibrary64DLL1711.DLL"
                End If


                Dim cPath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
                If Not File.Exists(cPath & "\" & cPdfDll) Then
                    MessageBox.Show("DLL nicht gefunden : " & cPath & "\" & cPdfDll)
                    Return Nothing
                End If

                Return cPath & "\" & cPdfDll

            Case EPdfRender.LicenseKey

                Return "PDF_LIBRARY_17_LICENSE_KEY"

            Case EPdfRender.RendererPath

                Dim cPdfDll As String

                If IntPtr.Size = 4 Then
                    cPdfDll = "DebenuPDFRendererDLL1711.DLL"
                Else
                    cPdfDll = "DebenuPDFRenderer64DLL1711.DLL"
                End If

                Dim cPath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
                If Not File.Exists(cPath & "\" & cPdfDll) Then
                    MessageBox.Show("DLL nicht gefunden : " & cPath & "\" & cPdfDll)
                    Return Nothing
                End If


                Return cPath & "\" & cPdfDll

            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Selector for GetPDFRender_12 and GetPDFRender_17.
    ''' </summary>
    Public Enum EPdfRender
        LibraryPath = 0
        LicenseKey = 1
        RendererPath = 2
    End Enum

End Class
End Namespace
