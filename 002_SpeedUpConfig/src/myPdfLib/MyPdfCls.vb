' Drives batch output of Inventor drawings for either an assembly's bill of materials or a
' drawing's parts list. A dialog collects the options, the component list is read into a
' DataTable, and each selected component's drawing is exported to PDF (plus optional DXF, XLS and
' STEP archives) only when the drawing is newer than the existing export. Each PDF is then either
' stamped on a temporary copy and printed, or copied to a target path built by evaluating a name
' template. Stamps and printer settings are chosen per page by matching the page size in
' millimetres against MediaBox entries from the XML configuration, and stamp text runs through a
' small command interpreter. Options travel in instance fields set by Main_BomIAM or Main_BomIDW
' and read by Prt_Komplett and LookForIdws, the ten user variables live in static cells read back
' through the shared evaluator's GetVariable event, and errors accumulate in the JOBERR/JOBTXT
' entries of MemCfg for one report at the end.
Imports Inventor
Imports System.IO
Imports System.Runtime.InteropServices
Imports Gurock.SmartInspect
Imports System.Reflection
Imports System.Drawing
Imports SpeedUp_Config.myLib
Imports SpeedUp_Config.myInvLib
Imports Ionic.Zip
Imports DebenuPDFLibraryNET1211
Imports DebenuPDFLibraryNET1711
Imports File = System.IO.File
Imports Path = System.IO.Path
Namespace myPdfLib
	''' <summary>
	''' Holds the options of one output run in instance fields: the Main methods fill them from
	''' dialogs, and the private pipeline reads them. The shared members (stamping, interpreter,
	''' unit conversion, library setup) work without an instance.
	''' </summary>
	Public Class MyPdfCls

#Region "Constructor"

		''' <summary>
		''' Inventor session used for documents, BOM views, silent mode and the workspace path; only
		''' the two-argument constructor sets it.
		''' </summary>
		Private ReadOnly _oApp As Inventor.Application

		''' <summary>
		''' Use this constructor for Main_BomIAM and Main_BomIDW, which use _oApp from their first
		''' Inventor call onward.
		''' </summary>
		Public Sub New(ByVal set3 As Inventor.Application, myCfg As myCfgCls)
			_myCfg = myCfg
			_oApp = set3
		End Sub

		''' <summary>
		''' Leaves _oApp as Nothing, so members that touch the Inventor session fail on this
		''' instance; configuration-only members such as IsVarInStamp or the full PrintPdf can still
		''' run.
		''' </summary>
		Public Sub New(myCfg As myCfgCls)
			_myCfg = myCfg
		End Sub

		''' <summary>
		''' Leaves both _oApp and _myCfg as Nothing; only members that need neither, such as the
		''' single-argument PrintPdf, can run.
		''' </summary>
		Public Sub New()
		End Sub

#End Region

#Region "Declarations"
		''' <summary>
		''' Name of the stamp table applied to component drawings; the value "keiner" means no
		''' stamp.
		''' </summary>
		Public _cStampZeil As String
		''' <summary>
		''' Name of the stamp table applied to the cover sheet, with the same "keiner" rule as
		''' _cStampZeil.
		''' </summary>
		Private _cStampKopf As String
		''' <summary>
		''' Name of the printer-setting table handed to PrintPdf, or the special value "kopieren
		''' nach ...", which switches output from printing to copying into the evaluated target
		''' path.
		''' </summary>
		Private _cPdfSet As String

		''' <summary>
		''' Filter column names from the dialog tag. Only element 0 is used, combined with
		''' _aFltComp(0) and _cFltVal into a DataTable.Select expression.
		''' </summary>
		Private _aFltProp() As String
		''' <summary>
		''' Comparison operators for the property filter; only element 0 is read.
		''' </summary>
		Private _aFltComp() As String
		Private _cFltVal As String
		''' <summary>
		''' The option flags below are copied from the dialog check boxes at the start of each Main
		''' call and keep those values for the whole run.
		''' </summary>
		Private _lDxfMode As Boolean = False
		Private _lXlsCopy As Boolean = False
		Private _lStpMode As Boolean = False
		Private _lPdf3DMode As Boolean = False
		Private _lOpenFolder As Boolean = False
		Private _lZusaFassen As Boolean = False
		''' <summary>
		''' Target path of the latest cover-sheet copy. Prt_Komplett opens Explorer on it when
		''' _lOpenFolder is set.
		''' </summary>
		Private _cDeckBlattName As String = ""

		Private _cInfoMsg As String
		''' <summary>
		''' Set by the Main methods. It decides whether the component list comes from an assembly
		''' BOM view or from the active drawing's first parts list.
		''' </summary>
		Private _bomModus As EBomModus
		''' <summary>
		''' Component table built by BuildBomDb. Columns 0–9 are fixed (0 print flag, 3 full file
		''' name, 4 type, 5 BOM structure, 6 drawing found, 8 item number, 9 quantity), and property
		''' or parts-list columns follow from index 10.
		''' </summary>
		Private _myBomDb As DataTable
		Private _myCfg As myCfgCls
		''' <summary>
		''' _nStart and _nMax are progress counters shown in the info-window lines while the list is
		''' read.
		''' </summary>
		Private _nStart As Long
		Private _nMax As Long
		''' <summary>
		''' _bomProp and _bomRow hold the result of SuchPropertySet for the current component.
		''' _cBomFile is the file name it searches for, and _lBreak stops the recursion once a match
		''' is found.
		''' </summary>
		Private _bomProp As PropertySets
		Private _cBomFile As String
		Private _bomRow As BOMRow
		Private _lBreak As Boolean

		''' <summary>
		''' The field is Shared and WithEvents, so each assignment of a new evaluator (in
		''' Interpreter and CopyFileName) attaches InvEval_GetVariable to its GetVariable event.
		''' That lets stamp texts and file-name templates read VALUE01..VALUE10.
		''' </summary>
		Private Shared WithEvents myInvEval As myEvaluator

#End Region

		''' <summary>
		''' Reflects the mode set by the last Main call; it holds the EBomModus default until then.
		''' </summary>
		Public ReadOnly Property BomModus As EBomModus
			Get
				Return _bomModus
			End Get
		End Property

#Region "Main"

		''' <summary>
		''' Assembly entry point. It asks for options, optionally collects the ten variable values,
		''' then runs Prt_Komplett in silent mode with the BOM view chosen by radio button, and
		''' finally reports any error text gathered in MemCfg during the run.
		''' </summary>
		Public Sub Main_BomIAM()
			Dim myLog As New ClsLog("Main_BomIAM")
			' Called with an empty value, the same form the end of the run uses to read the stored
			' flag.
			MemCfg("JOBERR", "", "")
			myInvTools.SendToInfoWnd("CLEAR")
			Try

				' Cancelling the options dialog ends the method before any field is changed.
				Dim frm As New frm_Do_IAM(_myCfg)

				frm.ShowDialog()
				If frm.DialogResult = DialogResult.Cancel Then
					Return
				End If

				_bomModus = EBomModus.Iam
				_lDxfMode = frm.cb_MitDXF.Checked
				_lXlsCopy = frm.cb_MitXLS.Checked
				_lStpMode = frm.cb_MitSTP.Checked
				_lPdf3DMode = frm.cb_MitPDF3D.Checked
				_lOpenFolder = frm.cb_OpenFolder.Checked
				_lZusaFassen = frm.cb_ZusaFassen.Checked
				' The combo-box tags carry configuration names: the printer setting, the cover
				' stamp, the row stamp, and the filter column and comparison arrays.
				_cPdfSet = frm.cb_PdfPrt.Tag.ToString
				_cStampKopf = frm.cb_StampHead.Tag.ToString
				_cStampZeil = frm.cb_StampRow.Tag.ToString
				' DirectCast needs the tags to hold String arrays; any other content throws into
				' the catch below.
				_aFltProp = DirectCast(frm.cb_Flt_Props.Tag, String())
				_aFltComp = DirectCast(frm.cb_Flt_Compa.Tag, String())
				_cFltVal = frm.tb_Flt_Props.Text

				' The "VALUE" test matches any of VALUE01..VALUE10, so the variable dialog appears
				' only when at least one stamp text or copy-name template uses a variable. Each
				' box is then enabled only for the variables actually referenced.
				If IsVarInStamp(_cStampZeil, "VALUE") Or
				   IsVarInStamp(_cStampKopf, "VALUE") Or
				   IsVarInSetup("VALUE") Then
					Dim frm_VAR As New frm_Select_Vars(_myCfg)
					frm_VAR.tb_Value01.Enabled = IsVarInStamp(_cStampZeil, "VALUE01") Or IsVarInStamp(_cStampKopf, "VALUE01") Or IsVarInSetup("VALUE01")
					frm_VAR.tb_Value02.Enabled = IsVarInStamp(_cStampZeil, "VALUE02") Or IsVarInStamp(_cStampKopf, "VALUE02") Or IsVarInSetup("VALUE02")
					frm_VAR.tb_Value03.Enabled = IsVarInStamp(_cStampZeil, "VALUE03") Or IsVarInStamp(_cStampKopf, "VALUE03") Or IsVarInSetup("VALUE03")
					frm_VAR.tb_Value04.Enabled = IsVarInStamp(_cStampZeil, "VALUE04") Or IsVarInStamp(_cStampKopf, "VALUE04") Or IsVarInSetup("VALUE04")
					frm_VAR.tb_Value05.Enabled = IsVarInStamp(_cStampZeil, "VALUE05") Or IsVarInStamp(_cStampKopf, "VALUE05") Or IsVarInSetup("VALUE05")
					frm_VAR.tb_Value06.Enabled = IsVarInStamp(_cStampZeil, "VALUE06") Or IsVarInStamp(_cStampKopf, "VALUE06") Or IsVarInSetup("VALUE06")
					frm_VAR.tb_Value07.Enabled = IsVarInStamp(_cStampZeil, "VALUE07") Or IsVarInStamp(_cStampKopf, "VALUE07") Or IsVarInSetup("VALUE07")
					frm_VAR.tb_Value08.Enabled = IsVarInStamp(_cStampZeil, "VALUE08") Or IsVarInStamp(_cStampKopf, "VALUE08") Or IsVarInSetup("VALUE08")
					frm_VAR.tb_Value09.Enabled = IsVarInStamp(_cStampZeil, "VALUE09") Or IsVarInStamp(_cStampKopf, "VALUE09") Or IsVarInSetup("VALUE09")
					frm_VAR.tb_Value10.Enabled = IsVarInStamp(_cStampZeil, "VALUE10") Or IsVarInStamp(_cStampKopf, "VALUE10") Or IsVarInSetup("VALUE10")
					' Cancelling here also aborts the whole run.
					frm_VAR.ShowDialog()
					If frm_VAR.DialogResult = DialogResult.Cancel Then
						Return
					End If

					' All ten entries are stored with lIniMode True, including those of disabled
					' boxes, so values from an earlier run are overwritten by whatever text the
					' boxes now hold.
					InvEval_GetVariable("VALUE01", frm_VAR.tb_Value01.Text.ToString, True)
					InvEval_GetVariable("VALUE02", frm_VAR.tb_Value02.Text.ToString, True)
					InvEval_GetVariable("VALUE03", frm_VAR.tb_Value03.Text.ToString, True)
					InvEval_GetVariable("VALUE04", frm_VAR.tb_Value04.Text.ToString, True)
					InvEval_GetVariable("VALUE05", frm_VAR.tb_Value05.Text.ToString, True)
					InvEval_GetVariable("VALUE06", frm_VAR.tb_Value06.Text.ToString, True)
					InvEval_GetVariable("VALUE07", frm_VAR.tb_Value07.Text.ToString, True)
					InvEval_GetVariable("VALUE08", frm_VAR.tb_Value08.Text.ToString, True)
					InvEval_GetVariable("VALUE09", frm_VAR.tb_Value09.Text.ToString, True)
					InvEval_GetVariable("VALUE10", frm_VAR.tb_Value10.Text.ToString, True)

				End If

				' The modes are 0 = every row, 1 = property filter, 2 = manual selection in
				' frm_Select_Bom. If several buttons report Checked, the later test wins.
				Dim nFltSet As Integer = 0
				If frm.rb_Flt_Keiner.Checked Then nFltSet = 0
				If frm.rb_Flt_Prop.Checked Then nFltSet = 1
				If frm.rb_Flt_Select.Checked Then nFltSet = 2

				' These strings are looked up by name in BOM.BOMViews. If no button is checked,
				' the empty string is passed as the view name.
				Dim cModus As String = ""
				If frm.rb_ModelData.Checked Then cModus = "Unbenannt"
				If frm.rb_Struktur.Checked Then cModus = "Strukturiert"
				If frm.rb_PartOnly.Checked Then cModus = "Nur Bauteile"

				myInvTools.SendToInfoWnd("ON")
				myLog.WriteLog(SiAuto.Main, Nothing)

				' Silent mode suppresses Inventor prompts while drawings are opened, exported and
				' closed in bulk.
				_oApp.SilentOperation = True

				' Prt_Komplett wraps its body in its own Try, so control comes back here and
				' silent mode is switched off again.
				Prt_Komplett(nFltSet, cModus)

				_oApp.SilentOperation = False

				' Errors collected during the run are shown once in a single message box. The flag
				' is then set to "0" and the text reset to "..." for the next run.
				If MemCfg("JOBERR", "", "") = "1" Then
					Dim cMsg As String = MemCfg("JOBTXT", "", "")
					MessageBox.Show(cMsg, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
					MemCfg("JOBERR", "0", "")
					MemCfg("JOBTXT", "...", "")
				End If

				myInvTools.SendToInfoWnd("OFF")
			Catch ex As Exception
				ErrorCommon.Checkerror(ex, 0)
			End Try

		End Sub

		''' <summary>
		''' Drawing entry point. It uses the same option and variable handling as Main_BomIAM, but
		''' the component list comes from the active drawing's parts list. A sheet without parts
		''' lists is treated as a stand-alone cover sheet, and only that drawing is output.
		''' </summary>
		Public Sub Main_BomIDW()
			Dim myLog As New ClsLog("Main_BomIDW")
			MemCfg("JOBERR", "", "")
			Try

				Dim frm As New FrmDoIdw(_myCfg)

				frm.ShowDialog()
				If frm.DialogResult = DialogResult.Cancel Then
					Return
				End If

				_bomModus = EBomModus.Idw
				_lDxfMode = frm.cb_MitDXF.Checked
				_lXlsCopy = frm.cb_MitXLS.Checked
				_lStpMode = frm.cb_MitSTP.Checked
				_lPdf3DMode = frm.cb_MitPDF3D.Checked
				_lOpenFolder = frm.cb_OpenFolder.Checked
				_lZusaFassen = frm.cb_ZusaFassen.Checked
				_cPdfSet = frm.cb_PdfPrt.Tag.ToString
				_cStampKopf = frm.cb_StampKopf.Tag.ToString
				_cStampZeil = frm.cb_StampZeil.Tag.ToString
				_aFltProp = DirectCast(frm.cb_Flt_Props.Tag, String())
				_aFltComp = DirectCast(frm.cb_Flt_Comp.Tag, String())
				_cFltVal = frm.tb_Flt_Props.Text

				If IsVarInStamp(_cStampZeil, "VALUE") Or
				   IsVarInStamp(_cStampKopf, "VALUE") Or
				   IsVarInSetup("VALUE") Then

					Dim frm_VAR As New frm_Select_Vars(_myCfg)
					frm_VAR.tb_Value01.Enabled = IsVarInStamp(_cStampZeil, "VALUE01") Or IsVarInStamp(_cStampKopf, "VALUE01") Or IsVarInSetup("VALUE01")
					frm_VAR.tb_Value02.Enabled = IsVarInStamp(_cStampZeil, "VALUE02") Or IsVarInStamp(_cStampKopf, "VALUE02") Or IsVarInSetup("VALUE02")
					frm_VAR.tb_Value03.Enabled = IsVarInStamp(_cStampZeil, "VALUE03") Or IsVarInStamp(_cStampKopf, "VALUE03") Or IsVarInSetup("VALUE03")
					frm_VAR.tb_Value04.Enabled = IsVarInStamp(_cStampZeil, "VALUE04") Or IsVarInStamp(_cStampKopf, "VALUE04") Or IsVarInSetup("VALUE04")
					frm_VAR.tb_Value05.Enabled = IsVarInStamp(_cStampZeil, "VALUE05") Or IsVarInStamp(_cStampKopf, "VALUE05") Or IsVarInSetup("VALUE05")
					frm_VAR.tb_Value06.Enabled = IsVarInStamp(_cStampZeil, "VALUE06") Or IsVarInStamp(_cStampKopf, "VALUE06") Or IsVarInSetup("VALUE06")
					frm_VAR.tb_Value07.Enabled = IsVarInStamp(_cStampZeil, "VALUE07") Or IsVarInStamp(_cStampKopf, "VALUE07") Or IsVarInSetup("VALUE07")
					frm_VAR.tb_Value08.Enabled = IsVarInStamp(_cStampZeil, "VALUE08") Or IsVarInStamp(_cStampKopf, "VALUE08") Or IsVarInSetup("VALUE08")
					frm_VAR.tb_Value09.Enabled = IsVarInStamp(_cStampZeil, "VALUE09") Or IsVarInStamp(_cStampKopf, "VALUE09") Or IsVarInSetup("VALUE09")
					frm_VAR.tb_Value10.Enabled = IsVarInStamp(_cStampZeil, "VALUE10") Or IsVarInStamp(_cStampKopf, "VALUE10") Or IsVarInSetup("VALUE10")

					frm_VAR.ShowDialog()
					If frm_VAR.DialogResult = DialogResult.Cancel Then
						Return
					End If
					InvEval_GetVariable("VALUE01", frm_VAR.tb_Value01.Text, True)
					InvEval_GetVariable("VALUE02", frm_VAR.tb_Value02.Text, True)
					InvEval_GetVariable("VALUE03", frm_VAR.tb_Value03.Text, True)
					InvEval_GetVariable("VALUE04", frm_VAR.tb_Value04.Text, True)
					InvEval_GetVariable("VALUE05", frm_VAR.tb_Value05.Text, True)
					InvEval_GetVariable("VALUE06", frm_VAR.tb_Value06.Text, True)
					InvEval_GetVariable("VALUE07", frm_VAR.tb_Value07.Text, True)
					InvEval_GetVariable("VALUE08", frm_VAR.tb_Value08.Text, True)
					InvEval_GetVariable("VALUE09", frm_VAR.tb_Value09.Text, True)
					InvEval_GetVariable("VALUE10", frm_VAR.tb_Value10.Text, True)

				End If
				' Unlike Main_BomIAM, this method clears the info window only after both dialogs
				' have closed.
				myInvTools.SendToInfoWnd("CLEAR")
				myInvTools.SendToInfoWnd("ON")

				Dim nFltSet As Integer = 0
				If frm.rb_Flt_Keiner.Checked Then nFltSet = 0
				If frm.rb_Flt_Prop.Checked Then nFltSet = 1
				If frm.rb_Flt_Select.Checked Then nFltSet = 2

				_oApp.SilentOperation = True

				' ActiveDocument must be a drawing here; any other document type makes this
				' assignment throw, and the catch below restores silent mode.
				Dim oDoc As DrawingDocument = _oApp.ActiveDocument
				Dim oSheet As Sheet = oDoc.ActiveSheet
				' Count = 0 selects cover mode, since Prt_Komplett's table building and
				' SetRowValue read PartsLists.Item(1).
				Dim lDeckBlatt As Boolean = oSheet.PartsLists.Count = 0
				myLog.WriteLog(SiAuto.Main, Nothing)
				If lDeckBlatt Then
					myInvTools.SendToInfoWnd("Deckblatt Modus ... ")
					' The drawing's property sets are supplied before LookForIdws so name
					' templates and stamp texts can read them, and Nothing is passed afterwards.
					myEvalFunctions.GetProperty("", oDoc.PropertySets)
					' lClose False keeps the active drawing open after export, since it is the
					' document the user is working in.
					LookForIdws(oDoc.FullFileName, False, True)
					myEvalFunctions.GetProperty("", Nothing)
				Else
					' No BOM view name is passed; the drawing path in BuildBomDb does not use one.
					Prt_Komplett(nFltSet)

				End If
				_oApp.SilentOperation = False

				If MemCfg("JOBERR", "", "") = "1" Then
					Dim cMsg As String = MemCfg("JOBTXT", "", "")
					MessageBox.Show(cMsg, "Fehler ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
					MemCfg("JOBERR", "0", "")
					MemCfg("JOBTXT", "...", "")
				End If

				myInvTools.SendToInfoWnd("OFF")

			Catch ex As Exception
				' Restores Inventor prompts when the run fails, before the error is reported.
				_oApp.SilentOperation = False
				ErrorCommon.Checkerror(ex, 0)
			End Try

		End Sub

#End Region

#Region "PDF Stemple"

		''' <summary>
		''' Stamps every page of a PDF in place. For each page, the size in mm becomes a "WWWW_HHHH"
		''' key, every stamp row whose MediaBox text contains that key is applied, and each line of
		''' that row's stamp text runs through Interpreter with the row's X/Y origin. It returns
		''' False when the stamp table is missing or an exception occurs; pages without a match only
		''' add to the job error text.
		''' </summary>
		Public Shared Function StampFile(ByVal cPdfFile As String,
										 ByVal cfg As myCfgCls,
										 ByVal cStampDbName As String,
										 ByRef myLog As ClsLog) As Boolean

			Try
				Dim lExists As Boolean = File.Exists(cPdfFile)
				myLog.Log("StampFilePara", "cPDFFile ....... ", lExists.ToString & " - " & cPdfFile)
				myLog.Log("StampFilePara", "cStampDbName ... ", cStampDbName)

				' Default result; afterwards only a save failure and the outer catch change it to
				' False.
				StampFile = True

				' The loader returns Nothing when the DLL is missing; the first library call then
				' throws, and the outer catch returns False.
				Dim myPdfTool As PDFLibrary_12 = GetPdfLibrary_12()

				If Not cfg.Cfg_Table_Chk(cStampDbName) Then
					MessageBox.Show("Stempel nicht in Konfigurations Datei " & vbNewLine &
									cfg.FullXmlFileName & vbNewLine &
									"weitere Ausführung nicht möglich !")
					Return False
				End If

				' Each element is one stamp row, indexed by EStampDbCol.
				Dim aStempelData As ArrayList = cfg.ReadXmlArray(cStampDbName)

				If Not IsNothing(aStempelData) Then
					' Attributes are reset to Normal so SaveToFile can overwrite the file even if
					' it was read-only.
					File.SetAttributes(cPdfFile, IO.FileAttributes.Normal)
					myPdfTool.LoadFromFile(cPdfFile, "")

					Dim nPages As Long = myPdfTool.PageCount
					Dim nAktPage As Long

					For nAktPage = 1 To nPages

						myPdfTool.SelectPage(nAktPage)

						' Example: an A4 portrait page of 595 × 842 points is about 209.9 × 297.0
						' mm, giving the key "0210_0297".
						Dim cMediaBox As String = pt2mm(myPdfTool.PageWidth).ToString("0000") &
												  "_" & pt2mm(myPdfTool.PageHeight).ToString("0000")

						myLog.Log("StampFile", "Stempel .. ", "")
						myLog.Log("StampFile", "active Page .... ", nAktPage.ToString)
						myLog.Log("StampFile", "Page H \ W    .. ", pt2mm(myPdfTool.PageWidth).ToString("0000") &
						  " - " & pt2mm(myPdfTool.PageHeight).ToString("0000"))
						myLog.Log("StampFile", "Search for...... ", cMediaBox)

						Dim lFound As Boolean = False

						' All matching rows are applied, so two rows listing the same size both
						' draw onto the page.
						For Each aSet As Object In aStempelData

							Dim cStampName As String = aSet(EStampDbCol.SetNr).ToString
							myLog.Log("StampFile", "Looking ......... ", cStampName)

							' The match is a substring test, so a MediaBox cell holding several
							' keys matches each of them.
							If aSet(EStampDbCol.MediaBox).ToString.IndexOf(cMediaBox, StringComparison.Ordinal) >= 0 Then

								lFound = True


								' The stamp text is split on line feeds, giving one interpreter
								' command per line.
								Dim aText() As String = aSet(EStampDbCol.Stempel).ToString.Split(New Char() {CChar(vbLf)})
								Dim cXkoor As String = aSet(EStampDbCol.XKoor).ToString
								Dim cYkoor As String = aSet(EStampDbCol.YKoor).ToString

								For Each cLine As String In aText
									Interpreter(myPdfTool, cLine, cXkoor, cYkoor, myLog)
								Next

							End If

						Next
						' A missing match does not stop the run: the page stays unstamped, and the
						' file and size are appended to the JOBTXT text shown at the end.
						If Not lFound Then
							MemCfg("JOBERR", "1", "")
							Dim cMsg As String = MemCfg("JOBTXT", "", "")
							cMsg = cMsg & "Datei : " & cPdfFile & vbNewLine &
								   "Kein Stempel in - " & cStampDbName & " - gefunden für Blattgröße " & cMediaBox & vbNewLine & vbNewLine
							MemCfg("JOBTXT", cMsg, "")
							myLog.Color = Drawing.Color.Yellow
							myLog.Log("StampFile", "Not Setting PDF Printer found", cMediaBox)
						End If

					Next

					Try

						' Saving overwrites the input file, and the document is then removed from
						' the library instance.
						myPdfTool.SaveToFile(cPdfFile)
						myPdfTool.RemoveDocument(myPdfTool.SelectedDocument)

					Catch ex As Exception
						myLog.Color = Drawing.Color.OrangeRed
						myLog.Log("StampFile", "Error", ex.Message)
						myLog.Log("StampFile", "Error", ex.StackTrace)
						StampFile = False
						ErrorCommon.Checkerror(ex, 0)
					End Try

					myLog.Log("StampFile", "Fertig !", "")

				Else
					' When no stamp rows are read, the result stays True for any name; "DUMMY"
					' just returns earlier.
					If cStampDbName = "DUMMY" Then
						Return True
					End If

				End If
			Catch ex As Exception
				myLog.Color = Drawing.Color.OrangeRed
				myLog.Log("StampFile", "Error", ex.Message)
				myLog.Log("StampFile", "Error", ex.StackTrace)
				ErrorCommon.Checkerror(ex, 0)
				Return False
			End Try
		End Function

		''' <summary>
		''' Reports whether copy mode is active and the IDW cover or IDW row name template contains
		''' cWert. In printing setups variables can only come from stamps, so the result is False.
		''' </summary>
		Private Function IsVarInSetup(ByVal cWert As String) As Boolean
			Select Case _cPdfSet
				Case "kopieren nach ..."
					If _myCfg.Pdf.PdfHeadNameIDW.ToString.ToUpper.Contains(cWert) Then Return True
					If _myCfg.Pdf.PdfRowNameIDW.ToUpper.Contains(cWert) Then Return True
			End Select
			Return False
		End Function

		''' <summary>
		''' Each stamp text is upper-cased but cWert is not, so callers pass upper-case names such
		''' as "VALUE03". "keiner" returns False at once because no stamp table is used.
		''' </summary>
		Public Function IsVarInStamp(ByVal cPdfStettings As String, ByVal cWert As String) As Boolean
			If cPdfStettings = "keiner" Then Return False
			Dim xmlEdit As New xmlEditHelper(_myCfg.FullXmlFileName)
			Dim aData As ArrayList = xmlEdit.ReadXmlArray(cPdfStettings)
			Return (aData.Cast(Of Object)().Any(Function(aSet) aSet(EStampDbCol.Stempel).ToString.ToUpper.Contains(cWert)))
		End Function

#End Region

#Region "Public Functions"

		''' <summary>
		''' Core run. It builds the component table, marks rows by filter mode, handles the cover
		''' sheet, and then, for each row that has a drawing and is marked, sets the evaluator's
		''' BOM-row context and calls LookForIdws.
		''' </summary>
		Private Sub Prt_Komplett(nFltMode As Integer, Optional cModus As String = "")

			Dim lDeckBlatt As Boolean = False

			Try
				BuildBomDb(cModus)
				Select Case nFltMode
					Case 0
						' Mode 0 marks every row, including rows without a drawing; the loop below
						' still skips rows whose column 6 is False.
						For Each oRow As DataRow In _myBomDb.Rows
							oRow.Item(0) = True
						Next
					Case 1
						Try
							' Builds an expression such as "Material = 'Stahl'" from column,
							' operator and value. A quote in the value or an unknown column makes
							' Select throw; that is reported, and all rows stay unmarked.
							Dim Rows As DataRow() = _myBomDb.Select(_aFltProp(0) & " " & _aFltComp(0) & " '" & _cFltVal & "'")
							For Each row As Object In Rows
								' Each filter hit is matched back to the table by file name, and
								' only rows that have a drawing are marked.
								For Each oRow As Object In _myBomDb.Rows
									If row(EBomDb.FileName) = oRow(EBomDb.FileName) Then
										If oRow(EBomDb.HasIdw) = True Then
											oRow(EBomDb.Auswahl) = True
										End If
									End If
								Next
							Next
						Catch ex As Exception
							ErrorCommon.Checkerror(ex, 0)
						End Try
					Case 2
						Dim frm As New frm_Select_Bom

						' The dialog works on the same table object, so its edits to column 0
						' become the selection. Cancel stops the run before anything is output.
						frm._myBomDb = _myBomDb
						frm.ShowDialog()
						If frm.DialogResult = DialogResult.Cancel Then
							Return
						End If

						_myBomDb = frm._myBomDb

						' The cover check box is honoured only in assembly mode. In assembly mode,
						' filter modes 0 and 1 always process the cover.
						lDeckBlatt = frm.cb_MitDeckBlatt.Checked

				End Select

				PrintPdf(_myCfg, "", "", True, 1, Nothing)

				myInvTools.SendToInfoWnd("Einstellungen :")
				myInvTools.SendToInfoWnd("Konfiguration .........:" & _myCfg.FullXmlFileName)
				myInvTools.SendToInfoWnd("Dateivorlage für ...")
				myInvTools.SendToInfoWnd("das Deckblatt..........: " & _myCfg.Pdf.PdfHeadNameIDW)
				myInvTools.SendToInfoWnd("die Einzelteil IDW.....: " & _myCfg.Pdf.PdfRowNameIDW)
				myInvTools.SendToInfoWnd("die Einzelteil IPT/IAM.: " & _myCfg.Pdf.PdfRowNameIAM)
				myInvTools.SendToInfoWnd("----")


				' The assembly's own property sets become the evaluator context for the whole run.
				' The row context starts cleared, so the cover sheet sees no BOM row.
				If _bomModus = EBomModus.Iam Then
					Dim oDoc As AssemblyDocument = _oApp.ActiveDocument

					myEvalFunctions.GetProperty("", oDoc.PropertySets)
					myEvalFunctions.GetBomRow("", Nothing, Nothing)

					If (nFltMode = 1) Or (nFltMode = 0) Then
						myInvTools.SendToInfoWnd("Erst mal das Deckblatt -> IAM")
						' The assembly's drawing is output as the cover with lClose True, so it is
						' closed after export.
						LookForIdws(oDoc.FullFileName, True, True)
					End If

					If (nFltMode = 2) Then
						If lDeckBlatt Then
							myInvTools.SendToInfoWnd("Auswahl mit dem Deckblatt -> IAM")
							LookForIdws(oDoc.FullFileName, True, True)
						End If
					End If

				Else
					' In drawing mode the active drawing is the cover and stays open (lClose
					' False); manual selection mode produces no cover here.
					Dim oDoc As DrawingDocument = _oApp.ActiveDocument

					myEvalFunctions.GetProperty("", oDoc.PropertySets)
					myEvalFunctions.GetBomRow("", Nothing, Nothing)

					If (nFltMode = 1) Or (nFltMode = 0) Then
						myInvTools.SendToInfoWnd("Erst mal das Deckblatt -> IDW")
						LookForIdws(oDoc.FullFileName, False, True)
					End If

				End If

				_cInfoMsg = "Abarbeiten der Stückliste ..."
				_oApp.StatusBarText = _cInfoMsg
				myInvTools.SendToInfoWnd(_cInfoMsg)
				myInvTools.SendToInfoWnd("----")

				' Columns used here: 6 = drawing found, 0 = selected, 3 = model file, 8 = item
				' number.
				For Each nRow As DataRow In _myBomDb.Rows

					If nRow.Item(6) = True Then 'Idw vorhanden ?
						If nRow.Item(0) = True Then 'Drucken ?

							myInvTools.SendToInfoWnd("Pos. Nr : " & nRow.Item(8).ToString &
													 " - " & Path.GetFileName(nRow.Item(3).ToString))
							myInvTools.SendToInfoWnd("-  ")

							If (_bomModus = EBomModus.Iam) Then
								' For assemblies, the matching BOM row is searched by file name
								' for each component so templates can read its data. The row
								' context is cleared again once the drawing has been processed.
								_cBomFile = nRow.Item(3).ToString
								SuchPropertySet(cModus)
								myEvalFunctions.GetBomRow("", _bomRow, _bomProp)
							End If
							If (_bomModus = EBomModus.Idw) Then
								' In drawing mode, the parts-list row for the file becomes the
								' evaluator context instead.
								SetRowValue(nRow.Item(3).ToString)
							End If
							' lClose True closes each component drawing after its exports.
							LookForIdws(nRow.Item(3).ToString, True)
							If (_bomModus = EBomModus.Iam) Then
								myEvalFunctions.GetBomRow("", Nothing, Nothing)
							End If

						End If
					End If

				Next
				' Clears the document context once all rows are done.
				myEvalFunctions.GetProperty("", Nothing)

				' Explorer opens with the cover file selected, but only in copy mode and only if a
				' cover target path was produced.
				If _lOpenFolder Then
					If _cPdfSet = "kopieren nach ..." Then
						If _cDeckBlattName.Length > 0 Then
							Process.Start("explorer.exe", "/select," & _cDeckBlattName)
						End If
					End If
				End If

			Catch ex As Exception
				ErrorCommon.Checkerror(ex, 0)
			End Try
		End Sub

		''' <summary>
		''' Finds the first visible parts-list row whose first referenced file equals cFilename,
		''' ignoring case, and hands it to the evaluator. If no row matches, the context is left
		''' unchanged.
		''' </summary>
		Private Sub SetRowValue(ByVal cFilename As String)
			Dim oDoc As DrawingDocument = _oApp.ActiveDocument
			Dim oSheet As Sheet = oDoc.ActiveSheet
			Dim oPlist As PartsList = oSheet.PartsLists.Item(1)
			Try

				For Each oPListRow As PartsListRow In oPlist.PartsListRows
					If oPListRow.Visible Then
						If cFilename.ToLower = oPListRow.ReferencedFiles.Item(1).FullFileName.ToLower Then
							myEvalFunctions.GetBomRow("", oPListRow, Nothing)
							Exit For
						End If
					End If
				Next
			Catch ex As Exception
				ErrorCommon.Checkerror(ex, 0)
			End Try
		End Sub

		''' <summary>
		''' Produces and distributes the outputs for one model or drawing file. For example,
		''' "C:\W\Teil.ipt" gives drawing "C:\W\Teil.idw", PDF "C:\W\Teil.idw.pdf", DXF
		''' "C:\W\Teil.idw.dxf.zip", STEP "C:\W\Teil.ipt.stp.zip" and XLS "C:\W\Teil.xls". Each
		''' export is regenerated only when missing or not newer than its source; the PDF is then
		''' stamped or not, and printed or copied. lKopfBlatt selects the cover stamp and enables
		''' XLS, and lClose closes opened drawings.
		''' </summary>
		Private Sub LookForIdws(ByVal cFileName As String,
								ByVal lClose As Boolean,
								Optional ByVal lKopfBlatt As Boolean = False)

			Dim cLogSession As String = "LookForIdws : " & IO.Path.GetFileName(cFileName)
			Dim myLog As New ClsLog(cLogSession)
			Dim cStampName As String

			Dim cExt As String = Path.GetExtension(cFileName).Replace(".", "").ToUpper
			Dim cIdwFile As String = Path.GetFileNameWithoutExtension(cFileName)
			Dim cIdwFolder As String = Path.GetDirectoryName(cFileName) & "\"

			' All model types share the "IXX" marker, which gates STEP export and copying; a
			' drawing keeps "IDW".
			If cExt = "IPT" Or cExt = "IAM" Or cExt = "IPN" Then cExt = "IXX"

			Dim cIdwPath As String = cIdwFolder & cIdwFile & ".idw"
			' A drawing not found beside the model is looked up by file name anywhere under the
			' Inventor workspace. The PDF and DXF paths then follow that drawing, while the XLS
			' path stays in the model's folder. If no drawing is found the path is Nothing, and
			' only the missing drawing is reported.
			If Not File.Exists(cIdwPath) Then
				cIdwPath = SearchIdw(_oApp.FileLocations.Workspace, Path.GetFileName(cIdwPath))
			End If

			Dim cXlsPath As String = cIdwFolder & cIdwFile & ".xls"
			Dim cDxfPath As String = cIdwPath & ".dxf.zip"
			Dim cPdfPath As String = cIdwPath & ".pdf"
			Dim cStpPath As String = cFileName & ".stp.zip"


			If lKopfBlatt Then
				cStampName = _cStampKopf
			Else
				cStampName = _cStampZeil
			End If

			myLog.Log("Parameter", "cFileName   ", cFileName)
			myLog.Log("Parameter", "EXT         ", cExt)
			myLog.Log("Parameter", "lClose      ", lClose.ToString)
			myLog.Log("Parameter", "lKopfBlatt    ", lKopfBlatt.ToString)
			myLog.Log("Parameter", "_cStampKopf    ", _cStampKopf)
			myLog.Log("Parameter", "_cStampZeil    ", _cStampZeil)


			If File.Exists(cIdwPath) Then

				myInvTools.SendToInfoWnd("Dateistatus ...")
				myInvTools.SendToInfoWnd("IDW : " & File.GetLastWriteTime(cIdwPath) & " - " & cIdwPath)

				' The >= comparison also regenerates when the times are equal. Example: drawing
				' saved 10:00 and PDF from 09:59 means export; PDF from 10:05 means the existing
				' PDF is reused.
				If (Not File.Exists(cPdfPath)) Or (File.GetLastWriteTime(cIdwPath) >= File.GetLastWriteTime(cPdfPath)) Then
					If File.Exists(cPdfPath) Then
						myInvTools.SendToInfoWnd("PDF = " & File.GetLastWriteTime(cPdfPath) & " - " & cPdfPath)
					Else
						myInvTools.SendToInfoWnd("PDF =  - fehlt  - " & cPdfPath)
					End If
					Dim cPDFIni As String = _myCfg.Inv.PdfIni
					' Opens the drawing visibly (second argument True); myInvExpCls exports it
					' with the INI file from the configuration, unzipped for PDF.
					Dim DrgDoc As Inventor.Document = _oApp.Documents.Open(cIdwPath, True)
					Dim myExp As New myInvExpCls(DrgDoc)
					myLog.LogFile("DxfMode", "cIDWFileName", cIdwPath)
					myLog.LogFile("DxfMode", "cPDFFileName", cPdfPath)
					myLog.LogFile("DxfMode", "INI_PDF ", cPDFIni)
					myExp.ParameterFile = cPDFIni
					myExp.Format = myInvExpCls.ExportFormat.PDF
					myExp.ExportFileName = cPdfPath
					myExp.Zippen = False
					myExp.PublishFile()
					myExp.Close()
					' Close(True) closes without saving. When lClose is False, the drawing stays
					' open.
					If lClose Then
						DrgDoc.Close(True)
					End If

				End If
				myInvTools.SendToInfoWnd("PDF : " & File.GetLastWriteTime(cPdfPath) & " - " & cPdfPath)

				If _lDxfMode Then
					myLog.Log("DxfMode", "DxfMode", "True")
					myLog.LogFile("DxfMode", "cDXFFileName", cDxfPath)
					' Same freshness rule as the PDF, comparing the drawing with the zipped DXF.
					If (Not File.Exists(cDxfPath)) Or (File.GetLastWriteTime(cIdwPath) >= File.GetLastWriteTime(cDxfPath)) Then
						If File.Exists(cDxfPath) Then
							myInvTools.SendToInfoWnd("DXF = " & File.GetLastWriteTime(cDxfPath).ToString & " - " & cDxfPath)
						Else
							myInvTools.SendToInfoWnd("DXF =  - fehlt  - " & cDxfPath)
						End If

						Dim DrgDoc As Inventor.Document = _oApp.Documents.Open(cIdwPath, True)
						Dim myExp As New myInvExpCls(DrgDoc)
						Dim cDxfIni As String = _myCfg.Inv.DxfIni
						myLog.LogFile("DxfMode", "cIDWFileName", cIdwPath)
						myLog.LogFile("DxfMode", "cDXFFileName", cDxfPath)
						myLog.LogFile("DxfMode", "INI_SPD_DXF", cDxfIni)
						myExp.ParameterFile = cDxfIni
						myExp.Format = myInvExpCls.ExportFormat.DXF
						myExp.ExportFileName = cDxfPath
						myExp.Zippen = True
						myExp.PublishFile()
						myExp.Close()
						If lClose Then
							DrgDoc.Close(True)
						End If
					End If
					myInvTools.SendToInfoWnd("DXF : " & File.GetLastWriteTime(cDxfPath).ToString & " - " & cDxfPath)
				End If

				' XLS is produced only for the cover sheet.
				If _lXlsCopy And lKopfBlatt Then
					myLog.Log("XlsMode", "XlsMode", "True")
					myLog.Log("XlsMode", "cXLSFileName", cXlsPath)
					If (Not File.Exists(cXlsPath)) Or (File.GetLastWriteTime(cIdwPath) >= File.GetLastWriteTime(cXlsPath)) Then
						If File.Exists(cXlsPath) Then
							myInvTools.SendToInfoWnd("XLS = " & File.GetLastWriteTime(cXlsPath).ToString & " - " & cXlsPath)
						Else
							myInvTools.SendToInfoWnd("XLS =  - fehlt  - " & cXlsPath)
						End If
						myLog.LogFile("XLSMode", "IDW Datei", cIdwPath)
						myLog.LogFile("XLSMode", "XLS Datei", cXlsPath)
						Dim DrgDoc As Inventor.Document = _oApp.Documents.Open(cIdwPath, True)
						Dim myExp As New myInvExpCls(DrgDoc)
						myExp.Format = myInvExpCls.ExportFormat.XLS
						myExp.ExportFileName = cXlsPath
						myExp.Zippen = True
						myExp.PublishFile()
						myExp.Close()
						If lClose Then
							DrgDoc.Close(True)
						End If
					End If
					myInvTools.SendToInfoWnd("XLS : " & File.GetLastWriteTime(cXlsPath).ToString & " - " & cXlsPath)
				End If

				' STEP is exported from the model itself, only for component rows, and freshness
				' compares the model file's time. The model document is closed after export
				' whatever lClose is.
				If Not lKopfBlatt And _lStpMode And (cExt = "IXX") Then
					myLog.Log("StpMode", "StpMode", "True")
					myLog.Log("StpMode", "cSTPFileName", cStpPath)
					If (Not File.Exists(cStpPath)) Or (File.GetLastWriteTime(cFileName) >= File.GetLastWriteTime(cStpPath)) Then
						If File.Exists(cStpPath) Then
							myInvTools.SendToInfoWnd("STP = " & File.GetLastWriteTime(cStpPath).ToString & " - " & cStpPath)
						Else
							myInvTools.SendToInfoWnd("STP =  - fehlt  - " & cStpPath)
						End If
						Dim cStpIni As String = _myCfg.Inv.StpIni
						myLog.LogFile("STPMode", "cFileName", cFileName)
						myLog.LogFile("STPMode", "cSTPFileName", cStpPath)
						myLog.LogFile("STPMode", "INI_SPD_STP", cStpIni)
						Dim DrgDoc As Inventor.Document = _oApp.Documents.Open(cFileName, True)
						Dim myExp As New myInvExpCls(DrgDoc)
						myExp.ParameterFile = cStpIni
						myExp.Format = myInvExpCls.ExportFormat.STP
						myExp.ExportFileName = cStpPath
						myExp.Zippen = True
						myExp.PublishFile()
						DrgDoc.Close(True)
						' Appends the exporter's log to this session log.
						myLog.Append = myExp.Log
					End If
					myInvTools.SendToInfoWnd("STP : " & File.GetLastWriteTime(cStpPath).ToString & " - " & cStpPath)
				End If

				myInvTools.SendToInfoWnd("----")

				' Without a stamp, the generated PDF is used directly. With a stamp, a temporary
				' stamped copy is used, so the cached PDF beside the drawing stays unstamped and
				' its timestamp still drives the freshness check.
				If cStampName = "keiner" Then
					If _cPdfSet = "kopieren nach ..." Then
						' In copy mode, each output is copied next to the evaluated target name;
						' DXF, XLS and STEP follow the same conditions that governed their export.
						Dim cPDFZiel As String = CopyFileName(lKopfBlatt, _bomModus, myLog)
						If lKopfBlatt Then _cDeckBlattName = cPDFZiel
						CopyPdf(cPdfPath, cPDFZiel, myLog)
						If _lDxfMode Then CopyDXF(cDxfPath, cPDFZiel, myLog)
						If _lXlsCopy And lKopfBlatt Then CopyXls(cXlsPath, cPDFZiel, myLog)
						If Not lKopfBlatt And _lStpMode And (cExt = "IXX") Then CopySTP(cStpPath, cPDFZiel, myLog)
					Else
						' Not lClose is passed as PrintPdf's lKopfBlatt argument, which PrintPdf
						' only logs.
						PrintPdf(_myCfg, cPdfPath, _cPdfSet, Not lClose, _bomModus, myLog)
					End If

				Else

					' GetTempFileName creates an empty .tmp file. A sibling name ending in .PDF
					' holds the copy, and both files are deleted afterwards.
					Dim cPdfTempBase As String = IO.Path.GetTempFileName
					Dim cPdfTemp As String = cPdfTempBase.ToUpper.Replace(".TMP", ".PDF")
					File.Copy(cPdfPath, cPdfTemp)
					' Stamping happens on the temporary copy before it is printed or copied.
					StampFile(cPdfTemp, _myCfg, cStampName, myLog)
					myInvTools.SendToInfoWnd("Stempel : " & cStampName)
					If _cPdfSet = "kopieren nach ..." Then
						Dim cPDFZiel As String = CopyFileName(lKopfBlatt, _bomModus, myLog)
						If lKopfBlatt Then _cDeckBlattName = cPDFZiel
						CopyPdf(cPdfTemp, cPDFZiel, myLog)
						If _lDxfMode Then CopyDXF(cDxfPath, cPDFZiel, myLog)
						If _lXlsCopy And lKopfBlatt Then CopyXls(cXlsPath, cPDFZiel, myLog)
						If Not lKopfBlatt And _lStpMode And (cExt = "IXX") Then CopySTP(cStpPath, cPDFZiel, myLog)
					Else
						PrintPdf(_myCfg, cPdfTemp, _cPdfSet, Not lClose, _bomModus, myLog)
					End If
					Try
						' Delete failures are reported but do not stop the run.
						File.Delete(cPdfTemp)
						File.Delete(cPdfTempBase)
					Catch ex As Exception
						ErrorCommon.Checkerror(ex, 0)
					End Try
				End If
				myInvTools.SendToInfoWnd("----")

			Else
				' Reached when no drawing exists beside the file or anywhere in the workspace.
				myInvTools.SendToInfoWnd("IDW : " & cIdwPath & "es liegt keine Zeichnung vor ...")

			End If
			myInvTools.SendToInfoWnd("====")
			myLog.WriteLog(SiAuto.Main, Nothing)

		End Sub

		''' <summary>
		''' Reports whether a drawing exists for the model: first beside it with the extension
		''' swapped (e.g. "C:\W\Bg.iam" gives "C:\W\BG.IDW"), otherwise anywhere under the
		''' workspace. It is called for every BOM row, and each fallback walks the workspace tree
		''' again.
		''' </summary>
		Private Function CheckForIdws(ByVal cFileName As String) As Boolean
			Dim cIdwPath As String = Path.ChangeExtension(cFileName, ".idw").ToUpper
			cIdwPath = cIdwPath.ToUpper.Replace(".IAM", ".IDW")
			If Not File.Exists(cIdwPath) Then
				cIdwPath = SearchIdw(_oApp.FileLocations.Workspace, Path.GetFileName(cIdwPath))
				Return File.Exists(cIdwPath)
			Else
				Return True
			End If
		End Function

#End Region

#Region "Idw search"

		''' <summary>
		''' Returns the first workspace drawing whose file name equals cIdw ignoring case, or
		''' Nothing when none does. With duplicate names, the result depends on directory
		''' enumeration order.
		''' </summary>
		Private Function SearchIdw(ByVal cPath As String, ByVal cIdw As String) As String
			Dim allNames As New List(Of String)
			Dim sequence As IEnumerable(Of String)

			GetAllIdwInWorkSpace(cPath, allNames)
			sequence = allNames.Where(Function(cIdw0) Path.GetFileName(cIdw0).ToLower = cIdw.ToLower)
			Return sequence.ElementAtOrDefault(0)

		End Function

		''' <summary>
		''' Recursively collects every .idw under strpath into lstfiles, skipping any folder whose
		''' path contains "oldversions" in any case. Exceptions are swallowed per folder: a failure
		''' while listing one folder drops the rest of that folder's listing, but the caller's loop
		''' continues with its siblings.
		''' </summary>
		Private Sub GetAllIdwInWorkSpace(ByVal strpath As String, ByRef lstfiles As List(Of String))
			Try
				Dim files As String() = Directory.GetFiles(strpath, "*.idw", SearchOption.TopDirectoryOnly)
				lstfiles.AddRange(files)

				Dim folders As String() = Directory.GetDirectories(strpath, "*.*", SearchOption.TopDirectoryOnly)
				For Each folder As String In folders
					If (folder.ToLower.Contains("oldversions")) Then
					Else
						GetAllIdwInWorkSpace(folder, lstfiles)
					End If
				Next

			Catch ex As UnauthorizedAccessException
			Catch ex As Exception
			End Try
		End Sub

#End Region

#Region "BOM-Table"

		''' <summary>
		''' Creates a new _myBomDb for the run. The first ten columns are fixed so other methods can
		''' address them by index 0–9. Extra columns come from the PDF_COL configuration (assembly)
		''' or the parts-list columns (drawing) and start at index 10. Errors are reported, leaving
		''' a table with whatever was read.
		''' </summary>
		Private Sub BuildBomDb(Optional ByVal cArt As String = "")
			myInvTools.SendToInfoWnd("Stückliste lesen ...")
			Try

				_myBomDb = New DataTable("BOM")

				' Column 0 is the only Boolean column; the others default to String, so values
				' stored there, such as booleans and numbers, become text like "True".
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

					Dim aData As ArrayList = _myCfg.ReadXmlArray("PDF_COL")

					Dim oDoc As AssemblyDocument = _oApp.ActiveDocument
					Dim oBOM As BOM = oDoc.ComponentDefinition.BOM
					Dim oBOMView As BOMView

					Try
						' cArt is the view name chosen in the dialog. If the view cannot be
						' fetched, the user is told how to enable it, and the exception is
						' rethrown to the outer catch, leaving a table with only the fixed
						' columns.
						oBOMView = oBOM.BOMViews.Item(cArt)
					Catch ex As Exception
						MessageBox.Show("Stückliste kann nicht aktiviert werden !" & vbNewLine & vbNewLine &
										"Modus " & cArt & vbNewLine & vbNewLine &
										"Bitte Detailgenauigkeit auf Hauptansicht setzen und Stückliste manuel aktivieren!", "Fehler ...",
										MessageBoxButtons.OK, MessageBoxIcon.Warning)
						Throw
					End Try

					' Column order follows PDF_COL, which AddNewIamRowBom relies on when filling
					' columns from index 10.
					For Each aSet As Object In aData
						_myBomDb.Columns.Add(New DataColumn(CType(aSet(EProps.DisplayName), String)))
					Next

					RekursivBom(oBOMView.BOMRows, aData)

					Try
						' Sorts by the first PDF_SORT entry's display name. ToTable with distinct
						' True also drops rows that are identical in every column. If sorting
						' fails, the unsorted table is kept.
						Dim aSort As ArrayList = _myCfg.ReadXmlArray("PDF_SORT")
						With _myBomDb.DefaultView
							.Sort = aSort(0)(EProps.DisplayName).ToString
							_myBomDb = .ToTable("BOMS", True)
						End With
					Catch ex As Exception
						ErrorCommon.Checkerror(ex, 0)
					End Try

				Else
					Dim oDoc As DrawingDocument = _oApp.ActiveDocument
					Dim oSheet As Sheet = oDoc.ActiveSheet
					Dim oPlist As PartsList = oSheet.PartsLists.Item(1)

					For Each oCol As PartsListColumn In oPlist.PartsListColumns()
						' Dots become underscores, which also keeps a title like "Pos." from
						' colliding with the fixed "Pos." column, since a DataTable rejects
						' duplicate column names.
						_myBomDb.Columns.Add(New DataColumn(oCol.Title.Replace(".", "_")))
					Next

					_nStart = 1
					' _nMax counts hidden rows too, while only visible rows are added.
					_nMax = oPlist.PartsListRows.Count
					For Each oPListRow As PartsListRow In oPlist.PartsListRows
						If oPListRow.Visible Then
							AddNewIdwRowBom(_myBomDb, oPListRow)
						End If
						_nStart += 1
					Next

				End If
			Catch ex As Exception
				ErrorCommon.Checkerror(ex, 0)
				myInvTools.SendToInfoWnd("Fehler " & ex.Message)
			End Try
			myInvTools.SendToInfoWnd("Stückliste gelesen ...")
			myInvTools.SendToInfoWnd("")
		End Sub

		''' <summary>
		''' Walks BOM rows, keeping only normal, purchased and inseparable structures; rows with
		''' other structures are skipped together with their children. An error on a row, such as a
		''' component whose file cannot be resolved, is reported with the counters, and the walk
		''' continues.
		''' </summary>
		Private Sub RekursivBom(ByVal oChild As Object,
								ByVal aData As ArrayList)
			For Each oBomRow As BOMRow In oChild
				Try
					If oBomRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kNormalBOMStructure Or
						oBomRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kPurchasedBOMStructure Or
						oBomRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kInseparableBOMStructure Then
						AddNewIamRowBom(_myBomDb, oBomRow, aData)
					End If
					_nStart += 1
				Catch ex As Exception
					myInvTools.SendToInfoWnd(_nStart.ToString & " - " & _nMax.ToString & " - " & "Dateireferenz fehlt !")
				End Try
			Next
		End Sub

		''' <summary>
		''' Adds one row per distinct file. Children are visited before the row itself is filled, so
		''' subassembly members appear before their assembly. The filter check at the end keeps only
		''' the first occurrence of a file, with that occurrence's item number and quantity.
		''' </summary>
		Private Sub AddNewIamRowBom(ByVal dat As DataTable, ByVal oRow As BOMRow, ByVal aData As ArrayList)

			Dim nRow As DataRow = _myBomDb.NewRow

			Dim oCompDef As ComponentDefinition = oRow.ComponentDefinitions.Item(1)
			Dim oDoc As Inventor.Document = oCompDef.Document

			' Virtual components have no child rows to follow.
			If (TypeOf oCompDef Is VirtualComponentDefinition) Then
			Else

				If Not IsNothing(oRow.ChildRows) Then
					RekursivBom(oRow.ChildRows, aData)
				End If
			End If

			nRow.Item(0) = False
			' The drawing check runs for every row, including rows later dropped as duplicates.
			nRow.Item(6) = CheckForIdws(oDoc.FullFileName)
			nRow.Item(7) = 0

			nRow.Item(2) = "..."

			nRow.Item(3) = oDoc.FullFileName
			myInvTools.SendToInfoWnd(_nStart.ToString & " - " & _nMax.ToString & " - " & oDoc.FullFileName)
			Dim cArt As String = "XXX"
			' Anything other than an assembly or part keeps "XXX".
			If oDoc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then cArt = "IAM"
			If oDoc.DocumentType = DocumentTypeEnum.kPartDocumentObject Then cArt = "IPT"
			nRow.Item(4) = cArt

			Dim cModel As String = "XXX"
			If oRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kNormalBOMStructure Then cModel = "Normal"
			If oRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kPurchasedBOMStructure Then cModel = "Gekauft"
			If oRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kInseparableBOMStructure Then cModel = "Unteilbar"
			nRow.Item(5) = cModel

			nRow.Item(8) = oRow.ItemNumber
			nRow.Item(9) = oRow.ItemQuantity

			Dim nAktCol As Integer = 1
			For Each Wert As Object In aData
				Try
					' Reads property Name from the set InternalName. A missing set or property
					' writes a readable placeholder instead of failing the row.
					nRow.Item(nAktCol + 9) = oDoc.PropertySets(Wert(EProps.InternalName))(Wert(EProps.Name)).Value
				Catch ex As Exception
					nRow.Item(nAktCol + 9) = "Prop. unbekannt : " + Wert(EProps.DisplayName)
				End Try
				nAktCol = nAktCol + 1
			Next

			Dim Rows As DataRow()
			' Apostrophes are doubled for the filter syntax, so O'Neil.ipt is searched as
			' 'O''Neil.ipt'.
			Rows = dat.Select("InvFileName = '" & oDoc.FullFileName.Replace("'", "''") & "'")

			If Rows.Count = 0 Then
				dat.Rows.Add(nRow)
			Else
			End If

		End Sub

		''' <summary>
		''' Adds one row for a visible parts-list row, with the type taken from the first referenced
		''' file (IAM, IPT or IPN). Unlike the assembly path there is no duplicate check. The cells
		''' are copied by position into columns 10 onward, matching the order in which BuildBomDb
		''' added the parts-list columns.
		''' </summary>
		Private Sub AddNewIdwRowBom(ByVal dat As DataTable, ByVal oRow As PartsListRow)
			Dim cFileName As String = oRow.ReferencedFiles.Item(1).FullFileName
			Dim nRow As DataRow = _myBomDb.NewRow

			Dim cArt As String = "XXX"

			nRow.Item(0) = False
			nRow.Item(6) = CheckForIdws(cFileName)
			nRow.Item(7) = 0

			If oRow.ReferencedFiles.Item(1).DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then cArt = "IAM"
			If oRow.ReferencedFiles.Item(1).DocumentType = DocumentTypeEnum.kPartDocumentObject Then cArt = "IPT"
			If oRow.ReferencedFiles.Item(1).DocumentType = DocumentTypeEnum.kPresentationDocumentObject Then cArt = "IPN"

			nRow.Item(4) = cArt

			nRow.Item(5) = "..."
			nRow.Item(2) = "..."

			nRow.Item(3) = cFileName
			myInvTools.SendToInfoWnd(_nStart.ToString & " - " & _nMax.ToString & " - " & cFileName)

			Dim nColumns As Integer = oRow.Count
			For i As Integer = 1 To nColumns
				nRow.Item(i + 9) = oRow.Item(i).Value
			Next

			dat.Rows.Add(nRow)
		End Sub

		''' <summary>
		''' Finds the BOM row for _cBomFile in the named view and stores it, with its document's
		''' property sets, in _bomRow and _bomProp. The Inventor session is fetched from the running
		''' object table here rather than taken from _oApp. If no row matches, the fields keep the
		''' values from the previous search.
		''' </summary>
		Private Sub SuchPropertySet(ByVal cModus As String)

			Dim oApp As Inventor.Application = Marshal.GetActiveObject("Inventor.Application")

			Dim oDoc As AssemblyDocument = oApp.ActiveDocument
			Dim oBOM As BOM = oDoc.ComponentDefinition.BOM
			Dim oBOMView As BOMView

			oBOMView = oBOM.BOMViews.Item(cModus)
			' Cleared so the search runs; RekursivSearch sets it when a match is found.
			_lBreak = False

			RekursivSearch(oBOMView.BOMRows)

		End Sub

		''' <summary>
		''' Applies the same structure filter as RekursivBom, so the search sees the same rows that
		''' were listed. Checking _lBreak after each row lets a match deep in the tree stop every
		''' enclosing loop as the recursion unwinds. Errors on a row are ignored.
		''' </summary>
		Private Sub RekursivSearch(ByVal oChild As BOMRowsEnumerator)

			For Each oBomRow As BOMRow In oChild
				Try
					If oBomRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kNormalBOMStructure Or
						oBomRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kPurchasedBOMStructure Or
						oBomRow.ComponentDefinitions.Item(1).BOMStructure = BOMStructureEnum.kInseparableBOMStructure Then
						NextIamRowBom(oBomRow)
					End If
				Catch ex As Exception
				End Try
				If _lBreak Then
					Exit For
				End If
			Next
		End Sub

		''' <summary>
		''' Children are searched before the row itself, so the first match in depth-first order
		''' wins. The comparison is exact and case-sensitive against the path taken from column 3.
		''' </summary>
		Private Sub NextIamRowBom(ByVal oRow As BOMRow)
			Dim oCompDef As ComponentDefinition = oRow.ComponentDefinitions.Item(1)
			If (TypeOf oCompDef Is VirtualComponentDefinition) Then
			Else
				If oRow.ChildRows IsNot Nothing Then
					RekursivSearch(oRow.ChildRows)
				End If
			End If

			If oCompDef.Document.Fullfilename = _cBomFile Then
				_lBreak = True
				_bomRow = oRow
				_bomProp = oCompDef.Document.PropertySets
			End If
		End Sub


#End Region

#Region "pt2mm"

		''' <summary>
		''' Converts points to millimetres with 1 pt ≈ 0.3527 mm. The integer overloads round the
		''' product back to a whole number, e.g. 842 pt → 296.97 → 297.
		''' </summary>
		Public Shared Function pt2mm(ByVal nValue As Long) As Long
			Return nValue * 0.3527
		End Function

		Public Shared Function pt2mm(ByVal nValue As Integer) As Integer
			Return nValue * 0.3527
		End Function

		Public Shared Function pt2mm(ByVal nValue As Double) As Double
			Return nValue * 0.3527
		End Function

		''' <summary>
		''' Converts millimetres to points. For example, a text size of 3.5 mm becomes about 9.92 pt
		''' in the Double overload.
		''' </summary>
		Public Shared Function Mm2Pt(ByVal nValue As Long) As Long
			Return nValue / 0.3527
		End Function

		Public Shared Function Mm2Pt(ByVal nValue As Integer) As Integer
			Return nValue / 0.3527
		End Function

		Public Shared Function Mm2Pt(ByVal nValue As Double) As Double
			Return nValue / 0.3527
		End Function

#End Region

#Region "Interpreter"

		''' <summary>
		''' Executes one stamp command of the form NAME(p1,p2,...) on the selected page. Text
		''' commands first cut out their text and evaluate it; then spaces are removed, up to six
		''' comma-separated parameters are converted to numbers, and the command is dispatched.
		''' Positions are the stamp origin cX/cY plus p1/p2: origin 10/20 with DRAWBOX(5,5,30,10,0)
		''' draws at 15/25. Unknown commands are only logged.
		''' </summary>
		Public Shared Sub Interpreter(ByRef myPdfTool As PDFLibrary_12,
									  ByVal cCommand As String,
									  ByVal cX As String, ByVal cY As String,
									  ByRef myLog As ClsLog)

			Dim nParaStart As Integer = 0
			Dim nStringStart As Integer = 0
			Dim nParaEnd As Integer = 1
			Dim cText As String = ""

			Dim cCom As String
			Dim cPara As String
			Dim cParaF1 As String
			Dim cParaF2 As String
			Dim cParaF3 As String
			Dim cParaF4 As String
			Dim cParaF5 As String
			Dim cParaF6 As String
			Dim nParaF1 As Double = 0
			Dim nParaF2 As Double = 0
			Dim nParaF3 As Double = 0
			Dim nParaF4 As Double = 0
			Dim nParaF5 As Double = 0
			Dim nParaF6 As Double = 0

			' A new evaluator is created for each command; through WithEvents, its variable lookup
			' is bound to InvEval_GetVariable.
			myInvEval = New myEvaluator

			' Lines starting with "#" are comments, and lines shorter than two characters are
			' ignored, so blank lines in a stamp text are harmless.
			If cCommand.StartsWith("#") Then
				Exit Sub
			End If

			If cCommand.Length < 2 Then
				Exit Sub
			End If

			If cCommand.ToUpper.IndexOf("DRAWTEXT", StringComparison.Ordinal) > -1 Or
			   cCommand.ToUpper.IndexOf("DRAWROTATEDTEXT", StringComparison.Ordinal) > -1 Or
			   cCommand.ToUpper.IndexOf("DRAWBARCODE", StringComparison.Ordinal) > -1 Then

				Try
					' DRAWTEXT text starts after the second comma: DRAWTEXT(10,20,Zeichnung)
					' yields "Zeichnung". DRAWROTATEDTEXT skips three commas and DRAWBARCODE five.
					' Commas inside the text are kept because the text runs up to the last ")".
					If cCommand.ToUpper.IndexOf("DRAWTEXT", StringComparison.Ordinal) > -1 Then
						nStringStart = cCommand.IndexOf(",", StringComparison.Ordinal) + 1
						Dim tmp As String = cCommand.Substring(nStringStart)
						nStringStart = nStringStart + tmp.IndexOf(",", StringComparison.Ordinal) + 1
					End If

					If cCommand.ToUpper.IndexOf("DRAWROTATEDTEXT", StringComparison.Ordinal) > -1 Then
						nStringStart = cCommand.IndexOf(",", StringComparison.Ordinal) + 1
						Dim tmp As String = cCommand.Substring(nStringStart)
						nStringStart = nStringStart + tmp.IndexOf(",", StringComparison.Ordinal) + 1
						tmp = cCommand.Substring(nStringStart)
						nStringStart = nStringStart + tmp.IndexOf(",", StringComparison.Ordinal) + 1
					End If

					If cCommand.ToUpper.IndexOf("DRAWBARCODE", StringComparison.Ordinal) > -1 Then
						nStringStart = cCommand.IndexOf(",", StringComparison.Ordinal) + 1
						Dim tmp As String = cCommand.Substring(nStringStart)
						nStringStart = nStringStart + tmp.IndexOf(",", StringComparison.Ordinal) + 1
						tmp = cCommand.Substring(nStringStart)
						nStringStart = nStringStart + tmp.IndexOf(",", StringComparison.Ordinal) + 1
						tmp = cCommand.Substring(nStringStart)
						nStringStart = nStringStart + tmp.IndexOf(",", StringComparison.Ordinal) + 1
						tmp = cCommand.Substring(nStringStart)
						nStringStart = nStringStart + tmp.IndexOf(",", StringComparison.Ordinal) + 1
						tmp = cCommand.Substring(nStringStart)
						nStringStart = nStringStart + tmp.IndexOf(",", StringComparison.Ordinal) + 1
					End If

					nParaEnd = cCommand.LastIndexOf(")", StringComparison.Ordinal)
					cText = cCommand.Substring(nStringStart, nParaEnd - nStringStart)

					Try
						myLog.Log("Interpreter", "Text vor Eval .. ", cText)
						' The text is an evaluator expression, so it can use properties and VALUE
						' variables. If evaluation fails, the error is logged and the raw text is
						' drawn.
						cText = myInvEval.Eval(cText).ToString
						myLog.Log("Interpreter", "Text Nach Eval . ", cText)
					Catch ex As Exception
						myLog.Log("Interpreter", "Error", ex.Message)
						myLog.Log("Interpreter", "Error", ex.StackTrace)
						If ex.InnerException IsNot Nothing Then
							myLog.Log("Interpreter", "Error", ex.InnerException.Message)
							myLog.Log("Interpreter", "Error", ex.InnerException.StackTrace)
						End If
						ErrorCommon.Checkerror(ex, 0)
					End Try


				Catch ex As Exception
					' For a malformed text command, such as one without a closing parenthesis, the
					' exception message becomes the drawn text.
					cText = ex.Message
				End Try

			End If

			' Removing spaces here affects only the parameter parsing; cText was extracted
			' earlier.
			cCommand = cCommand.Replace(" ", "")
			' The command name is everything before the first "(" in upper case, so command names
			' are case-insensitive.
			cCom = cCommand.Split(New Char() {"("c})(0).ToUpper
			nStringStart = cCommand.IndexOf("(", StringComparison.Ordinal) + 1
			nParaEnd = cCommand.IndexOf(")", StringComparison.Ordinal)
			' Without a proper "(...)", the whole command string is treated as the parameter list.
			If (nStringStart > 0) And (nStringStart < nParaEnd) Then
				cPara = cCommand.Substring(nStringStart, nParaEnd - nStringStart)
			Else
				cPara = cCommand
			End If
			Try
				' Each parameter is converted separately, and a missing or non-numeric one leaves
				' its value at 0; the text piece of a text command is one of these. Dots become
				' commas before the implicit String-to-Double conversion, which follows the
				' current culture.
				cParaF1 = cPara.Split(New Char() {","c})(0)
				nParaF1 = cParaF1.Replace(".", ",")
			Catch
			End Try
			Try
				cParaF2 = cPara.Split(New Char() {","c})(1)
				nParaF2 = cParaF2.Replace(".", ",")
			Catch
			End Try
			Try
				cParaF3 = cPara.Split(New Char() {","c})(2)
				nParaF3 = cParaF3.Replace(".", ",")
			Catch
			End Try
			Try
				cParaF4 = cPara.Split(New Char() {","c})(3)
				nParaF4 = cParaF4.Replace(".", ",")
			Catch
			End Try
			Try
				cParaF5 = cPara.Split(New Char() {","c})(4)
				nParaF5 = cParaF5.Replace(".", ",")
			Catch
			End Try
			Try
				cParaF6 = cPara.Split(New Char() {","c})(5)
				nParaF6 = cParaF6.Replace(".", ",")
			Catch
			End Try

			' The stamp origin comes from the stamp row; a non-numeric value throws out of
			' Interpreter into StampFile's catch.
			Dim nX As Double = CType(cX, Double)
			Dim nY As Double = CType(cY, Double)

			' Unit mode 1 is set only around the drawing call, and mode 0 is restored afterwards.
			myPdfTool.SetMeasurementUnits(1)

			Select Case cCom
				Case "SETORIGIN"
					myPdfTool.SetOrigin(nParaF1)
					cCommand = "SETORIGIN (" & nParaF1.ToString & " ) "
				Case "SETTEXTSIZE"
					' The text size is given in millimetres in the stamp and converted to points
					' here.
					myPdfTool.SetTextSize(Mm2Pt(nParaF1))
					cCommand = "SETTEXTSIZE (" & nParaF1.ToString & " ) "
				Case "SETTEXTUNDERLINE"
					myPdfTool.SetTextUnderline(nParaF1)
					cCommand = "SETTEXTUNDERLINE (" & nParaF1.ToString & " ) "
				Case "SETTRANSPARENCY"
					myPdfTool.SetTransparency(nParaF1)
					cCommand = "SETTRANSPARENCY (" & nParaF1.ToString & " ) "
				Case "SETFILLCOLOR"
					myPdfTool.SetFillColor(nParaF1, nParaF2, nParaF3)
					cCommand = "SETFILLCOLOR (" & nParaF1.ToString & " , " & nParaF2.ToString & " , " & nParaF3.ToString & " ) "
				Case "SETTEXTCOLOR"
					myPdfTool.SetTextColor(nParaF1, nParaF2, nParaF3)
					cCommand = "SETTEXTCOLOR (" & nParaF1.ToString & " , " & nParaF2.ToString & " , " & nParaF3.ToString & " ) "
				Case "DRAWBOX"
					' Width, height and style are passed as given; only the position gets the
					' origin added.
					myPdfTool.DrawBox(nX + nParaF1, nY + nParaF2,
									  nParaF3, nParaF4, nParaF5)
					cCommand = "DRAWBOX (" &
							   (nX + nParaF1).ToString & " , " &
							   (nY + nParaF2).ToString & " , " &
							   nParaF3.ToString & " , " &
							   nParaF4.ToString & " , " &
							   nParaF5.ToString & " )"
				Case "DRAWTEXT"
					myPdfTool.DrawText(nX + nParaF1, nY + nParaF2, cText)
					cCommand = "DRAWTEXT (" & (nX + nParaF1).ToString & " , " & (nY + nParaF2).ToString & " , " & """" & cText & """" & " )"
				Case "DRAWROTATEDTEXT"
					myPdfTool.DrawRotatedText(nX + nParaF1, nY + nParaF2, nParaF3, cText)
					cCommand = "DRAWROTATEDTEXT (" & (nX + nParaF1).ToString & " , " & (nY + nParaF2).ToString & " , " & nParaF3.ToString & " , " & """" & cText & """" & " )"
				Case "DRAWBARCODE"
					myPdfTool.DrawBarcode(nX + nParaF1, nY + nParaF2, nParaF3, nParaF4, cText, nParaF5, nParaF6)
					cCommand = "DRAWBARCODE (" & (nX + nParaF1).ToString & " , " & (nY + nParaF2).ToString & " , " & nParaF3.ToString & " , " & nParaF4.ToString & " , " & cText & " , " & nParaF5.ToString & " , " & nParaF6.ToString & " )"
				Case "NORMALIZEPAGE"
					myPdfTool.NormalizePage(nParaF1)
					cCommand = "NORMALIZEPAGE (" & nParaF1.ToString & " )"
				' Only the command is logged; the page is left unchanged.
				Case Else
					myLog.Log("Interpreter", "Stempel Befehl unbekannt ! ", cCommand)
			End Select

			myPdfTool.SetMeasurementUnits(0)
			' cCommand was rewritten in each case to show the absolute coordinates actually used.
			myLog.Log("Interpreter", "Command : ", cCommand)
		End Sub

#End Region

#Region "Print + Copy"

		''' <summary>
		''' Prints each page with every printer-setting row whose MediaBox contains the page's size
		''' key, so a page can be printed by several rows or by none. Each match creates a custom
		''' printer for the row's printer name, applies the non-empty option columns translated
		''' through GetValue, and prints only that page. Pages without a match set JOBERR and add a
		''' message to JOBTXT. lKopfBlatt and copyArt are only logged.
		''' </summary>
		Public Sub PrintPdf(cfg As myCfgCls,
							ByVal cPdfFile As String,
							ByVal cPdfStettings As String,
							ByVal lKopfBlatt As Boolean,
							ByVal copyArt As EBomModus,
							ByRef myLog As ClsLog)

			' An empty path returns before myLog is used, so Nothing is accepted for myLog in that
			' case.
			If cPdfFile.Length = 0 Then Exit Sub

			myLog.Log("PrintPdf", "cPdfFile", cPdfFile)
			myLog.Log("PrintPdf", "cPdfStettings", cPdfStettings)
			myLog.Log("PrintPdf", "lKopfBlatt", lKopfBlatt.ToString)
			myLog.Log("PrintPdf", "copyArt", copyArt.ToString)
			myLog.Log("PrintPdf", "cPCopyArtdfFile", cPdfFile)

			Dim myPdfTool As PDFLibrary_12
			Dim nPage As Integer
			Dim nValue As Integer
			Dim nPrintOptions As Integer

			' This read is outside the Try below, so an exception while reading the setting table
			' reaches the caller.
			Dim aSetting As ArrayList = cfg.ReadXmlArray(cPdfStettings)

			Try
				myPdfTool = GetPdfLibrary_12()
				myPdfTool.LoadFromFile(cPdfFile, "")
				myLog.Log("PrintPdf", "Seiten in PDF", myPdfTool.PageCount.ToString)

				For nPage = 1 To myPdfTool.PageCount
					myPdfTool.SelectPage(nPage)
					Dim cMediaBox As String = pt2mm(myPdfTool.PageWidth).ToString("0000") &
											  "_" & pt2mm(myPdfTool.PageHeight).ToString("0000")
					myLog.Log("PrintPdf", "Seite in PDF", nPage.ToString)

					Dim lFound As Boolean = False

					For Each aSet As Object In aSetting
						Dim cSet As String = aSet(Pdf.SetNr).ToString
						cSet = " - " & cSet

						myLog.Log("PrintPdf" & cSet, "cMediaBox", cMediaBox)
						If aSet(Pdf.MediaBox).ToString.IndexOf(cMediaBox, StringComparison.Ordinal) >= 0 Then
							lFound = True

							myLog.Log("PrintPdf" & cSet, "cMediaBox", cMediaBox)
							myLog.Log("PrintPdf" & cSet, "Set            ", aSet(0).ToString & " - " & cMediaBox)
							myLog.Log("PrintPdf" & cSet, "Printer        ", aSet(Pdf.Printer).ToString)
							myLog.Log("PrintPdf" & cSet, "   PDF_SHEET        ", aSet(Pdf.PDF_SHEET).ToString)
							myLog.Log("PrintPdf" & cSet, "   PDF_COLOR        ", GetValue(Pdf.PDF_COLOR.ToString, aSet(Pdf.PDF_COLOR).ToString))
							myLog.Log("PrintPdf" & cSet, "   PDF_QUALITY      ", GetValue(Pdf.PDF_QUALITY.ToString, aSet(Pdf.PDF_QUALITY).ToString))
							myLog.Log("PrintPdf" & cSet, "   PDF_ORIANTATION  ", GetValue(Pdf.PDF_ORIANTATION.ToString, aSet(Pdf.PDF_ORIANTATION).ToString))
							myLog.Log("PrintPdf" & cSet, "   PDF_COLLATE      ", GetValue(Pdf.PDF_COLLATE.ToString, aSet(Pdf.PDF_COLLATE).ToString))
							myLog.Log("PrintPdf" & cSet, "   PDF_DUPLEX       ", GetValue(Pdf.PDF_DUPLEX.ToString, aSet(Pdf.PDF_DUPLEX).ToString))
							myLog.Log("PrintPdf" & cSet, "   PDF_FIT          ", GetValue(Pdf.PDF_FIT.ToString, aSet(Pdf.PDF_FIT).ToString))
							myLog.Log("PrintPdf" & cSet, "   PDF_ROTATION     ", GetValue(Pdf.PDF_ROTATION.ToString, aSet(Pdf.PDF_ROTATION).ToString))
							myLog.Log("PrintPdf" & cSet, "               ", " ")

							' The returned id identifies this custom printer for
							' SetupCustomPrinter and PrintDocument.
							Dim printerid As String = myPdfTool.NewCustomPrinter(aSet(Pdf.Printer).ToString)

							' Each option is applied only when its cell is non-empty. The text is
							' mapped by GetValue through the configuration table named after the
							' option (e.g. "PDF_COLOR") and applied under the setting number
							' paired with it here.
							If aSet(Pdf.PDF_SHEET).ToString.Trim.Length > 0 Then
								nValue = CInt(GetValue(Pdf.PDF_SHEET.ToString, aSet(Pdf.PDF_SHEET).ToString))
								myPdfTool.SetupCustomPrinter(printerid, 1, nValue)
								myLog.Log("PrintPdf" & cSet, "SET PDF_SHEET", nValue.ToString)
							End If
							If aSet(Pdf.PDF_COLOR).ToString.Trim.Length > 0 Then
								nValue = CInt(GetValue(Pdf.PDF_COLOR.ToString, aSet(Pdf.PDF_COLOR).ToString))
								myPdfTool.SetupCustomPrinter(printerid, 6, nValue)
								myLog.Log("PrintPdf" & cSet, "SET PDF_COLOR", nValue.ToString)
							End If
							If aSet(Pdf.PDF_QUALITY).ToString.Trim.Length > 0 Then
								nValue = CInt(GetValue(Pdf.PDF_QUALITY.ToString, aSet(Pdf.PDF_QUALITY).ToString))
								myPdfTool.SetupCustomPrinter(printerid, 5, nValue)
								myLog.Log("PrintPdf" & cSet, "SET PDF_QUALITY", nValue.ToString)
							End If
							If aSet(Pdf.PDF_ORIANTATION).ToString.Trim.Length > 0 Then
								nValue = CInt(GetValue(Pdf.PDF_ORIANTATION.ToString, aSet(Pdf.PDF_ORIANTATION).ToString))
								myPdfTool.SetupCustomPrinter(printerid, 11, nValue)
								myLog.Log("PrintPdf" & cSet, "SET PDF_ORIANTATION", nValue.ToString)
							End If
							If aSet(Pdf.PDF_COLLATE).ToString.Trim.Length > 0 Then
								nValue = CInt(GetValue(Pdf.PDF_COLLATE.ToString, aSet(Pdf.PDF_COLLATE).ToString))
								myPdfTool.SetupCustomPrinter(printerid, 8, nValue)
								myLog.Log("PrintPdf" & cSet, "SET PDF_COLLATE", nValue.ToString)
							End If
							If aSet(Pdf.PDF_DUPLEX).ToString.Trim.Length > 0 Then
								nValue = CInt(GetValue(Pdf.PDF_DUPLEX.ToString, aSet(Pdf.PDF_DUPLEX).ToString))
								myPdfTool.SetupCustomPrinter(printerid, 7, nValue)
								myLog.Log("PrintPdf" & cSet, "SET PDF_DUPLEXET", nValue.ToString)
							End If

							' Reset so that a row without a fit value uses 0 rather than the last
							' option code.
							nValue = 0
							If aSet(Pdf.PDF_FIT).ToString.Trim.Length > 0 Then
								nValue = CInt(GetValue(Pdf.PDF_FIT.ToString, aSet(Pdf.PDF_FIT).ToString))
								myLog.Log("PrintPdf" & cSet, "SET PDF_FIT", nValue.ToString)
							End If

							Dim nRotation As Integer = 0
							If aSet(Pdf.PDF_ROTATION).ToString.Trim.Length > 0 Then
								nRotation = CInt(GetValue(Pdf.PDF_ROTATION.ToString, aSet(Pdf.PDF_ROTATION).ToString))
								myLog.Log("PrintPdf" & cSet, "SET PDF_ROTATION", nRotation.ToString)
							End If

							' The print options combine the fit value, the rotation and the job
							' title.
							nPrintOptions = myPdfTool.PrintOptions(nValue, nRotation, "Speedup Print PDF")
							' Start and end page are the same, so each matching row sends a
							' one-page job.
							myPdfTool.PrintDocument(printerid, nPage, nPage, nPrintOptions)

							myLog.Log("PrintPdf" & cSet, "Druck", "Fertig")
						End If
					Next
					If Not lFound Then
						MemCfg("JOBERR", "1", "")
						Dim cMsg As String = MemCfg("JOBTXT", "", "")
						cMsg = cMsg & "Datei : " & cPdfFile & vbNewLine &
							   "Keine Druckereinstellung gefunden für Blattgröße " & cMediaBox & vbNewLine & vbNewLine
						MemCfg("JOBTXT", cMsg, "")
					End If
				Next

			Catch ex As Exception
				ErrorCommon.Checkerror(ex, 0)
			End Try
		End Sub

		''' <summary>
		''' Prints all pages to the default printer. Errors are shown in a message box and return
		''' False.
		''' </summary>
		Public Function PrintPdf(ByVal cPdfFile As String) As Boolean
			Try
				Dim oPdfTool As PDFLibrary_12 = GetPdfLibrary_12()
				oPdfTool.LoadFromFile(cPdfFile, "")
				Dim nPrintOptions As Integer = oPdfTool.PrintOptions(1, 1, "Printing PDF")
				oPdfTool.PrintDocument(oPdfTool.GetDefaultPrinterName, 1, oPdfTool.PageCount, nPrintOptions)
			Catch ex As Exception
				MessageBox.Show("Fehler beim Drucken : " & ex.Message, "PrintPdf Error ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
			End Try
			Return True
		End Function

		''' <summary>
		''' Prints all pages to the named printer. Errors are logged to the given SmartInspect
		''' session, reported, and return False.
		''' </summary>
		Public Function PrintPdfDialog(ByVal cPrinterName As String,
									   ByVal cPdfFile As String,
									   ByVal myLog As Session) As Boolean

			Try
				Dim oPdfTool As PDFLibrary_12 = GetPdfLibrary_12()
				oPdfTool.LoadFromFile(cPdfFile, "")
				Dim nPrintOptions As Integer = oPdfTool.PrintOptions(1, 1, "Printing PDF")
				oPdfTool.PrintDocument(cPrinterName, 1, oPdfTool.PageCount, nPrintOptions)
			Catch ex As Exception
				myLog.LogException("PrintPdfDialog", ex)
				ErrorCommon.Checkerror(ex, 0)
				Return False
			End Try
			Return True
		End Function

		''' <summary>
		''' Creates the target folder when needed and replaces an existing target file. Failures are
		''' written to the info window and reported, not thrown.
		''' </summary>
		Private Sub CopyPdf(ByVal cPdfFile As String,
							ByVal cPdfZiel As String,
							ByRef myLog As ClsLog)
			Try
				Dim cPdfZielPath As String
				cPdfZielPath = Path.GetDirectoryName(cPdfZiel)
				If Not Directory.Exists(cPdfZielPath) Then
					Directory.CreateDirectory(cPdfZielPath)
				End If
				If File.Exists(cPdfZiel) Then
					File.Delete(cPdfZiel)
				End If
				File.Copy(cPdfFile, cPdfZiel)

				myInvTools.SendToInfoWnd("PDF Datei kopiert : " & cPdfZiel)
				myLog.LogFile("CopyPdf", "cPdfFile", cPdfFile)
				myLog.LogFile("CopyPdf", "cPdfZiel", cPdfZiel)

			Catch ex As Exception
				myInvTools.SendToInfoWnd("PDF Datei kopiert ERROR cPdfFile :   " & cPdfFile)
				myInvTools.SendToInfoWnd("PDF Datei kopiert ERROR cPdfZiel :   " & cPdfZiel)
				myInvTools.SendToInfoWnd("PDF Datei kopiert ERROR Message  :   " & ex.Message)
				ErrorCommon.Checkerror(ex, 0)
			End Try
		End Sub

		''' <summary>
		''' Copies the XLS next to the PDF target under the same base name, e.g. target
		''' "D:\Out\Bg.PDF" gives "D:\Out\Bg.xls.zip", replacing any existing file.
		''' </summary>
		Private Sub CopyXls(ByVal cXlsFile As String,
							ByVal cPdfZiel As String,
							ByRef myLog As ClsLog)

			Dim cZielDatei As String = ""
			Try
				Dim cQuellExt As String = Path.GetExtension(cXlsFile).Replace(".", "").ToUpper
				Dim cQuelName As String = Path.GetFileNameWithoutExtension(cXlsFile)
				Dim cQuelPath As String = Path.GetDirectoryName(cXlsFile) & "\"

				Dim cZielExt As String = Path.GetExtension(cPdfZiel).Replace(".", "").ToUpper
				Dim cZielName As String = Path.GetFileNameWithoutExtension(cPdfZiel)
				Dim cZielPath As String = Path.GetDirectoryName(cPdfZiel) & "\"

				If Not Directory.Exists(cZielPath) Then
					Directory.CreateDirectory(cZielPath)
				End If

				cZielDatei = cZielPath & cZielName & ".xls.zip"

				If File.Exists(cZielDatei) Then
					File.Delete(cZielDatei)
				End If

				File.Copy(cXlsFile, cZielDatei)

				myInvTools.SendToInfoWnd("XLS Datei kopiert : " & cZielDatei)
				myLog.LogFile("CopyXls", "cXlsFile", cXlsFile)
				myLog.LogFile("CopyXls", "cXlsZiel", cZielDatei)

			Catch ex As Exception
				myInvTools.SendToInfoWnd("XLS Datei kopiert ERROR cXlsFile :   " & cXlsFile)
				myInvTools.SendToInfoWnd("XLS Datei kopiert ERROR cXlsZiel :   " & cZielDatei)
				myInvTools.SendToInfoWnd("XLS Datei kopiert ERROR Message  :   " & ex.Message)
				ErrorCommon.Checkerror(ex, 0)
			End Try
		End Sub

		''' <summary>
		''' Copies the DXF archive beside the PDF target as &lt;name&gt;.dxf.zip, then renames
		''' entries inside it. Entries whose lower-case name starts with the source base name get
		''' that part replaced. With source "C:\W\Teil.idw.dxf.zip" and target "D:\Out\Bg.dxf.zip",
		''' the base names are "teil.idw.dxf" and "bg.dxf", so entry "teil.idw.dxf" becomes
		''' "bg.dxf". Renamed entries are lower-case and carry the old name as a comment.
		''' </summary>
		Private Sub CopyDXF(ByVal cDxfFile As String,
							ByVal cPdfZiel As String,
							ByRef myLog As ClsLog)

			Dim cZielDatei As String = ""
			Try
				Dim cQuellExt As String = Path.GetExtension(cDxfFile).Replace(".", "").ToUpper
				Dim cQuelName As String = Path.GetFileNameWithoutExtension(cDxfFile)
				Dim cQuelPath As String = Path.GetDirectoryName(cDxfFile) & "\"

				Dim cZielExt As String = Path.GetExtension(cPdfZiel).Replace(".", "").ToUpper
				Dim cZielName As String = Path.GetFileNameWithoutExtension(cPdfZiel)
				Dim cZielPath As String = Path.GetDirectoryName(cPdfZiel) & "\"

				If Not Directory.Exists(cZielPath) Then
					Directory.CreateDirectory(cZielPath)
				End If

				cZielDatei = cZielPath & cZielName & ".dxf.zip"

				If File.Exists(cZielDatei) Then
					File.Delete(cZielDatei)
				End If

				File.Copy(cDxfFile, cZielDatei)

				myInvTools.SendToInfoWnd("DXF Datei kopiert : " & cZielDatei)
				myLog.LogFile("CopyDXF", "cDxfFile", cDxfFile)
				myLog.LogFile("CopyDXF", "cDxfZiel", cZielDatei)

				' ZipFile.Read opens the copied archive, and Save writes the renamed entries back
				' to the same file; the Using block releases it.
				Using zip As ZipFile = ZipFile.Read(cZielDatei)

					Dim cSourceFileName As String = IO.Path.GetFileNameWithoutExtension(cDxfFile).ToLower
					Dim cZielFileName As String = IO.Path.GetFileNameWithoutExtension(cZielDatei).ToLower

					myLog.Log("CopyDXF", "cZielZip", cZielDatei)

					For idx As Integer = 0 To zip.Count - 1
						Dim e As ZipEntry = zip.Item(idx)
						If e.FileName.ToLower.StartsWith(cSourceFileName) Then
							myLog.Log("CopyDXF", "cAltDatei", cSourceFileName)
							myLog.Log("CopyDXF", "cNeuDatei", cZielFileName)
							e.FileName = e.FileName.ToLower.Replace(cSourceFileName, cZielFileName)
							e.Comment = "Originalfile " + cSourceFileName
						End If
					Next

					zip.Save()
				End Using

			Catch ex As Exception
				myInvTools.SendToInfoWnd("DXF Datei kopiert ERROR cDxfFile :   " & cDxfFile)
				myInvTools.SendToInfoWnd("DXF Datei kopiert ERROR cDxfZiel :   " & cZielDatei)
				myInvTools.SendToInfoWnd("DXF Datei kopiert ERROR Message  :   " & ex.Message)
				ErrorCommon.Checkerror(ex, 0)
			End Try

		End Sub

		''' <summary>
		''' Applies the same copy-and-rename procedure as CopyDXF to the STEP archive, producing
		''' &lt;name&gt;.stp.zip beside the PDF target.
		''' </summary>
		Private Sub CopySTP(ByVal cStpFile As String,
							ByVal cPdfZiel As String,
							ByRef myLog As ClsLog)

			Dim cZielDatei As String = ""
			Try
				Dim cQuellExt As String = Path.GetExtension(cStpFile).Replace(".", "").ToUpper
				Dim cQuelName As String = Path.GetFileNameWithoutExtension(cStpFile)
				Dim cQuelPath As String = Path.GetDirectoryName(cStpFile) & "\"

				Dim cZielExt As String = Path.GetExtension(cPdfZiel).Replace(".", "").ToUpper
				Dim cZielName As String = Path.GetFileNameWithoutExtension(cPdfZiel)
				Dim cZielPath As String = Path.GetDirectoryName(cPdfZiel) & "\"

				If Not Directory.Exists(cQuelPath) Then
					Directory.CreateDirectory(cQuelPath)
				End If

				cZielDatei = cZielPath & cZielName & ".stp.zip"

				If File.Exists(cZielDatei) Then
					File.Delete(cZielDatei)
				End If

				File.Copy(cStpFile, cZielDatei)

				myInvTools.SendToInfoWnd("STP Datei kopiert : " & cZielDatei)
				myLog.LogFile("CopySTP", "cStpFile", cStpFile)
				myLog.LogFile("CopySTP", "cSTPZiel", cZielDatei)

				Using zip As ZipFile = ZipFile.Read(cZielDatei)

					Dim cSourceFileName As String = IO.Path.GetFileNameWithoutExtension(cStpFile).ToLower
					Dim cZielFileName As String = IO.Path.GetFileNameWithoutExtension(cZielDatei).ToLower

					myLog.Log("CopySTP", "cZielZip", cZielDatei)

					For idx As Integer = 0 To zip.Count - 1
						Dim e As ZipEntry = zip.Item(idx)
						If e.FileName.ToLower.StartsWith(cSourceFileName) Then
							myLog.Log("CopySTP", "cAltDatei", cSourceFileName)
							myLog.Log("CopySTP", "cNeuDatei", cZielFileName)
							e.FileName = e.FileName.ToLower.Replace(cSourceFileName, cZielFileName)
							e.Comment = "Originalfile " + cSourceFileName
						End If
					Next

					zip.Save()
				End Using

			Catch ex As Exception
				myInvTools.SendToInfoWnd("STP Datei kopiert ERROR cStpFile :   " & cStpFile)
				myInvTools.SendToInfoWnd("STP Datei kopiert ERROR cStpZiel :   " & cZielDatei)
				myInvTools.SendToInfoWnd("STP Datei kopiert ERROR Message  :   " & ex.Message)
				ErrorCommon.Checkerror(ex, 0)
			End Try

		End Sub

		''' <summary>
		''' Builds the copy target by evaluating the configured template: the cover name for the
		''' cover sheet, otherwise the IDW or IAM row name by mode. Static state numbers consecutive
		''' duplicates: if "D:\Out\X.PDF" comes twice in a row, the second becomes "D:\Out\X.2.PDF"
		''' and a third "X.3.PDF"; a different name resets the counter. The statics persist across
		''' runs, and only an upper-case ".PDF" in the name receives the number.
		''' </summary>
		Private Function CopyFileName(ByVal lKopfBlatt As Boolean,
									  ByVal copyArt As EBomModus,
									  ByRef myLog As ClsLog) As String

			Dim cPdfZiel As String
			Static cOldFileName As String = ""
			Static nCount As Long = 1
			' A new evaluator is created so the template can read VALUE01..VALUE10 through the
			' rebound GetVariable handler.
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
				' If evaluation fails, the unevaluated template is used as the file name.
				cPdfZiel = myInvEval.Eval(cPdfZiel).ToString
				myLog.Log("CopyFileName", "cPdfZiel", cPdfZiel)
			Catch ex As Exception
				ErrorCommon.Checkerror(ex, 0)
			End Try

			If cPdfZiel.ToUpper = cOldFileName.ToUpper Then
				nCount = nCount + 1
				cPdfZiel = cPdfZiel.Replace(".PDF", "." & nCount.ToString & ".PDF")
			Else
				cOldFileName = cPdfZiel
				nCount = 1
			End If

			Return cPdfZiel

		End Function

		''' <summary>
		''' Backing store for the ten user variables, shared by the whole process. The Main methods
		''' call it with lIniMode True to store the dialog values; the evaluator's GetVariable event
		''' calls it with lIniMode False to read them. Names compare case-insensitively, an unknown
		''' name leaves myValue unchanged, and a variable that was never set returns Nothing.
		''' </summary>
		Public Shared Sub InvEval_GetVariable(myName As String, ByRef myValue As String, Optional lIniMode As Boolean = False) Handles myInvEval.GetVariable

			Static cValue1 As String
			Static cValue2 As String
			Static cValue3 As String
			Static cValue4 As String
			Static cValue5 As String
			Static cValue6 As String
			Static cValue7 As String
			Static cValue8 As String
			Static cValue9 As String
			Static cValue10 As String


			If lIniMode Then
				Select Case myName.ToUpper
					Case "VALUE01"
						cValue1 = myValue.ToString
					Case "VALUE02"
						cValue2 = myValue.ToString
					Case "VALUE03"
						cValue3 = myValue.ToString
					Case "VALUE04"
						cValue4 = myValue.ToString
					Case "VALUE05"
						cValue5 = myValue.ToString
					Case "VALUE06"
						cValue6 = myValue.ToString
					Case "VALUE07"
						cValue7 = myValue.ToString
					Case "VALUE08"
						cValue8 = myValue.ToString
					Case "VALUE09"
						cValue9 = myValue.ToString
					Case "VALUE10"
						cValue10 = myValue.ToString
				End Select

			Else
				Select Case myName.ToUpper
					Case "VALUE01"
						myValue = cValue1
					Case "VALUE02"
						myValue = cValue2
					Case "VALUE03"
						myValue = cValue3
					Case "VALUE04"
						myValue = cValue4
					Case "VALUE05"
						myValue = cValue5
					Case "VALUE06"
						myValue = cValue6
					Case "VALUE07"
						myValue = cValue7
					Case "VALUE08"
						myValue = cValue8
					Case "VALUE09"
						myValue = cValue9
					Case "VALUE10"
						myValue = cValue10

				End Select

			End If
		End Sub

		''' <summary>
		''' Uses the same store pattern as InvEval_GetVariable with Object values. As an instance
		''' method, its static cells belong to each instance, and it is not bound to the evaluator
		''' event.
		''' </summary>
		Public Sub InvEval_GetVariableX(myName As String, ByRef value As Object, Optional lIniMode As Boolean = False)

			Static cValue1 As String
			Static cValue2 As String
			Static cValue3 As String
			Static cValue4 As String
			Static cValue5 As String
			Static cValue6 As String
			Static cValue7 As String
			Static cValue8 As String
			Static cValue9 As String
			Static cValue10 As String


			If lIniMode Then
				Select Case myName.ToUpper
					Case "VALUE01"
						cValue1 = value.ToString
					Case "VALUE02"
						cValue2 = value.ToString
					Case "VALUE03"
						cValue3 = value.ToString
					Case "VALUE04"
						cValue4 = value.ToString
					Case "VALUE05"
						cValue5 = value.ToString
					Case "VALUE06"
						cValue6 = value.ToString
					Case "VALUE07"
						cValue7 = value.ToString
					Case "VALUE08"
						cValue8 = value.ToString
					Case "VALUE09"
						cValue9 = value.ToString
					Case "VALUE10"
						cValue10 = value.ToString
				End Select

			Else
				Select Case myName.ToUpper
					Case "VALUE01"
						value = cValue1
					Case "VALUE02"
						value = cValue2
					Case "VALUE03"
						value = cValue3
					Case "VALUE04"
						value = cValue4
					Case "VALUE05"
						value = cValue5
					Case "VALUE06"
						value = cValue6
					Case "VALUE07"
						value = cValue7
					Case "VALUE08"
						value = cValue8
					Case "VALUE09"
						value = cValue9
					Case "VALUE10"
						value = cValue10

				End Select

			End If
		End Sub

		''' <summary>
		''' Maps a display value to its stored code. It reads the configuration table cName afresh
		''' on each call and returns column 1 of the first row whose column 0 equals cWert exactly,
		''' or "" when no row matches.
		''' </summary>
		Private Function GetValue(ByVal cName As String,
								  ByVal cWert As String) As String
			Dim cReturn As String = ""
			Dim xmlEdit As New xmlEditHelper(_myCfg.FullXmlFileName)
			Dim aData As ArrayList = xmlEdit.ReadXmlArray(cName)
			For Each aSet As Object In aData
				If aSet(0).ToString = cWert Then
					cReturn = aSet(1).ToString
					Exit For
				End If
			Next
			Return cReturn
		End Function

#End Region

#Region "PDF Library Init"

		''' <summary>
		''' Loads the PDF library DLL for the process bitness from the folder of the executing
		''' assembly, creating a new instance on each call. A missing DLL shows a message and
		''' returns Nothing; a zero unlock result shows a message, but the instance is still
		''' returned.
		''' </summary>
		Public Shared Function GetPdfLibrary_12() As PDFLibrary_12
			Dim cPdfLibrary As String = ""
			If IntPtr.Size = 4 Then
				'32-bit
				cPdfLibrary = "DebenuPDFLibraryDLL1211.DLL"
			Else
				'64-bit
				cPdfLibrary = "DebenuPDFLibrary64DLL1211.DLL"
			End If

			Dim cLibPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
			If Not File.Exists(cLibPath & "\" & cPdfLibrary) Then
				MessageBox.Show("DLL nicht gefunden : " & cLibPath & "\" & cPdfLibrary)
				Return Nothing
			End If

			GetPdfLibrary_12 = New PDFLibrary_12(cLibPath & "\" & cPdfLibrary)


			Dim lock_result As Integer = GetPdfLibrary_12.UnlockKey("<PDF_LIBRARY_12_LICENSE_KEY>")
			If lock_result = 0 Then
				MessageBox.Show("License key is invalid.")
			End If

		End Function

		''' <summary>
		''' Same loader as GetPdfLibrary_12, for the PDFLibrary_17 class and its DLL names.
		''' </summary>
		Public Shared Function GetPdfLibrary_17() As PDFLibrary_17
			Dim cPdfLibrary As String = ""
			If IntPtr.Size = 4 Then
				'32-bit
				cPdfLibrary = "DebenuPDFLibraryDLL1711.DLL"
			Else
				'64-bit
				cPdfLibrary = "DebenuPDFLibrary64DLL1711.DLL"
			End If

			Dim cLibPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
			If Not File.Exists(cLibPath & "\" & cPdfLibrary) Then
				MessageBox.Show("DLL nicht gefunden : " & cLibPath & "\" & cPdfLibrary)
				Return Nothing
			End If

			GetPdfLibrary_17 = New PDFLibrary_17(cLibPath & "\" & cPdfLibrary)


			Dim lock_result As Integer = GetPdfLibrary_17.UnlockKey("<PDF_LIBRARY_17_LICENSE_KEY>")
			If lock_result = 0 Then
				MessageBox.Show("License key is invalid.")
			End If

		End Function

		''' <summary>
		''' Selects which value GetPDFRender_12 and GetPDFRender_17 return.
		''' </summary>
		Public Enum EPdfRender
			LibraryPath
			LicenseKey
			RendererPath
		End Enum

		''' <summary>
		''' Returns the library DLL path, the unlock key, or the renderer DLL path for the current
		''' bitness. A missing DLL shows a message and yields Nothing.
		''' </summary>
		Public Shared Function GetPDFRender_12(ByVal nArt As EPdfRender) As String

			Dim cPdfLibrary As String = ""

			Select Case nArt
				Case EPdfRender.LibraryPath
					If IntPtr.Size = 4 Then
						'32-bit
						cPdfLibrary = "DebenuPDFLibraryDLL1211.DLL"
					Else
						'64-bit
						cPdfLibrary = "DebenuPDFLibrary64DLL1211.DLL"
					End If

					Dim cLibPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
					If Not File.Exists(cLibPath & "\" & cPdfLibrary) Then
						MessageBox.Show("DLL nicht gefunden : " & cLibPath & "\" & cPdfLibrary)
						Return Nothing
					End If
					Return cLibPath & "\" & cPdfLibrary

				Case EPdfRender.LicenseKey
					Return "<PDF_LIBRARY_12_LICENSE_KEY>"
				Case EPdfRender.RendererPath
					If IntPtr.Size = 4 Then
						'32-bit
						cPdfLibrary = "DebenuPDFRendererDLL1211.DLL"
					Else
						'64-bit
						cPdfLibrary = "DebenuPDFRenderer64DLL1211.DLL"
					End If
					Dim cLibPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
					If Not File.Exists(cLibPath & "\" & cPdfLibrary) Then
						MessageBox.Show("DLL nicht gefunden : " & cLibPath & "\" & cPdfLibrary)
						Return Nothing
					End If
					Return cLibPath & "\" & cPdfLibrary
			End Select
			Return Nothing
		End Function

		''' <summary>
		''' Same as GetPDFRender_12, using the PDFLibrary_17 DLL names and key.
		''' </summary>
		Public Shared Function GetPDFRender_17(ByVal nArt As EPdfRender) As String

			Dim cPdfLibrary As String = ""

			Select Case nArt
				Case EPdfRender.LibraryPath
					If IntPtr.Size = 4 Then
						'32-bit
						cPdfLibrary = "DebenuPDFLibraryDLL1711.DLL"
					Else
						'64-bit
						cPdfLibrary = "DebenuPDFLibrary64DLL1711.DLL"
					End If
					Dim cLibPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
					If Not File.Exists(cLibPath & "\" & cPdfLibrary) Then
						MessageBox.Show("DLL nicht gefunden : " & cLibPath & "\" & cPdfLibrary)
						Return Nothing
					End If
					Return cLibPath & "\" & cPdfLibrary
				Case EPdfRender.LicenseKey
					Return "<PDF_LIBRARY_17_LICENSE_KEY>"
				Case EPdfRender.RendererPath
					If IntPtr.Size = 4 Then
						'32-bit
						cPdfLibrary = "DebenuPDFRendererDLL1711.DLL"
					Else
						'64-bit
						cPdfLibrary = "DebenuPDFRenderer64DLL1711.DLL"
					End If
					Dim cLibPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
					If Not File.Exists(cLibPath & "\" & cPdfLibrary) Then
						MessageBox.Show("DLL nicht gefunden : " & cLibPath & "\" & cPdfLibrary)
						Return Nothing
					End If
					Return cLibPath & "\" & cPdfLibrary
			End Select
			Return Nothing
		End Function
#End Region

	End Class
End Namespace
