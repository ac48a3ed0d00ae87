Imports System.Reflection
Imports SpeedUp.myLib

''' <summary>
''' The jobs that go through the customer form DLL (stand-in stubs/CustomerForm): copy and replace,
''' editing properties in the form and the numbering of a new document on save.
''' </summary>
Public Class CopyReplaceTests

    ''' <summary>
    ''' This is the key of the property set from which the property-form test reads the edited
    ''' "Werkstoff" value.
    ''' </summary>
    Private Const UserProps As String = "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"

    ''' <summary>The counter file the form DLL numbers from (beside the DLL it was loaded from).</summary>
    Private Shared Function CounterFile() As String
        ' Location is the path the form DLL was actually loaded from, and ChangeExtension swaps
        ' its extension for ".counter". Writing "0041" there makes the next number handed out
        ' 0042.
        Return Path.ChangeExtension(Assembly.LoadFrom(TestConfig.FormDll).Location, ".counter")
    End Function

    ''' <summary>A copy of Samples/CopyReplace in a folder of its own.</summary>
    Private Shared Function CopySamples() As String
        ' Each test gets its own GUID-named folder, so saved copies and counter results never mix
        ' between tests.
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "SpeedUpCpy_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cDir)
        ' GetFiles returns only the top-level files of the sample folder; subfolders are not
        ' copied.
        For Each cFile In Directory.GetFiles(TestConfig.Sample("CopyReplace"))
            File.Copy(cFile, Path.Combine(cDir, Path.GetFileName(cFile)))
        Next
        Return cDir
    End Function

    Private Shared Sub FormSetup(oCfg As myCfgCls)
        ' Form mode has to be on and the DLL path set before the add-in reads the configuration at
        ' start.
        oCfg.Inv.FrmMode = True
        oCfg.Inv.FrmDLLName = TestConfig.FormDll
    End Sub

    ''' <summary>Makes cDir the workspace (the active project's folder).</summary>
    Private Shared Sub SetWorkspace(oApp As Inventor.Application, cDir As String)
        ' The .ipj in cDir is registered and activated, so its folder becomes the workspace where
        ' copies and newly numbered files are written.
        oApp.DesignProjectManager.DesignProjects.AddExisting(Path.Combine(cDir, "Test.ipj")).Activate()
    End Sub

    ''' <summary>
    ''' Runs action and answers its modal dialogs as a user: in the property form of the customer form
    ''' DLL the property cName gets cValue and OK is clicked; any other dialog is confirmed with OK.
    ''' Returns the captions of the dialogs seen.
    ''' </summary>
    Private Shared Function EditInForm(action As Action, cName As String, cValue As String) As List(Of String)
        ' seen gets every dialog's caption, the property form's included.
        Dim seen As New List(Of String)
        Dialogs.Watch(action, Sub(frm)
                                  seen.Add(frm.Text)
                                  ' Controls("dgv_Props") only looks at the form's direct
                                  ' children. TryCast yields Nothing when the grid is absent, so
                                  ' such a form is treated as a plain dialog and confirmed with
                                  ' OK.
                                  Dim oGrid = TryCast(frm.Controls("dgv_Props"), DataGridView)
                                  If oGrid Is Nothing Then
                                      frm.DialogResult = DialogResult.OK
                                      Exit Sub
                                  End If
                                  For Each oRow As DataGridViewRow In oGrid.Rows
                                      ' Column 0 holds property names and column 1 their values.
                                      ' Every row with a matching name gets the new value.
                                      If CStr(oRow.Cells(0).Value) = cName Then oRow.Cells(1).Value = cValue
                                  Next
                                  ' PerformClick runs the OK button's own click handler, which has
                                  ' to take over the value and close the form.
                                  CType(frm.Controls("bt_Ok"), Button).PerformClick()
                              End Sub)
        Return seen
    End Function

    Private Shared Function FileRefs(cFile As String) As List(Of String)
        ' The sample documents are read as XML. FullFileName is preferred over FileName, and
        ' elements with neither attribute are dropped.
        Return XDocument.Load(cFile).Root.Descendants().Select(Function(e) CStr(If(e.Attribute("FullFileName"), e.Attribute("FileName")))).
            Where(Function(s) s IsNot Nothing).ToList()
    End Function

    <Fact>
    Public Sub CpyRepl1_CopiesModelAndDrawingAndReplacesTheSelectedOccurrence()
        Dim cWork As String = CopySamples()
        ' With the workspace set to the Kopie subfolder, the copies land there while the originals
        ' stay in cWork.
        Dim cTarget As String = Path.Combine(cWork, "Kopie")
        Directory.CreateDirectory(cTarget)
        Using oAddIn As New AddInFixture(AddressOf FormSetup)
            SetWorkspace(oAddIn.App, cTarget)
            ' A counter of "0041" makes the copy and its drawing 0042.ipt and 0042.idw.
            File.WriteAllText(CounterFile(), "0041")
            Dim oIam = CType(oAddIn.App.Documents.Open(Path.Combine(cWork, "Baugruppe.iam")), Inventor.AssemblyDocument)
            oIam.SelectSet.Select(oIam.ComponentDefinition.Occurrences(1))

            Dim seen = EditInForm(Sub() oAddIn.Run("SpeedUp:CpyRepl1"), "Werkstoff", "1.4571")

            ' Two dialogs are expected: the property form and one further dialog confirmed with
            ' OK.
            Assert.Equal(2, seen.Count)
            Dim cCopy As String = Path.Combine(cTarget, "0042.ipt")
            Assert.True(File.Exists(cCopy))
            Assert.Equal("1.4571", CStr(XDocument.Load(cCopy).Root.Descendants("Property").Single(Function(p) CStr(p.Attribute("Name")) = "Werkstoff").Attribute("Value")))
            ' The stored reference is normalised to forward slashes before it is compared. The
            ' copied drawing must refer to the copied part only.
            Assert.Equal(cCopy, FileRefs(Path.Combine(cTarget, "0042.idw")).Single().Replace("\", "/"))
            ' The original drawing keeps its plain reference "Welle.ipt".
            Assert.Equal({"Welle.ipt"}, FileRefs(Path.Combine(cWork, "Welle.idw")))

            Dim oOccs = oIam.ComponentDefinition.Occurrences
            Assert.Equal(cCopy, oOccs(1).Definition.Document.FullFileName.Replace("\", "/"))
            ' Only the selected occurrence is replaced; the second still points to the original
            ' part.
            Assert.Equal(Path.Combine(cWork, "Welle.ipt"), oOccs(2).Definition.Document.FullFileName)
        End Using
    End Sub

    <Fact>
    Public Sub CpyRepl2_ReplacesEveryOccurrenceOfTheModel()
        Dim cWork As String = CopySamples()
        Using oAddIn As New AddInFixture(AddressOf FormSetup)
            SetWorkspace(oAddIn.App, cWork)
            File.WriteAllText(CounterFile(), "0041")
            Dim oIam = CType(oAddIn.App.Documents.Open(Path.Combine(cWork, "Baugruppe.iam")), Inventor.AssemblyDocument)
            ' Both occurrences use Welle.ipt. Selecting the second and running CpyRepl2 must
            ' redirect every occurrence of that model, not just the selected one.
            oIam.SelectSet.Select(oIam.ComponentDefinition.Occurrences(2))

            EditInForm(Sub() oAddIn.Run("SpeedUp:CpyRepl2"), "Werkstoff", "1.4571")

            Dim cCopy As String = Path.Combine(cWork, "0042.ipt")
            Assert.True(File.Exists(cCopy))
            Assert.True(File.Exists(Path.Combine(cWork, "0042.idw")))
            For Each oOcc As Inventor.ComponentOccurrence In oIam.ComponentDefinition.Occurrences
                Assert.Equal(cCopy, oOcc.Definition.Document.FullFileName.Replace("\", "/"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CpyRepl1_LibraryMember_IsCopiedIntoItsNewVariantFolder()
        Dim cLib As String = LibraryTests.CopyLibrary()
        ' The library and the form settings both go into the one configuration before the add-in
        ' starts.
        Using oAddIn As New AddInFixture(Sub(c)
                                             LibraryTests.LibrarySetup(c, cLib)
                                             FormSetup(c)
                                         End Sub)
            SetWorkspace(oAddIn.App, cLib)
            Dim oIam = CType(oAddIn.App.Documents.Open(Path.Combine(cLib, "Baugruppe.iam")), Inventor.AssemblyDocument)
            oIam.SelectSet.Select(oIam.ComponentDefinition.Occurrences(1))

            ' The member has no drawing: the user goes on without one.
            Dim seen = EditInForm(Sub() oAddIn.Run("SpeedUp:CpyRepl1"), "Werkstoff", "1.4571")

            ' The second dialog is the question about the missing drawing, and the OK answer lets
            ' the copy go on.
            Assert.Equal(2, seen.Count)
            ' A library member is copied into the Varianten subfolder under a name of its own, not
            ' under a counter number.
            Dim cCopy As String = Path.Combine(cLib, "Varianten", "Buchse-10,000.ipt")
            Assert.True(File.Exists(cCopy))
            Assert.Equal(cCopy, oIam.ComponentDefinition.Occurrences(1).Definition.Document.FullFileName.Replace("\", "/"))
        End Using
    End Sub

    <Fact>
    Public Sub CopyAndReplace_StopsWithoutSelectionOnExistingCopyAndWithoutFormDll()
        Dim cWork As String = CopySamples()
        Using oAddIn As New AddInFixture(AddressOf FormSetup)
            SetWorkspace(oAddIn.App, cWork)
            Dim oIam = CType(oAddIn.App.Documents.Open(Path.Combine(cWork, "Baugruppe.iam")), Inventor.AssemblyDocument)

            ' Nothing selected.
            Dim seen = Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:CpyRepl1"))
            ' The only dialog has the caption "Speedup Meldung ....", and nothing is copied.
            Assert.Equal({"Speedup Meldung ....: nichts ausgewählt !"}, seen)

            ' The copy exists already: nothing is copied or replaced.
            File.WriteAllText(CounterFile(), "0041")
            ' A file with the name the next number would give already exists. Its text "alt" shows
            ' afterwards whether it was overwritten.
            File.WriteAllText(Path.Combine(cWork, "0042.ipt"), "alt")
            oIam.SelectSet.Select(oIam.ComponentDefinition.Occurrences(1))
            seen = Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:CpyRepl1"))
            Assert.Contains(seen, Function(s) s.Contains("Kopie liegt schon vor !"))
            Assert.Equal("alt", File.ReadAllText(Path.Combine(cWork, "0042.ipt")))
            ' No drawing copy is made, and the occurrence still refers to Welle.ipt.
            Assert.False(File.Exists(Path.Combine(cWork, "0042.idw")))
            Assert.Equal("Welle.ipt", Path.GetFileName(oIam.ComponentDefinition.Occurrences(1).Definition.Document.FullFileName))
        End Using

        ' Without the customer form DLL the copies are taken back and nothing is replaced.
        Using oAddIn As New AddInFixture(Sub(c) c.Inv.FrmDLLName = Path.Combine(cWork, "Fehlt.dll"))
            SetWorkspace(oAddIn.App, cWork)
            Dim oIam = CType(oAddIn.App.Documents.Open(Path.Combine(cWork, "Baugruppe.iam")), Inventor.AssemblyDocument)
            oIam.SelectSet.Select(oIam.ComponentDefinition.Occurrences(1))
            ' The folder's file list is compared before and after, in order. Any copy left behind
            ' would make the lists differ.
            Dim aBefore = Directory.GetFiles(cWork)
            Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:CpyRepl1"))
            Assert.Equal(aBefore, Directory.GetFiles(cWork))
            Assert.Equal("Welle.ipt", Path.GetFileName(oIam.ComponentDefinition.Occurrences(1).Definition.Document.FullFileName))
        End Using
    End Sub

    <Fact>
    Public Sub EditProps_FromTheContextMenuChangesThePropertyOfTheSelectedPart()
        Dim cWork As String = CopySamples()
        Using oAddIn As New AddInFixture(AddressOf FormSetup)
            Dim oIam = CType(oAddIn.App.Documents.Open(Path.Combine(cWork, "Baugruppe.iam")), Inventor.AssemblyDocument)
            Dim oOcc = oIam.ComponentDefinition.Occurrences(1)
            oIam.SelectSet.Select(oOcc)

            ' The context menu of a selected occurrence offers the form and copy and replace, in the
            ' menu and in its submenu "Komponente".
            Dim oMenu = oAddIn.App.UserInterfaceManager.ShowContextMenu()
            ' Only entries with a ControlDefinition are compared. Their internal names must appear
            ' in exactly this order.
            Dim aNames = oMenu.Controls.Cast(Of Inventor.CommandBarControl)().Where(Function(c) c.ControlDefinition IsNot Nothing).Select(Function(c) c.ControlDefinition.InternalName).ToList()
            Assert.Equal({"SpeedUp:CpyRepl2", "SpeedUp:CpyRepl1", "SpeedUp:EditProps"}, aNames)
            Dim oSub = oMenu.Controls.Cast(Of Inventor.CommandBarControl)().Single(Function(c) c.DisplayName = "Komponente").CommandBar
            ' The "Komponente" submenu must hold three controls.
            Assert.Equal(3, oSub.Controls.Count)

            Dim oEdit = oMenu.Controls.Cast(Of Inventor.CommandBarControl)().Single(Function(c) c.ControlDefinition IsNot Nothing AndAlso c.ControlDefinition.InternalName = "SpeedUp:EditProps")
            ' The context-menu entry is run directly, as a click on it would, with the property
            ' form worked by EditInForm.
            Dim seen = EditInForm(Sub() oEdit.ControlDefinition.Execute(), "Werkstoff", "1.4571")

            ' The only dialog is the property form, captioned with the document's file name.
            Assert.Equal({"Eigenschaften - Welle.ipt"}, seen)
            ' The new value must land in the part's property set itself, read through the
            ' occurrence's definition.
            Assert.Equal("1.4571", oOcc.Definition.Document.PropertySets.Item(UserProps).Item("Werkstoff").Value)

            ' In a drawing the form is offered when the form DLL's .config says FRM_IDW = YES.
            oAddIn.App.Documents.Open(Path.Combine(cWork, "Welle.idw"))
            oMenu = oAddIn.App.UserInterfaceManager.ShowContextMenu()
            ' In the drawing, Single requires the property form to be the menu's only entry.
            Assert.Equal("SpeedUp:EditProps", oMenu.Controls.Cast(Of Inventor.CommandBarControl)().Single().ControlDefinition.InternalName)
        End Using

        ' A missing customer form DLL is reported.
        Using oAddIn As New AddInFixture(Sub(c)
                                             c.Inv.FrmMode = True
                                             c.Inv.FrmDLLName = Path.Combine(cWork, "Fehlt.dll")
                                         End Sub)
            oAddIn.App.Documents.Open(Path.Combine(cWork, "Welle.ipt"))
            Dim seen = Dialogs.Answer(Sub() oAddIn.Run("SpeedUp:EditProps"))
            Assert.Equal({"Speedup: Formular DLL nicht gefunden !"}, seen)
        End Using
    End Sub

    <Fact>
    Public Sub DocSave_NumbersANewDocumentThroughTheFormDll()
        Dim cWork As String = CopySamples()
        Using oAddIn As New AddInFixture(AddressOf FormSetup)
            SetWorkspace(oAddIn.App, cWork)
            ' The counter is written so that the new document gets the number 0042.
            File.WriteAllText(Path.ChangeExtension(TestConfig.FormDll, ".counter"), "0041")

            Dim oDoc = oAddIn.App.Documents.Add(Inventor.DocumentTypeEnum.kPartDocumentObject)
            oDoc.Save()

            ' On its first save, the unsaved new part gets the next number as its name in the
            ' workspace folder.
            Assert.Equal(Path.Combine(cWork, "0042.ipt"), oDoc.FullFileName)
            Assert.True(File.Exists(Path.Combine(cWork, "0042.ipt")))

            ' A document that has its file keeps it.
            Dim oWelle = oAddIn.App.Documents.Open(Path.Combine(cWork, "Welle.ipt"))
            oWelle.Save()
            Assert.Equal(Path.Combine(cWork, "Welle.ipt"), oWelle.FullFileName)
            ' Saving a document that already has a file does not rename it and uses no number, so
            ' no 0043.ipt appears.
            Assert.False(File.Exists(Path.Combine(cWork, "0043.ipt")))
        End Using
    End Sub

End Class
