Imports SpeedUp.myLib
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Content
Imports PdfSharp.Pdf.Content.Objects
Imports PdfSharp.Pdf.IO

''' <summary>
''' The jobs IamPdf and IdwPdf: BOM/parts list of the active document, export of each row's
''' drawing, stamp, then copy to the templated name or print through the printer set.
''' </summary>
Public Class PdfTests

#Region "Helpers"

    ''' <summary>Copy of Samples/Pdf in a folder of its own (exports are written beside the drawings).</summary>
    Private Shared Function NeuerOrdner() As String
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "SpeedUpPdf_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cDir)
        ' Only the top-level files of the sample folder are copied, and subfolders are skipped.
        ' The new folder has a fresh GUID name, so File.Copy never meets an existing name, and
        ' each test writes its exports without seeing files from another test.
        For Each cFile As String In Directory.GetFiles(TestConfig.Sample("Pdf"))
            File.Copy(cFile, Path.Combine(cDir, Path.GetFileName(cFile)))
        Next
        Return cDir
    End Function

    ''' <summary>
    ''' The runner loads SpeedUp.dll from a shadow copy; the placeholders of the vendor DLL that the
    ''' build puts beside it (stubs/PDFLibrary) are copied there too, as beside an installed add-in.
    ''' </summary>
    Private Shared Sub DllNebenAddIn()
        ' This is the folder the loaded SpeedUp assembly actually came from. When the runner
        ' shadow-copies assemblies, it differs from the test's base directory, which is why the
        ' files are copied from one to the other.
        Dim cAddIn As String = Path.GetDirectoryName(GetType(SpeedUp.SpeedUpSrv).Assembly.Location)
        For Each cFile As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "DebenuPDF*.DLL")
            Dim cZiel As String = Path.Combine(cAddIn, Path.GetFileName(cFile))
            ' Files already present are left alone. Several tests call this in the same process,
            ' and a second File.Copy onto an existing name would throw.
            If Not File.Exists(cZiel) Then File.Copy(cFile, cZiel)
        Next
    End Sub

    ''' <summary>A table of the configuration with these rows (made when missing).</summary>
    Private Shared Sub Tabelle(cfg As myCfgCls, cName As String, ParamArray aRows As String()())
        ' A new table takes its column count from the first row, so every caller passes at least
        ' one row. An existing table keeps its layout and only receives the rows.
        If Not cfg.Cfg_Table_Chk(cName) Then cfg.Cfg_Table_Create(cName, aRows(0).Length)
        cfg.WriteXmlArray(cName, New ArrayList(aRows))
        cfg.Dirty = True
    End Sub

    ''' <summary>
    ''' Configuration of the tests: a head stamp "Kopf", a row stamp "Zeile" (text, rotated text,
    ''' box and barcode, with VALUE01), the printer set "Drucker A4" for A4 landscape pages to the
    ''' printer "Plotter_A", and the copy templates into cOut.
    ''' </summary>
    Private Shared Sub PdfKonfig(cfg As myCfgCls, cOut As String)
        ' The PDF jobs and setup forms load the library DLL from beside the add-in, so it is put
        ' there before the configuration is used.
        DllNebenAddIn()
        ' PdfMode and both job switches are set; the ribbon test shows that PdfIAM alone gives the
        ' IamPdf button but not IdwPdf.
        cfg.Inv.PdfMode = True
        cfg.Inv.PdfIAM = True
        cfg.Inv.PdfIDW = True
        ' Stamp row columns used by the tests are the number, the set name, the page-size key, the
        ' script and, last, the stamp name the job dialogs pick. The head script draws "Deckblatt
        ' " plus the Part Number, e.g. "Deckblatt BG-1" for the sample assembly.
        Tabelle(cfg, "PDF_STAMP_001", {"001", "A4 quer", "0297_0210",
                                       "# Kopf" & vbLf & "SETTEXTSIZE(5)" & vbLf & "DRAWTEXT(0, 0, ""Deckblatt "" + GetProperty(""Part Number""))",
                                       "20", "180", "1", "Kopf"})
        ' The row script puts VALUE01 from the VALUE dialog after "Freigabe ". The rotated POS is
        ' drawn as a text piece of its own, and the barcode carries "BC-" plus POS, e.g. "BC-1"
        ' for row 1. PdfText finds all three.
        Tabelle(cfg, "PDF_STAMP_002", {"001", "A4 quer", "0297_0210",
                                       "SETTEXTSIZE(3.5)" & vbLf &
                                       "DRAWTEXT(0, 0, ""Freigabe "" + VALUE01)" & vbLf &
                                       "DRAWROTATEDTEXT(-5, 0, 90, GetBomRow(""POS""))" & vbLf &
                                       "DRAWBOX(0, 20, 60, 15, 0)" & vbLf &
                                       "DRAWBARCODE(0, 40, 40, 10, 1, 0, ""BC-"" + GetBomRow(""POS""))",
                                       "200", "20", "1", "Zeile"})
        ' Pages with key 0297_0210 go to printer "Plotter_A". The words "A4", "Farbe",
        ' "Querformat" and "Anpassen" are looked up in the four tables below, which turn them into
        ' the numbers 9, 2, 2 and 1 that the print job settings must show. The last column is the
        ' set name offered in the job dialog.
        Tabelle(cfg, "PDF_PRT_001", {"001", "A4 quer", "0297_0210", "Plotter_A", "A4", "Farbe", "", "Querformat", "", "", "Anpassen", "", "Drucker A4"})
        Tabelle(cfg, "PDF_SHEET", {"A4", "9"})
        Tabelle(cfg, "PDF_COLOR", {"Farbe", "2"})
        Tabelle(cfg, "PDF_ORIANTATION", {"Querformat", "2"})
        Tabelle(cfg, "PDF_FIT", {"Anpassen", "1"})
        ' Each template is an expression: the quoted output folder joined with document or BOM
        ' values. Part Number "BG-1" gives cOut/Deckblatt_BG-1.PDF, and row POS 1 with Part Number
        ' W-100 gives cOut/IAM_1_W-100.PDF. The IDW row name reads the "Bauteilnummer" column
        ' instead.
        cfg.Pdf.PdfHeadNameIDW = """" & cOut & "/Deckblatt_"" + GetProperty(""Part Number"") + "".PDF"""
        cfg.Pdf.PdfRowNameIDW = """" & cOut & "/IDW_"" + GetBomRow(""POS"") + ""_"" + GetBomRow(""Bauteilnummer"") + "".PDF"""
        cfg.Pdf.PdfRowNameIAM = """" & cOut & "/IAM_"" + GetBomRow(""POS"") + ""_"" + GetBomRow(""Part Number"") + "".PDF"""
    End Sub

    ''' <summary>A control of a form by its name.</summary>
    Private Shared Function Ctl(Of T As Control)(frm As Form, cName As String) As T
        ' Find also searches nested containers. If no control has the name, index 0 throws, so a
        ' renamed control fails the test right here.
        Return DirectCast(frm.Controls.Find(cName, True)(0), T)
    End Function

    ''' <summary>
    ''' Runs action and works the modal forms it opens as a user would: a form named in aForms is
    ''' handed to its action (which fills it and clicks its button), every other one (message
    ''' boxes) is recorded and closed with OK. Returns the texts of the recorded ones.
    ''' </summary>
    Private Shared Function Bedienen(action As Action, ParamArray aForms As KeyValuePair(Of String, Action(Of Form))()) As List(Of String)
        Dim seen As New List(Of String)
        Dialogs.Watch(action, Sub(frm)
                                  ' Forms are matched by their type name, not their caption. For a
                                  ' name not in aForms, FirstOrDefault on the pair array yields a
                                  ' pair whose Value is Nothing, and the Else branch depends on
                                  ' that.
                                  Dim oForm = aForms.FirstOrDefault(Function(k) k.Key = frm.GetType().Name)
                                  If oForm.Value IsNot Nothing Then
                                      oForm.Value.Invoke(frm)
                                  Else
                                      ' Each entry is recorded as "caption: message", so callers
                                      ' can match the caption with StartsWith and the message with
                                      ' EndsWith.
                                      seen.Add(frm.Text & ": " & Dialogs.DialogText(frm))
                                      ' Setting DialogResult closes the modal form, so the job's
                                      ' ShowDialog returns OK and the job goes on.
                                      frm.DialogResult = DialogResult.OK
                                  End If
                              End Sub)
        Return seen
    End Function

    ''' <summary>Only the message boxes about the refused library key were shown.</summary>
    Private Shared Sub NurLizenz(seen As List(Of String))
        ' This passes only when at least one message was recorded and every message ends with the
        ' key refusal. Any other box, such as an error, fails the test, and the assertion text
        ' lists all recorded messages.
        Assert.True(seen.Count > 0 AndAlso seen.All(Function(s) s.EndsWith("License key is invalid.")), String.Join(vbLf, seen))
    End Sub

    Private Shared Function Formular(cName As String, a As Action(Of Form)) As KeyValuePair(Of String, Action(Of Form))
        Return New KeyValuePair(Of String, Action(Of Form))(cName, a)
    End Function

    ''' <summary>The job dialog (frm_Do_IAM or FrmDoIdw): printer set, stamps, filter, then OK.</summary>
    Private Shared Function JobDialog(cName As String, cPrt As String, Optional nFilter As Integer = 0,
                                      Optional cFltProp As String = "", Optional cFltWert As String = "",
                                      Optional lDxf As Boolean = False) As KeyValuePair(Of String, Action(Of Form))
        ' The two job dialogs name their stamp combo boxes differently, and only the IAM one has
        ' rb_Struktur, so lIam picks the control names.
        Dim lIam As Boolean = (cName = "frm_Do_IAM")
        Return Formular(cName, Sub(f)
                                   Ctl(Of ComboBox)(f, "cb_PdfPrt").SelectedItem = cPrt
                                   Ctl(Of ComboBox)(f, If(lIam, "cb_StampHead", "cb_StampKopf")).SelectedItem = "Kopf"
                                   Ctl(Of ComboBox)(f, If(lIam, "cb_StampRow", "cb_StampZeil")).SelectedItem = "Zeile"
                                   Ctl(Of CheckBox)(f, "cb_OpenFolder").Checked = False
                                   Ctl(Of CheckBox)(f, "cb_MitDXF").Checked = lDxf
                                   If lIam Then Ctl(Of RadioButton)(f, "rb_Struktur").Checked = True
                                   ' nFilter indexes the array: 0 means no filter, 1 filters by
                                   ' property and 2 by selection. Any other value throws.
                                   Ctl(Of RadioButton)(f, {"rb_Flt_Keiner", "rb_Flt_Prop", "rb_Flt_Select"}(nFilter)).Checked = True
                                   If nFilter = 1 Then
                                       ' With the property filter, the column to test and the
                                       ' value it must equal are set, e.g. Bauteilnummer and
                                       ' W-100.
                                       Ctl(Of ComboBox)(f, "cb_Flt_Props").SelectedItem = cFltProp
                                       Ctl(Of TextBox)(f, "tb_Flt_Props").Text = cFltWert
                                   End If
                                   ' PerformClick runs the OK handler while the dialog is shown,
                                   ' and that handler is left to close the form.
                                   Ctl(Of Button)(f, "bt_Ok").PerformClick()
                               End Sub)
    End Function

    ''' <summary>The VALUE dialog: VALUE01 is entered, then OK.</summary>
    Private Shared Function Werte(cValue01 As String) As KeyValuePair(Of String, Action(Of Form))
        ' Only VALUE01 is filled; it reaches the row stamp as "Freigabe " plus this text. Bedienen
        ' matches forms by name, so the order of this and JobDialog does not matter.
        Return Formular("frm_Select_Vars", Sub(f)
                                               Ctl(Of TextBox)(f, "tb_Value01").Text = cValue01
                                               Ctl(Of Button)(f, "bt_Ok").PerformClick()
                                           End Sub)
    End Function

    ''' <summary>The texts drawn on the pages of a PDF (text show operators), joined by "|".</summary>
    Private Shared Function PdfText(cFile As String) As String
        Dim aText As New List(Of String)
        ' Import mode is enough to read each page's content stream.
        Using oDoc As PdfDocument = PdfReader.Open(cFile, PdfDocumentOpenMode.Import)
            For Each oPage As PdfPage In oDoc.Pages
                ' ContentReader parses the page content into a sequence of operators and nested
                ' sequences, which Sammeln walks.
                Sammeln(ContentReader.ReadContent(oPage), aText)
            Next
        End Using
        ' The "|" separators let a test match a whole text piece. For example, "|1|" matches only
        ' a piece that is exactly "1", such as the rotated POS, and not the "1" inside "BC-1".
        Return String.Join("|", aText)
    End Function

    Private Shared Sub Sammeln(oSeq As CSequence, aText As List(Of String))
        For Each oObj As CObject In oSeq
            Dim oOp = TryCast(oObj, COperator)
            ' Tj shows one string; TJ shows an array of strings mixed with spacing numbers.
            ' OfType(Of CString) keeps only the strings. Each such operator adds one entry to the
            ' list, even an empty one.
            If oOp IsNot Nothing AndAlso (oOp.OpCode.Name = "Tj" OrElse oOp.OpCode.Name = "TJ") Then
                Dim sb As New Text.StringBuilder
                For Each oOperand As CObject In oOp.Operands
                    Dim oStr = TryCast(oOperand, CString)
                    If oStr IsNot Nothing Then sb.Append(oStr.Value)
                    Dim oArr = TryCast(oOperand, CArray)
                    If oArr IsNot Nothing Then
                        For Each oPart In oArr.OfType(Of CString)()
                            sb.Append(oPart.Value)
                        Next
                    End If
                Next
                aText.Add(sb.ToString)
            End If
            ' Nested sequences are searched recursively, so their texts are added at the place
            ' they occur.
            Dim oSub = TryCast(oObj, CSequence)
            If oSub IsNot Nothing Then Sammeln(oSub, aText)
        Next
    End Sub

    ''' <summary>The print jobs a printer stand-in received: settings text of each job.</summary>
    Private Shared Function Auftraege(cPrinterDir As String, cPrinter As String) As List(Of String)
        ' Each printer has its own subfolder under the directory NeuerDrucker set. A printer that
        ' received nothing has no folder, which gives an empty list instead of an exception.
        Dim cDir As String = Path.Combine(cPrinterDir, cPrinter)
        If Not Directory.Exists(cDir) Then Return New List(Of String)
        ' Jobs are ordered by file name, the same order the IAM test uses for the printed PDFs.
        Return Directory.GetFiles(cDir, "*.txt").OrderBy(Function(s) s).Select(Function(s) File.ReadAllText(s)).ToList()
    End Function

    Private Shared Function NeuerDrucker() As String
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "SpeedUpDrucker_" & Guid.NewGuid().ToString("N"))
        ' The environment variable is set for the whole process, so every later print in this test
        ' goes to the new folder. The folder itself is not created here.
        Environment.SetEnvironmentVariable("SPEEDUP_PRINTER_DIR", cDir)
        Return cDir
    End Function

    ''' <summary>A user drops a file on the control.</summary>
    Private Shared Sub Fallenlassen(oCtl As Control, cFile As String)
        Dim oData As New DataObject(DataFormats.FileDrop, New String() {cFile})
        Dim e As New DragEventArgs(oData, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        ' OnDragDrop is protected, so it is called by reflection. This raises the control's
        ' DragDrop handling with these event args, without any real drag operation.
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oCtl, {e})
    End Sub

    ''' <summary>A PDF with one A4 landscape page (842 x 595 pt).</summary>
    Private Shared Function A4Quer() As String
        Dim cPdf As String = Path.Combine(Path.GetTempPath(), "A4Quer_" & Guid.NewGuid().ToString("N") & ".pdf")
        Using oDoc As New PdfDocument
            Dim oPage As PdfPage = oDoc.AddPage()
            ' 842 by 595 points is A4 in landscape, the page whose size key is 0297_0210.
            oPage.Width = PdfSharp.Drawing.XUnit.FromPoint(842)
            oPage.Height = PdfSharp.Drawing.XUnit.FromPoint(595)
            oDoc.Save(cPdf)
        End Using
        Return cPdf
    End Function

#End Region

#Region "Jobs"

    <Fact>
    Public Sub IamPdf_StampsCoverAndRows_CopiesToTemplateNames_OrPrints()
        Dim cDir As String = NeuerOrdner()
        Dim cOut As String = Path.Combine(cDir, "Ausgabe")
        Using oAddIn As New AddInFixture(Sub(c) PdfKonfig(c, cOut))
            ' The sample assembly has Part Number BG-1. Its parts-list rows include W-100 (POS 1),
            ' P-200 (POS 2) and Stift.
            oAddIn.App.Documents.Open(Path.Combine(cDir, "Baugruppe.iam"))

            ' Copy mode, with DXF zipped.
            Dim seen = Bedienen(Sub() oAddIn.Run("SpeedUp:IamPdf"), JobDialog("frm_Do_IAM", "kopieren nach ...", lDxf:=True), Werte("Rev. B"))
            ' With "kopieren nach ..." chosen as the printer set, output goes to the templated
            ' names in cOut, and lDxf adds a zipped DXF next to each PDF.
            NurLizenz(seen)

            Dim cKopf As String = Path.Combine(cOut, "Deckblatt_BG-1.PDF")
            Assert.Contains("Deckblatt BG-1", PdfText(cKopf))
            Dim cWelle As String = PdfText(Path.Combine(cOut, "IAM_1_W-100.PDF"))
            Assert.Contains("Freigabe Rev. B", cWelle)
            ' The rotated POS of row 1 is its own text piece, framed by the join separators.
            Assert.Contains("|1|", cWelle)
            Assert.Contains("BC-1", cWelle)
            Assert.Contains("Freigabe Rev. B", PdfText(Path.Combine(cOut, "IAM_2_P-200.PDF")))
            ' The DXF of a row is packed alone, so the archive holds exactly one entry. The file
            ' list below is sorted ordinally, so upper-case "D" names come before "I" names.
            Using oZip = Ionic.Zip.ZipFile.Read(Path.Combine(cOut, "IAM_1_W-100.dxf.zip"))
                Assert.Single(oZip.Entries)
            End Using
            ' Stift has no drawing: no file for row 3.
            Assert.Equal({"Deckblatt_BG-1.PDF", "Deckblatt_BG-1.dxf.zip", "IAM_1_W-100.PDF", "IAM_1_W-100.dxf.zip", "IAM_2_P-200.PDF", "IAM_2_P-200.dxf.zip"},
                         Directory.GetFiles(cOut).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s, StringComparer.Ordinal))

            ' Print mode: cover and both rows go to the printer of the set.
            Dim cPrinter As String = NeuerDrucker()
            ' A fresh printer folder makes the job count start from zero for the print run.
            seen = Bedienen(Sub() oAddIn.Run("SpeedUp:IamPdf"), JobDialog("frm_Do_IAM", "Drucker A4"), Werte("Rev. C"))
            NurLizenz(seen)
            Dim aJobs = Auftraege(cPrinter, "Plotter_A")
            ' The cover and the two rows with drawings give 3 jobs; Stift has no drawing and adds
            ' none.
            Assert.Equal(3, aJobs.Count)
            Assert.All(aJobs, Sub(s)
                                  ' Each job shows the numbers from the lookup tables: A4 gives 9,
                                  ' Farbe 2, Querformat 2 and Anpassen 1.
                                  Assert.Contains("PaperSize=9", s)
                                  Assert.Contains("Color=2", s)
                                  Assert.Contains("Orientation=2", s)
                                  Assert.Contains("PageScaling=1", s)
                              End Sub)
            ' Sorting the printed PDFs by name is taken as print order, so index 0 must be the
            ' cover and 1 and 2 the rows.
            Dim aPdfs = Directory.GetFiles(Path.Combine(cPrinter, "Plotter_A"), "*.pdf").OrderBy(Function(s) s).Select(Function(s) PdfText(s)).ToList()
            Assert.Contains("Deckblatt BG-1", aPdfs(0))
            Assert.Contains("Freigabe Rev. C", aPdfs(1))
            Assert.Contains("Freigabe Rev. C", aPdfs(2))
        End Using
    End Sub

    <Fact>
    Public Sub IdwPdf_StampsCoverAndRows_CopiesToTemplateNames_OrPrints()
        Dim cDir As String = NeuerOrdner()
        Dim cOut As String = Path.Combine(cDir, "Ausgabe")
        Using oAddIn As New AddInFixture(Sub(c) PdfKonfig(c, cOut))
            oAddIn.App.Documents.Open(Path.Combine(cDir, "Baugruppe.idw"))

            ' The IDW dialog has no structure option. Its row names use the "Bauteilnummer"
            ' column, and lDxf stays False.
            Dim seen = Bedienen(Sub() oAddIn.Run("SpeedUp:IdwPdf"), JobDialog("FrmDoIdw", "kopieren nach ..."), Werte("Rev. B"))
            NurLizenz(seen)

            Assert.Contains("Deckblatt BG-1", PdfText(Path.Combine(cOut, "Deckblatt_BG-1.PDF")))
            Dim cWelle As String = PdfText(Path.Combine(cOut, "IDW_1_W-100.PDF"))
            Assert.Contains("Freigabe Rev. B", cWelle)
            Assert.Contains("BC-1", cWelle)
            Assert.Contains("BC-2", PdfText(Path.Combine(cOut, "IDW_2_P-200.PDF")))
            ' The cover and two row PDFs make 3 files; no DXF archives are written because lDxf is
            ' off.
            Assert.Equal(3, Directory.GetFiles(cOut).Length)

            Dim cPrinter As String = NeuerDrucker()
            seen = Bedienen(Sub() oAddIn.Run("SpeedUp:IdwPdf"), JobDialog("FrmDoIdw", "Drucker A4"), Werte("Rev. C"))
            NurLizenz(seen)
            Assert.Equal(3, Auftraege(cPrinter, "Plotter_A").Count)
        End Using
    End Sub

#End Region

#Region "Error paths and rules"

    <Fact>
    Public Sub PdfJobs_DrawingWithoutPartsList_GivesOnlyTheCover_NoPrinterSetForPageSize_IsReported()
        Dim cDir As String = NeuerOrdner()
        Dim cOut As String = Path.Combine(cDir, "Ausgabe")
        Using oAddIn As New AddInFixture(Sub(c) PdfKonfig(c, cOut))
            ' This drawing has no parts list; its Part Number is L-1.
            oAddIn.App.Documents.Open(Path.Combine(cDir, "Leer.idw"))
            NurLizenz(Bedienen(Sub() oAddIn.Run("SpeedUp:IdwPdf"), JobDialog("FrmDoIdw", "kopieren nach ..."), Werte("Rev. B")))
            ' Without rows, only the cover is written, and no error message appears.
            Assert.Equal({"Deckblatt_L-1.PDF"}, Directory.GetFiles(cOut).Select(Function(s) Path.GetFileName(s)))
        End Using

        Using oAddIn As New AddInFixture(Sub(c)
                                             PdfKonfig(c, cOut)
                                             ' The second fixture replaces the printer table. Its
                                             ' only set, still named "Drucker A4", now covers key
                                             ' 0420_0297, so A4 landscape pages (0297_0210) find
                                             ' no printer setting.
                                             Tabelle(c, "PDF_PRT_001", {"001", "A3 quer", "0420_0297", "Plotter_A", "", "", "", "", "", "", "", "", "Drucker A4"})
                                         End Sub)
            oAddIn.App.Documents.Open(Path.Combine(cDir, "Baugruppe.iam"))
            Dim cPrinter As String = NeuerDrucker()
            Dim seen = Bedienen(Sub() oAddIn.Run("SpeedUp:IamPdf"), JobDialog("frm_Do_IAM", "Drucker A4"), Werte("Rev. B"))
            ' The missing setting is reported in a box captioned "Fehler ...", naming the
            ' page-size key, and nothing reaches the printer.
            Assert.Contains(seen, Function(s) s.StartsWith("Fehler ...: ") AndAlso s.Contains("Keine Druckereinstellung gefunden für Blattgröße 0297_0210"))
            Assert.Empty(Auftraege(cPrinter, "Plotter_A"))
        End Using
    End Sub

    <Fact>
    Public Sub IamPdf_FilterByProperty_TakesTheMatchingRowOnly()
        Dim cDir As String = NeuerOrdner()
        Dim cOut As String = Path.Combine(cDir, "Ausgabe")
        Using oAddIn As New AddInFixture(Sub(c) PdfKonfig(c, cOut))
            oAddIn.App.Documents.Open(Path.Combine(cDir, "Baugruppe.iam"))
            ' Filtering by Bauteilnummer = W-100 keeps row 1 only, so P-200 gets no file; the
            ' cover is written regardless.
            NurLizenz(Bedienen(Sub() oAddIn.Run("SpeedUp:IamPdf"),
                               JobDialog("frm_Do_IAM", "kopieren nach ...", nFilter:=1, cFltProp:="Bauteilnummer", cFltWert:="W-100"), Werte("Rev. B")))
            Assert.Equal({"Deckblatt_BG-1.PDF", "IAM_1_W-100.PDF"},
                         Directory.GetFiles(cOut).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s, StringComparer.Ordinal))
        End Using
    End Sub

    <Fact>
    Public Sub IdwPdf_RowsWithTheSameTargetName_AreNumbered()
        Dim cDir As String = NeuerOrdner()
        Dim cOut As String = Path.Combine(cDir, "Ausgabe")
        Using oAddIn As New AddInFixture(Sub(c)
                                             PdfKonfig(c, cOut)
                                             ' A fixed row name sends both rows to Teil.PDF. The
                                             ' second gets ".2" before the extension, and the
                                             ' asserts show row 1 keeps the plain name.
                                             c.Pdf.PdfRowNameIDW = """" & cOut & "/Teil.PDF"""
                                         End Sub)
            oAddIn.App.Documents.Open(Path.Combine(cDir, "Baugruppe.idw"))
            NurLizenz(Bedienen(Sub() oAddIn.Run("SpeedUp:IdwPdf"), JobDialog("FrmDoIdw", "kopieren nach ..."), Werte("Rev. B")))
            Assert.Equal({"Deckblatt_BG-1.PDF", "Teil.2.PDF", "Teil.PDF"},
                         Directory.GetFiles(cOut).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s, StringComparer.Ordinal))
            Assert.Contains("BC-1", PdfText(Path.Combine(cOut, "Teil.PDF")))
            Assert.Contains("BC-2", PdfText(Path.Combine(cOut, "Teil.2.PDF")))
        End Using
    End Sub

#End Region

#Region "Setup forms"

    <Fact>
    Public Sub SetupStamps_TakesTheDroppedPageSize_AndSavesItsRows()
        ' A fresh configuration file holds only the two stamp tables written below.
        TestConfig.NewConfigFile()
        DllNebenAddIn()
        Dim oCfg As New myCfgCls(eDeploy.RunNormal)
        Tabelle(oCfg, "PDF_STAMP_001", {"001", "A4", "0210_0297", "DRAWTEXT(0, 0, ""Freigabe"")", "10", "10", "1", "Freigabe"})
        Tabelle(oCfg, "PDF_STAMP_002", {"001", "A4", "0210_0297", "DRAWTEXT(0, 0, ""Geprüft"")", "10", "10", "1", "Geprüft"})
        ' Saved to disk, so the new myCfgCls read after the dialog starts from these rows plus
        ' what the form saves.
        oCfg.save()
        Dim cPdf As String = A4Quer()

        ' The form is built here; ShowDialog runs inside Bedienen.
        Dim frm As New Global.SpeedUp.frm_SetupStamps(oCfg)
        Dim cFehler As String = ""
        Dim lLoeschen As Boolean = True
        Dim seen = Bedienen(Sub() frm.ShowDialog(),
                            Formular("frm_SetupStamps", Sub(f) f.BeginInvoke(Sub()
                                                                                 ' BeginInvoke defers the steps until the dialog's
                                                                                 ' message loop runs, after the form has been shown
                                                                                 ' and filled; the handler itself returns at once.
                                                                                 Try
                                                                                     ' The only row of a stamp set cannot be deleted.
                                                                                     lLoeschen = Ctl(Of Button)(f, "bt_Del_Set").Enabled
                                                                                     ' A row is added to the shown set, then the dropped
                                                                                     ' A4 landscape PDF supplies a page size before
                                                                                     ' saving.
                                                                                     Ctl(Of Button)(f, "bt_Add_Set").PerformClick()
                                                                                     Fallenlassen(Ctl(Of ListBox)(f, "lbSet"), cPdf)
                                                                                     Ctl(Of Button)(f, "bt_Save").PerformClick()
                                                                                 Catch ex As Exception
                                                                                     ' Exceptions happen inside a posted callback,
                                                                                     ' outside the test's call stack, so their text is
                                                                                     ' kept and asserted after the dialog closes.
                                                                                     cFehler = ex.ToString
                                                                                 Finally
                                                                                     ' Still open when saving failed: the user closes the window.
                                                                                     If f.Visible Then f.DialogResult = DialogResult.Cancel
                                                                                 End Try
                                                                             End Sub)))
        Assert.Equal("", cFehler)
        ' The delete button was disabled while the set had its single row.
        Assert.False(lLoeschen)
        Assert.Contains(seen, Function(s) s.EndsWith("Neu Blattgrößen gefunden - ergänzt !"))
        Assert.Contains(seen, Function(s) s.EndsWith("Einstellungen gespeichert!"))

        ' A new myCfgCls reads the saved file, so this checks what reached the disk rather than
        ' the form's in-memory copy.
        Dim aRows As ArrayList = New myCfgCls(eDeploy.RunNormal).ReadXmlArray("PDF_STAMP_001")
        Assert.Equal(2, aRows.Count)
        ' The size column joins keys with ";": the existing portrait key, then the dropped
        ' landscape one. The stamp name stays in column 7, and the added row is numbered "002".
        Assert.Equal("0210_0297;0297_0210", aRows(0)(2))
        Assert.Equal("Freigabe", aRows(0)(7))
        Assert.Equal("002", aRows(1)(0))
    End Sub

    <Fact>
    Public Sub SetupPdfPrint_TakesTheDroppedPageSizeAsPrintingLooksItUp()
        TestConfig.NewConfigFile()
        DllNebenAddIn()
        Dim oCfg As New myCfgCls(eDeploy.RunNormal)
        ' This table is not saved; the form and the assertions share oCfg in memory.
        Tabelle(oCfg, "PDF_PRT_001", {"001", "A4", "0210_0297", "", "", "", "", "", "", "", "", "", "Standard"})
        Dim cPdf As String = A4Quer()

        Dim frm As New Global.SpeedUp.frmSetupPdfPrint(oCfg)
        Dim cFehler As String = ""
        Dim seen = Bedienen(Sub() frm.ShowDialog(),
                            Formular("frmSetupPdfPrint", Sub(f) f.BeginInvoke(Sub()
                                                                                  Try
                                                                                      ' A new set keeps the edit of the set shown.
                                                                                      Ctl(Of TextBox)(f, "tb_Name").Text = "A4 quer"
                                                                                      Ctl(Of Button)(f, "bt_Add_Set").PerformClick()
                                                                                      ' Dropping the landscape PDF adds its key to the
                                                                                      ' size list of the set.
                                                                                      Fallenlassen(Ctl(Of ListBox)(f, "lbSet"), cPdf)
                                                                                      Ctl(Of Button)(f, "bt_Save").PerformClick()
                                                                                  Catch ex As Exception
                                                                                      cFehler = ex.ToString
                                                                                  Finally
                                                                                      If f.Visible Then f.DialogResult = DialogResult.Cancel
                                                                                  End Try
                                                                              End Sub)))
        Assert.Equal("", cFehler)
        Assert.Contains(seen, Function(s) s.EndsWith("Neu Blattgrößen gefunden - ergänzt !"))
        ' A landscape A4 page is 297 wide and 210 high: the key printing looks up.
        Dim aRows As ArrayList = oCfg.ReadXmlArray("PDF_PRT_001")
        Assert.Equal("0210_0297;0297_0210", aRows(0)(2))
        ' The name typed before adding stays on the first set, and the new set gets number "002".
        Assert.Equal("A4 quer", aRows(0)(1))
        Assert.Equal("002", aRows(1)(0))
    End Sub

#End Region

End Class
