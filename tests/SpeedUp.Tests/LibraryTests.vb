Imports SpeedUp.myLib

''' <summary>
''' The iPart library: the window frm_SelectBibo on a library database of Samples/Library, and the
''' add-in's handlers that name and preset a dropped library part.
''' </summary>
Public Class LibraryTests

    ''' <summary>A copy of Samples/Library in a folder of its own (the library root and the work folder).</summary>
    Friend Shared Function CopyLibrary() As String
        Dim cDir As String = Path.Combine(Path.GetTempPath(), "SpeedUpLib_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cDir)
        For Each cFile In Directory.GetFiles(TestConfig.Sample("Library"))
            File.Copy(cFile, Path.Combine(cDir, Path.GetFileName(cFile)))
        Next
        Return cDir
    End Function

    ''' <summary>iPart mode on the library of cLib, with two property presets and two visible columns.</summary>
    Friend Shared Sub LibrarySetup(oCfg As myCfgCls, cLib As String)
        oCfg.Inv.iPartMode = True
        oCfg.Bib.BiboRoot = cLib
        oCfg.Bib.BibliotheksPfad = Path.Combine(cLib, "Bibliothek.xml")
        oCfg.WriteXmlArray("IPARTS_VAR", New ArrayList From {New String() {"U->Werkstoff", "1.4301"},
                                                            New String() {"E->kDescriptionDesignTrackingProperties", "Buchse gehärtet"}})
        oCfg.WriteXmlArray("IPARTS_INV", New ArrayList From {New String() {"COL01", "Benennung", "120"},
                                                            New String() {"COL02", "Norm", "80"}})
    End Sub

    ''' <summary>A user's drag of a row of the window with the left mouse button.</summary>
    Private Shared Sub DragRow(frm As Global.SpeedUp.frm_SelectBibo, nRow As Integer)
        Dim oRow = frm.dg_Liste.GetRowDisplayRectangle(nRow, False)
        For Each oMove In {New With {.Name = "OnMouseDown", .X = oRow.X + 2}, New With {.Name = "OnMouseMove", .X = oRow.X + 30}}
            GetType(Control).GetMethod(oMove.Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(frm.dg_Liste, {New MouseEventArgs(MouseButtons.Left, 1, oMove.X, oRow.Y + 2, 0)})
        Next
    End Sub

    Private Shared Function CustomProperty(oDoc As Inventor.Document, cName As String) As Object
        Return oDoc.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}").Item(cName).Value
    End Function

    <Fact>
    Public Sub DroppedLibraryPart_IsSavedUnderTheVariantNameWithPresetProperties()
        Dim cLib As String = CopyLibrary()
        Using oAddIn As New AddInFixture(Sub(c) LibrarySetup(c, cLib))
            Dim frm = SpeedUp.SpeedUpSrv.IpartsDropFormular

            ' No drag into a new assembly before it is saved (the row's part is missing: that drag would stop too).
            oAddIn.App.Documents.Add(Inventor.DocumentTypeEnum.kAssemblyDocumentObject)
            Assert.Equal({"SpeedUp Info ...: Baugruppe bitte erst speichern !"}, Dialogs.Answer(Sub() DragRow(frm, 1)))
            Assert.False(frm.DropAktiv)

            ' The window lists the library with the configured columns, and the search filters it.
            Assert.Equal(2, frm.dg_Liste.Rows.Count)
            Assert.True(frm.dg_Liste.Columns("COL01").Visible)
            Assert.Equal("Benennung", frm.dg_Liste.Columns("COL01").HeaderText)
            Assert.False(frm.dg_Liste.Columns("TOCHTER_NAME").Visible)
            frm.tb_Suche.Text = "Buchse"
            Assert.Equal(1, frm.dg_Liste.Rows.Count)

            ' The drag of the row starts the drop.
            Dim oIam = oAddIn.App.Documents.Open(Path.Combine(cLib, "Baugruppe.iam"))
            frm.dg_Liste.Rows(0).Selected = True
            frm.Set_ClsVars(frm.dg_Liste.SelectedRows)
            Assert.True(frm.DropAktiv)

            ' Inventor places the part: its place command runs and the new member is saved.
            oAddIn.Run("AssemblyPlaceDeselComponentCmd")
            Assert.True(frm.DropKindAktiv)
            Dim oMember = oAddIn.App.Documents.Add(Inventor.DocumentTypeEnum.kPartDocumentObject, Path.Combine(cLib, "Buchse.ipt"), False)
            oMember.Save()

            Dim cVariant As String = Path.Combine(cLib, "Varianten", "Buchse-12,000.ipt")
            Assert.Equal(cVariant, oMember.FullFileName.Replace("\", "/"))
            Assert.True(File.Exists(cVariant))
            Dim oSaved = XDocument.Load(cVariant).Root
            Assert.Equal("Buchse B12 D12,000", CStr(oSaved.Attribute("DisplayName")))
            Dim oProps = oSaved.Descendants("Property")
            Assert.Equal("1.4301", CStr(oProps.Single(Function(p) CStr(p.Attribute("Name")) = "Werkstoff").Attribute("Value")))
            Assert.Equal("Buchse gehärtet", CStr(oProps.Single(Function(p) CStr(p.Attribute("Name")) = "Description").Attribute("Value")))

            ' The place command ends: the drop is over.
            oAddIn.App.CommandManager.StopActiveCommand()
            Assert.False(frm.DropAktiv)
            Assert.False(frm.DropKindAktiv)
            Assert.Equal("", frm.DropFullFileName)
        End Using
    End Sub

    <Fact>
    Public Sub ChangeComponentAndComputeRow_FindTheSelectedMemberAndEndTheDrop()
        Dim cLib As String = CopyLibrary()
        Using oAddIn As New AddInFixture(Sub(c) LibrarySetup(c, cLib))
            Dim frm = SpeedUp.SpeedUpSrv.IpartsDropFormular
            Dim oIam = oAddIn.App.Documents.Open(Path.Combine(cLib, "Baugruppe.iam"))
            Dim oOcc = CType(oIam, Inventor.AssemblyDocument).ComponentDefinition.Occurrences(1)

            ' Change component on the selected member: the drop takes the member's factory from the library.
            oIam.SelectSet.Select(oOcc)
            oAddIn.Run("AssemblyChangeComponentCmd")
            Assert.True(frm.DropAktiv)
            Assert.Equal("Buchse.ipt", Path.GetFileName(frm.iPartFullFileName))
            Assert.Equal("ipart_name + ""-"" + GetParameter(""D"") + "".ipt""", frm.VarianteEvalFile)
            oAddIn.App.CommandManager.StopActiveCommand()
            Assert.False(frm.DropAktiv)

            ' Compute row takes the selected member's factory, whatever library row was used last.
            frm.dg_Liste.Rows(1).Selected = True
            frm.Set_ClsVars(frm.dg_Liste.SelectedRows)
            oIam.PropertySets.Item("{F29F85E0-4FF9-1068-AB91-08002B27B3D9}").Item("Title").Expression = "=<Werkstoff>"
            oAddIn.Run("PartComputeiPartRowCtxCmd")
            Assert.True(frm.DropAktiv)
            Assert.Equal("Buchse.ipt", Path.GetFileName(frm.iPartFullFileName))
            ' The properties of the document being edited are restored when the drop ends, a formula as formula.
            oIam.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}").Item("Werkstoff").Value = "geändert"
            oAddIn.App.CommandManager.StopActiveCommand()
            Assert.False(frm.DropAktiv)
            Assert.Equal("S235", CustomProperty(oIam, "Werkstoff"))
            Assert.Equal("=<Werkstoff>", oIam.PropertySets.Item("{F29F85E0-4FF9-1068-AB91-08002B27B3D9}").Item("Title").Expression)
            ' A later plain drop leaves them as they are.
            oIam.PropertySets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}").Item("Werkstoff").Value = "geändert"
            frm.dg_Liste.ClearSelection()
            frm.dg_Liste.Rows(0).Selected = True
            frm.Set_ClsVars(frm.dg_Liste.SelectedRows)
            oAddIn.Run("AssemblyPlaceDeselComponentCmd")
            Assert.True(frm.DropKindAktiv)
            oAddIn.App.CommandManager.StopActiveCommand()
            Assert.Equal("geändert", CustomProperty(oIam, "Werkstoff"))
        End Using

        ' A factory that is not in the library database is reported, and no drop starts.
        Using oAddIn As New AddInFixture(Sub(c)
                                             LibrarySetup(c, cLib)
                                             c.Bib.BiboRoot = Path.Combine(cLib, "Andere")
                                         End Sub)
            Dim frm = SpeedUp.SpeedUpSrv.IpartsDropFormular
            Dim oIam = oAddIn.App.Documents.Open(Path.Combine(cLib, "Baugruppe.iam"))
            oIam.SelectSet.Select(CType(oIam, Inventor.AssemblyDocument).ComponentDefinition.Occurrences(1))
            Dim seen = Dialogs.Answer(Sub() oAddIn.Run("AssemblyChangeComponentCmd"))
            Assert.Contains(seen, Function(s) s.Contains("Inventor Datei nicht in der Datenbank!"))
            Assert.False(frm.DropAktiv)
            Assert.Equal("", frm.iPartFullFileName)
        End Using
    End Sub

End Class
