Imports SpeedUp.myLib
Imports Spalte = SpeedUp.FrmAnalyse.eSpalte

''' <summary>
''' The drawing tools (analysis, fits table, inspection table, surface-texture note) and
''' the drawing events (print date, scale property, auto-save), run behind the licence check on
''' copies of the samples in Samples/Drawing.
''' </summary>
Public Class DrawingToolTests

    ''' <summary>
    ''' Key of the user-defined property set: SavedProp matches it against the InternalName
    ''' attribute in the saved XML, and the print-date test passes it to PropertySets.Item on the
    ''' open document.
    ''' </summary>
    Private Const UserDefined As String = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"

#Region "Helpers"

    ''' <summary>A fresh copy of Samples/Drawing; the tests open and save there.</summary>
    Private Shared Function SampleDir() As String
        ' A GUID-named folder under the temp path gives each test its own copy, so the saves,
        ' read-only flags and files written by one test never reach the samples or another test.
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "SpeedUpDrw_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cDir)
        ' Only the files directly in the sample folder are copied; subfolders are not.
        For Each cFile In Directory.GetFiles(TestConfig.Sample("Drawing"))
            File.Copy(cFile, Path.Combine(cDir, Path.GetFileName(cFile)))
        Next
        Return cDir
    End Function

    ''' <summary>The rows of the saved drawing's custom table of that title, cells joined by "|".</summary>
    Private Shared Function TableRows(cFile As String, cTitle As String) As String()
        ' Single fails the test when no table, or more than one table, carries the title.
        Dim oTable = XDocument.Load(cFile).Descendants("CustomTable").Single(Function(t) CStr(t.Attribute("Title")) = cTitle)
        ' Each row becomes one string of its cell values in document order, joined by "|"; a cell
        ' without a Value attribute adds an empty piece, because String.Join treats Nothing as
        ' empty.
        Return oTable.Descendants("CustomTableRow").Select(Function(r) String.Join("|", r.Elements("CustomTableCell").Select(Function(c) CStr(c.Attribute("Value"))))).ToArray()
    End Function

    ''' <summary>Value of a user-defined property in the saved file; Nothing when it is missing.</summary>
    Private Shared Function SavedProp(cFile As String, cName As String) As String
        ' Exactly one property set with that internal name must exist in the file, or Single
        ' throws.
        Dim oSet = XDocument.Load(cFile).Descendants("PropertySet").Single(Function(s) CStr(s.Attribute("InternalName")) = UserDefined)
        ' SingleOrDefault gives Nothing when no property has the name, which the scale test
        ' expects for the part; two properties of the same name would throw.
        Return oSet.Elements("Property").Where(Function(p) CStr(p.Attribute("Name")) = cName).Select(Function(p) CStr(p.Attribute("Value"))).SingleOrDefault()
    End Function

#End Region

#Region "A13, A14, A15: tables and note on the sheet"

    <Fact>
    Public Sub IdwAbmass_FitsTable_OneRowPerFit_LargestFirst_RepeatsDropped()
        Dim cFile = Path.Combine(SampleDir(), "Passungen.idw")
        Using oAddIn As New AddInFixture()
            Dim oDoc = oAddIn.App.Documents.Open(cFile)
            ' Dialogs.Answer runs the command and returns the messages it showed, so an empty
            ' result means the command finished without any message.
            Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:IdwAbmass")))
            ' The save happens inside the Using block, while the add-in is still loaded; every
            ' assertion after it reads only the written file.
            oDoc.Save()
        End Using

        ' The stacked fit 10 H7/g6 gives a row per tolerance, the stacked 40 h6 with an empty hole
        ' tolerance one row, the repeated 25 H7 one row; the symmetric tolerance none.
        Dim n As String = vbCrLf
        ' Rows are sorted by nominal size, largest first, with the two 10 rows in hole-then-shaft
        ' order. "Abs." holds the upper and lower limit on two lines and "Rel." holds the two
        ' deviations: for 10 g6, 10 − 0,0050 = 9,9950 and 10 − 0,0140 = 9,9860.
        Assert.Equal({"40,000|h6|40,0000" & n & "39,9840|0,0000" & n & "-0,0160",
                      "25,000|H7|25,0210" & n & "25,0000|0,0210" & n & "0,0000",
                      "10,000|H7|10,0150" & n & "10,0000|0,0150" & n & "0,0000",
                      "10,000|g6|9,9950" & n & "9,9860|-0,0050" & n & "-0,0140",
                      "6,000|H8|6,0180" & n & "6,0000|0,0180" & n & "0,0000"}, TableRows(cFile, "Abmaße"))

        Dim oSaved = XDocument.Load(cFile)
        ' Single here also proves the command added exactly one table to the sheet.
        Dim oTable = oSaved.Descendants("CustomTable").Single()
        Assert.Equal({"Maß", "Pass.", "Abs.", "Rel."}, oTable.Descendants("CustomTableColumn").Select(Function(c) CStr(c.Attribute("Title"))).ToArray())
        ' Heading placement and outside line weight are compared as the strings stored in the
        ' file, not as numbers.
        Assert.Equal("kHeadingAtBottom", CStr(oTable.Attribute("HeadingPlacement")))
        Assert.Equal("0.1", CStr(oTable.Element("TableFormat").Attribute("OutsideLineWeight")))
        ' The dimensions keep their fits.
        Dim oStacked = oSaved.Descendants("Tolerance").ElementAt(1)
        ' ElementAt(1) is the second Tolerance element in document order. The check shows that
        ' building the table left the stacked fit's type and both of its tolerances in place.
        Assert.Equal({"kLimitsFitsStackedTolerance", "H7", "g6"}, {CStr(oStacked.Attribute("ToleranceType")), CStr(oStacked.Attribute("HoleTolerance")), CStr(oStacked.Attribute("ShaftTolerance"))})
    End Sub

    <Fact>
    Public Sub IDwPruef_InspectionTable_SizeLabelAndRate()
        Dim cFile = Path.Combine(SampleDir(), "Passungen.idw")
        Using oAddIn As New AddInFixture()
            Dim oDoc = oAddIn.App.Documents.Open(cFile)
            Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:IDwPruef")))
            oDoc.Save()
        End Using

        ' A dimension without label and rate shows "-".
        Assert.Equal({"10,000|A|100%", "6,000|-|-"}, TableRows(cFile, "Prüfmaße"))
        ' The file must hold exactly one custom table, so the command adds nothing besides the
        ' inspection table.
        Dim oTable = XDocument.Load(cFile).Descendants("CustomTable").Single()
        Assert.Equal({"Maß", "Bezeichnung", "Prüfrate"}, oTable.Descendants("CustomTableColumn").Select(Function(c) CStr(c.Attribute("Title"))).ToArray())
        ' ElementAt(2) is the third column, "Prüfrate", whose values are centred.
        Assert.Equal("kAlignTextCenter", CStr(oTable.Descendants("CustomTableColumn").ElementAt(2).Attribute("ValueHorizontalJustification")))
    End Sub

    <Fact>
    Public Sub IdwOber_Note_EachSymbolOnce_BetweenBrackets_OnTheSheet()
        Dim cFile = Path.Combine(SampleDir(), "Passungen.idw")
        Using oAddIn As New AddInFixture()
            Dim oDoc = oAddIn.App.Documents.Open(cFile)
            Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:IdwOber")))
            ' A second run replaces the brackets and keeps one definition of each name (checked below).
            Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:IdwOber")))
            oDoc.Save()
        End Using

        Dim oSaved = XDocument.Load(cFile)
        Dim oSheet = oSaved.Descendants("Sheet").Single()
        ' Three symbols, the third a copy of the first: the note holds two (the second run adds its own).
        Dim oNote = oSheet.Descendants("SurfaceTextureSymbol").Skip(3).Take(2).ToList()
        ' The first note symbol has no production method, so its entry ends with "|".
        Assert.Equal({"Ra 3,2|", "Ra 1,6|geschliffen"}, oNote.Select(Function(s) CStr(s.Attribute("MaximumRoughness")) & "|" & CStr(s.Attribute("ProductionMethod"))).ToArray())
        Assert.All(oNote, Sub(s) Assert.Equal("kMaterialRemovalRequiredSurfaceType", CStr(s.Attribute("SurfaceTextureType"))))

        ' Both bracket definitions have their arc and insertion point.
        For Each cName In {"Klammer Auf", "Klammer Zu"}
            ' Single fails if the second run left a second definition of the same name.
            Dim oDef = oSaved.Descendants("SketchedSymbolDefinition").Single(Function(d) CStr(d.Attribute("Name")) = cName)
            Assert.Single(oDef.Descendants("SketchArc"))
            ' Each definition has exactly one sketch point, and it is flagged as the insertion
            ' point.
            Assert.True(CBool(oDef.Descendants("SketchPoint").Single().Attribute("InsertionPoint")))
        Next

        ' From right to left: closing bracket, the symbols, opening bracket; all on the sheet (A3: 42 cm wide).
        Dim X = Function(e As XElement) Double.Parse(If(CStr(e.Attribute("X")), CStr(e.Element("LeaderPoint")?.Attribute("X"))), Globalization.CultureInfo.InvariantCulture)
        ' The placed sketched symbols come in document order: the closing bracket first, then the
        ' opening one.
        Dim oPlaced = oSheet.Descendants("SketchedSymbol").ToList()
        Assert.Equal({"Klammer Zu", "Klammer Auf"}, oPlaced.Select(Function(s) CStr(s.Attribute("SketchedSymbolDefinition"))).ToArray())
        ' X reads the element's own X attribute or, when there is none, the X of its LeaderPoint.
        ' It parses with the invariant culture, so "12.5" is read the same way on any machine
        ' locale.
        Dim aX = {X(oPlaced(0)), X(oNote(0)), X(oNote(1)), X(oPlaced(1))}
        ' Strictly decreasing positions prove the right-to-left order; the message lists all four
        ' values when the check fails.
        Assert.True(aX(0) > aX(1) AndAlso aX(1) > aX(2) AndAlso aX(2) > aX(3), String.Join(" ", aX))
        ' Only the two outer positions are bounded, since the order check already places the
        ' symbols between them.
        Assert.True(aX(3) > 0 AndAlso aX(0) < 42, "Sammelangabe außerhalb des Blatts: " & String.Join(" ", aX))
    End Sub

    <Fact>
    Public Sub IdwTools_WithoutDrawingOrWithoutData_SayWhy()
        Dim cDir = SampleDir()
        Dim aCmds = {"SpeedUp:IdwAbmass", "SpeedUp:IDwPruef", "SpeedUp:IdwOber"}
        Using oAddIn As New AddInFixture()
            ' Without a document the buttons do nothing.
            For Each cCmd In aCmds
                ' With no document open, each command shows no message.
                Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run(cCmd)))
            Next

            oAddIn.App.Documents.Open(Path.Combine(cDir, "Welle.ipt"))
            For Each cCmd In aCmds
                Dim seen = Dialogs.Answer(Sub() oAddIn.Run(cCmd))
                ' A part is open, so each command must show exactly one message, and it must end
                ' with the drawing-only text.
                Assert.True(seen.Count = 1 AndAlso seen(0).EndsWith("Nur in Zeichnungen verfügbar!"), cCmd & ": " & String.Join(" / ", seen))
            Next

            ' A drawing without fits or inspection dimensions gets no table.
            Dim oDoc = oAddIn.App.Documents.Open(Path.Combine(cDir, "Norm.idw"))
            ' Single also ensures that each command reports once and nothing more.
            Assert.EndsWith("Keine Passungen gefunden!", Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:IdwAbmass")).Single())
            Assert.EndsWith("kein Prüfmaß gefunden", Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:IDwPruef")).Single())
            ' No table on the active sheet shows that neither command adds a table after
            ' reporting.
            Assert.Equal(0, CType(oDoc, Inventor.DrawingDocument).ActiveSheet.CustomTables.Count)
        End Using
    End Sub

#End Region

#Region "A11: analysis of the references"

    <Fact>
    Public Sub Analyse_RowsForPresentAndMissingReferences_SearchAndOpenFolder()
        Dim cDir = SampleDir()
        Dim cWelle = Path.Combine(cDir, "Welle.ipt")
        Dim cArgs = Path.Combine(cDir, "explorer.args")
        ' Windows Explorer is not here: a script of that name on the PATH records what it was asked.
        Dim cBin = Path.Combine(cDir, "bin")
        Directory.CreateDirectory(cBin)
        ' The shell script is named explorer.exe and writes all of its arguments to cArgs. The
        ' shebang lets the test host run it once chmod has made it executable.
        File.WriteAllText(Path.Combine(cBin, "explorer.exe"), "#!/bin/sh" & vbLf & "# Stand-in for Windows Explorer: writes its arguments to a file." & vbLf & "echo ""$@"" > '" & cArgs & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(cBin, "explorer.exe") & """").WaitForExit()
        ' The original PATH is kept so that the Finally block can restore it.
        Dim cPath = System.Environment.GetEnvironmentVariable("PATH")

        ' Making Welle.ipt read-only is what makes its FileReadOnly cell read "ja".
        File.SetAttributes(cWelle, FileAttributes.ReadOnly)
        Using oAddIn As New AddInFixture()
            oAddIn.App.Documents.Open(Path.Combine(cDir, "Baugruppe.iam"))
            oAddIn.Run("SpeedUp:Analyse")
            ' Running Analyse must open exactly one FrmAnalyse window.
            Dim frm = Application.OpenForms.OfType(Of Global.SpeedUp.FrmAnalyse)().Single()
            Try
                Assert.Empty(Dialogs.Answer(Sub() frm.bt_Read.PerformClick()))
                ' The grid's source is a DataView, and its Table holds all the rows, whatever the
                ' search filter shows.
                Dim oTable = CType(frm.DataGrid.DataSource, DataView).Table
                Dim oRows = oTable.Rows.Cast(Of DataRow)().ToList()
                Assert.Equal({"Welle.ipt", "Buchse.ipt"}, oRows.Select(Function(r) CStr(r(Spalte.Dateiname))).ToArray())
                Dim Cells = Function(r As DataRow) String.Join("|", {Spalte.Dateierweiterung, Spalte.FileExist, Spalte.FileReadOnly, Spalte.DocumentFound,
                                                                     Spalte.DocumentType, Spalte.ReferenceStatus, Spalte.ReferenceMissing,
                                                                     Spalte.FileDirty, Spalte.FileSave}.Select(Function(c) CStr(r(c))))
                ' Welle.ipt is on disk, read-only, found, and its reference is up to date.
                Assert.Equal("ipt|ja|ja|ja|kPartDocumentObject|kUpToDateReference| - | - |Autodesk Inventor 2023", Cells(oRows(0)))
                ' Buchse.ipt is absent from the sample folder, so its file-exists cell is flagged,
                ' it is not found, and its reference is missing.
                Assert.Equal("ipt|!! nein !!| - |nein|kPartDocumentObject|kMissingReference|ja|-|-", Cells(oRows(1)))
                Assert.Equal(cWelle, CStr(oRows(0)(Spalte.Fullname)))
                Assert.Equal("Datei auf Platte", frm.DataGrid.Columns(Spalte.FileExist).HeaderText)
                ' After reading, the read button is hidden.
                Assert.False(frm.bt_Read.Visible)

                ' Search: every term separated by ";" must be found in a column.
                frm.tb_Suche.Text = "nein"
                ' Only Buchse's row contains "nein"; Welle's row holds "ja" in those columns.
                Assert.Equal({"Buchse.ipt"}, frm.DataGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(Spalte.Dateiname).Value)).ToArray())
                frm.tb_Suche.Text = "ipt;Welle"
                ' "ipt" matches both rows, but "Welle" only the first, so both terms are needed
                ' for a row to stay.
                Assert.Equal({"Welle.ipt"}, frm.DataGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(Spalte.Dateiname).Value)).ToArray())

                ' Right click on the row, then "öffne Ordner": Explorer shows the file in its folder.
                Dim oMouseDown = GetType(DataGridView).GetMethod("OnCellMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ' OnCellMouseDown is protected, so it is called through reflection: a right button
                ' press on column 1, row 0, which is the Welle row under the current filter.
                oMouseDown.Invoke(frm.DataGrid, {New DataGridViewCellMouseEventArgs(1, 0, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))})
                ' The script folder comes first, with ":" as the PATH separator, so the script is
                ' found before any other explorer.
                System.Environment.SetEnvironmentVariable("PATH", cBin & ":" & cPath)
                frm.ToolStripMenuItem1.PerformClick()
                ' The process runs on its own, so the test polls for up to 100 × 50 ms = 5 s. It
                ' stops once the file exists and has content, so a half-written file is not read.
                For i = 1 To 100
                    If File.Exists(cArgs) AndAlso File.ReadAllText(cArgs).Length > 0 Then Exit For
                    Threading.Thread.Sleep(50)
                Next
                Assert.True(File.Exists(cArgs), "Explorer nicht aufgerufen")
                ' The script receives "/select," joined directly to the full path of the file.
                Assert.Equal("/select," & cWelle, File.ReadAllText(cArgs).Trim())
            Finally
                ' The Finally block restores PATH and closes the window even when an assertion
                ' fails, so later tests neither find the script nor a leftover form.
                System.Environment.SetEnvironmentVariable("PATH", cPath)
                frm.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Analyse_WithoutDocumentOrReferences_ListsNothing()
        Dim cDir = SampleDir()
        Using oAddIn As New AddInFixture()
            ' Without a document the button does nothing.
            oAddIn.Run("SpeedUp:Analyse")
            ' With no document open, no analysis window opens.
            Assert.Empty(Application.OpenForms.OfType(Of Global.SpeedUp.FrmAnalyse)())

            oAddIn.App.Documents.Open(Path.Combine(cDir, "Welle.ipt"))
            oAddIn.Run("SpeedUp:Analyse")
            Dim frm = Application.OpenForms.OfType(Of Global.SpeedUp.FrmAnalyse)().Single()
            Try
                ' A part without references gives exactly one message when read.
                Assert.EndsWith("Keine Referenzen enthalten !", Dialogs.Answer(Sub() frm.bt_Read.PerformClick()).Single())
            Finally
                frm.Close()
            End Try
        End Using
    End Sub

#End Region

#Region "E1, E2, E5: print date, scale, auto-save"

    <Fact>
    Public Sub PrintDate_PrintingADrawing_StampsTheNamedProperty()
        Dim cDir = SampleDir()
        Dim cFile = Path.Combine(cDir, "Passungen.idw")
        ' The name set up in the setup program (Inv.PrtNam) is taken; no form DLL is needed.
        Using oAddIn As New AddInFixture(Sub(c)
                                             ' These settings are applied before the add-in loads,
                                             ' so the print handler already sees the mode and the
                                             ' property name.
                                             c.Inv.PrtMode = True
                                             c.Inv.PrtNam = "Gedruckt"
                                         End Sub)
            ' A part is not stamped.
            Dim oPart = oAddIn.App.Documents.Open(Path.Combine(cDir, "Welle.ipt"))
            Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run("AppFilePrintCmd")))
            ' The test expects Item to throw ArgumentException because the part never received the
            ' property.
            Assert.Throws(Of ArgumentException)(Function() oPart.PropertySets.Item(UserDefined).Item("Gedruckt"))

            Dim oDoc = oAddIn.App.Documents.Open(cFile)
            Assert.Empty(Dialogs.Answer(Sub() oAddIn.Run("AppFilePrintCmd")))
            ' Only the date changed: the drawing stays unchanged for the user.
            Assert.False(oDoc.Dirty)
            oDoc.Save()
        End Using
        ' The stamp is parsed with the current culture.
        Dim dStamp = Date.Parse(SavedProp(cFile, "Gedruckt"))
        ' The stamp must fall within the last minute, so it was written during this run.
        Assert.InRange(dStamp, Date.Now.AddMinutes(-1), Date.Now)
    End Sub

    <Fact>
    Public Sub Scale_SavingADrawing_WritesTheFirstViewsScale()
        Dim cDir = SampleDir()
        Dim cFile = Path.Combine(cDir, "Passungen.idw")
        Using oAddIn As New AddInFixture(Sub(c)
                                             c.Inv.ScaMode = True
                                             c.Inv.ScaNam = "Maßstab"
                                         End Sub)
            Dim oDoc As Inventor.DrawingDocument = oAddIn.App.Documents.Open(cFile)
            Dim aSeen As New List(Of String)
            ' Each scale is set on the first view of the first sheet, and the property is read
            ' back from the file after each save.
            For Each dScale In {0.02, 0.01, 0.5, 2.0, 0.04}
                oDoc.Sheets.Item(1).DrawingViews.Item(1).Scale = dScale
                oDoc.Save()
                aSeen.Add(SavedProp(cFile, "Maßstab"))
            Next
            ' Scales below 1 become 1:(1/scale), for example 0.02 → 1:50 and 0.04 → 1:25; scales
            ' above 1 become scale:1, so 2.0 → 2:1.
            Assert.Equal({"1:50", "1:100", "1:2", "2:1", "1:25"}, aSeen.ToArray())

            ' A part's save writes no scale.
            Dim oPart = oAddIn.App.Documents.Open(Path.Combine(cDir, "Welle.ipt"))
            oPart.Save()
            ' SavedProp returns Nothing because the part's file has no such property.
            Assert.Null(SavedProp(Path.Combine(cDir, "Welle.ipt"), "Maßstab"))
        End Using
    End Sub

    <Fact>
    Public Sub AutoSave_NewDrawingFromTemplate_SavedBesideItsModelAfterTheFirstView()
        Dim cDir = SampleDir()
        Dim cIdw = Path.Combine(cDir, "Welle.idw")
        Using oAddIn As New AddInFixture()
            ' The model is opened first so that the base view below can refer to it.
            Dim oModel = oAddIn.App.Documents.Open(Path.Combine(cDir, "Welle.ipt"))

            ' The view command ends without a view: nothing is saved.
            Dim oEmpty As Inventor.DrawingDocument = oAddIn.App.Documents.Add(Inventor.DocumentTypeEnum.kDrawingDocumentObject, Path.Combine(cDir, "Norm.idw"))
            oAddIn.Run("DrawingBaseViewCmd")
            oAddIn.App.CommandManager.StopActiveCommand()
            ' An empty FullFileName means the drawing was never saved.
            Assert.Equal("", oEmpty.FullFileName)
            ' Close(True) closes the drawing without saving it.
            oEmpty.Close(True)

            Dim oDrw As Inventor.DrawingDocument = oAddIn.App.Documents.Add(Inventor.DocumentTypeEnum.kDrawingDocumentObject, Path.Combine(cDir, "Norm.idw"))
            oAddIn.Run("DrawingBaseViewCmd")
            ' The base view is placed while the view command is still active, at (20, 15) with
            ' scale 0.5.
            oDrw.ActiveSheet.DrawingViews.AddBaseView(oModel, oAddIn.App.TransientGeometry.CreatePoint2d(20, 15), 0.5,
                                                      Inventor.ViewOrientationTypeEnum.kFrontViewOrientation, Inventor.DrawingViewStyleEnum.kHiddenLineDrawingViewStyle)
            ' No file exists yet, so the save waits for the command to end.
            Assert.False(File.Exists(cIdw))
            oAddIn.App.CommandManager.StopActiveCommand()

            ' Slashes are normalised before comparing, and the drawing takes the model's name and
            ' folder.
            Assert.Equal(cIdw.Replace("/", "\"), oDrw.FullFileName.Replace("/", "\"))
            ' Not dirty shows the auto-save wrote the drawing's current state.
            Assert.False(oDrw.Dirty)
        End Using
        ' The saved file is read after the fixture is disposed. It must show the model's name and
        ' hold exactly one view.
        Assert.True(File.Exists(cIdw))
        Dim oSaved = XDocument.Load(cIdw).Root
        Assert.Equal("Welle", CStr(oSaved.Attribute("DisplayName")))
        Assert.Single(oSaved.Descendants("DrawingView"))
    End Sub

#End Region

End Class
